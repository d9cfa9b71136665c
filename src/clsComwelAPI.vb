''' <summary>
''' Two shared Boolean checks, each returning True without reading any input.
''' </summary>
Public Class clsComwelAPI

    Public Shared Function check_Boninbudam_API(Saup As String) As Boolean
        Return True
    End Function
    Public Shared Function check_Bigeupyeo_API() As Boolean
        Return True
    End Function
End Class
