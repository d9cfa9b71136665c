Namespace pelnodexVarSetup
    Public Class clsVarSetup
        Public Structure userRecord
            Dim ID As String
            Dim Name As String
            Dim plogAuto As Double
        End Structure

        ''' <summary>
        ''' JinryoDir and MisDir are used as database-name prefixes that get a saup code appended,
        ''' while DBDir is used as a database name as it stands.
        ''' </summary>
        Public Structure SuRec
            Dim DBDir As String
            Dim JinryoDir As String
            Dim MisDir As String
            Dim Local As String
            Dim HanbangYn As Boolean
            Dim HanLocalYn As Boolean
            Dim Setup22 As String
            Dim Setup153 As String
            Dim Setup169 As String
            Dim Setup170 As String
            Dim Setup204 As String
            Dim YakukYn As Boolean
            Dim JusasilYn As Boolean
            Dim IhakYn As Boolean
            Dim GumsasilYn As Boolean
            Dim XrayYn As Boolean
            Dim PandokYn As Boolean
            Dim SanjaeYn As Boolean
            Dim 지원데이타체크_향정마약만 As Boolean
            ''' <summary>
            ''' Initialize resets only the String fields to "". Every Boolean flag keeps whatever
            ''' value it already had.
            ''' </summary>
            Public Sub Initialize()
                DBDir = "" : JinryoDir = "" : MisDir = "" : Local = ""
                Setup22 = "" : Setup153 = "" : Setup169 = "" : Setup170 = "" : Setup204 = ""
            End Sub
        End Structure

        ''' <summary>
        ''' Printing reads SangHo, TelNo, SaupNo and Daepyo for the header. The log treats kSetup11
        ''' as hanbang only when it upper-cases to "Y".
        ''' </summary>
        Public Structure KwaSuRec
            Dim SangHo As String
            Dim TelNo As String
            Dim SaupNo As String
            Dim Daepyo As String
            Dim kSetup11 As String
            Dim kSetup28 As String
            ''' <summary>
            ''' All six fields become "", so later Trim or ToUpper calls never meet Nothing.
            ''' </summary>
            Public Sub Initialize()
                SangHo = "" : TelNo = "" : SaupNo = "" : Daepyo = "" : kSetup11 = "" : kSetup28 = ""
            End Sub
        End Structure
    End Class
End Namespace
