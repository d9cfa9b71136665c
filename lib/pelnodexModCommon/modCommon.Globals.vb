Imports MySql.Data.MySqlClient
Imports pelnodexVarSetup

Namespace pelnodexModCommon
    Partial Public Module modCommon
        Public myCon As MySqlConnection
        Public WSREC As clsVarSetup.SuRec
        ''' <summary>
        ''' Creates 100 records, indexes 0 to 99, each Initialize()d when the module loads.
        ''' </summary>
        Public WKSREC() As clsVarSetup.KwaSuRec = KwaSuRecsNew()
        Public BaseListR As New BaseListRecord
        Public APPPATH As String = ""
        Public USERNAME As String = ""

        Private Function KwaSuRecsNew() As clsVarSetup.KwaSuRec()
            Dim r(99) As clsVarSetup.KwaSuRec
            For i As Integer = 0 To 99
                r(i).Initialize()
            Next
            Return r
        End Function
    End Module

    ''' <summary>
    ''' The nested groups are created up front, so settings such as BaseListR.공통항목.프로그램권한체크 can be
    ''' set without Nothing checks.
    ''' </summary>
    Public Class BaseListRecord
        Public 공통항목 As New 공통항목Group
        Public 영수증기간 As New 영수증기간Group
        Public 실손보험청구 As New 실손보험청구Group

        Public Class 공통항목Group
            Public 프로그램권한체크 As Boolean
        End Class
        Public Class 영수증기간Group
            Public 사용 As Boolean
        End Class
        Public Class 실손보험청구Group
            Public CIcorpName As String = ""
        End Class
    End Class
End Namespace
