Namespace pelnodexModels.Jinryo
    ''' <summary>jy`yyyyMM` row (columns jy_ + property name)</summary>
    Public Class Jy
        ''' <summary>
        ''' Auto and Jrauto are Double, matching the Double jyAuto and jrAuto keys that the query
        ''' helpers take. The O-prefixed properties pair with Ilto, Haesu and Yongbup.
        ''' </summary>
        Public Property Auto As Double
        Public Property Jrauto As Double
        Public Property Ymd As String
        Public Property Ilto As Double
        Public Property Haesu As Integer
        Public Property Yongbup As String
        Public Property Oilto As Double
        Public Property Ohaesu As Integer
        Public Property Oyongbup As String
        Public Property Docuser As String
    End Class
End Namespace
