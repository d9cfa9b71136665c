' Opens two forms for callers. One path sets shared globals, optionally checks a read permission,
' then configures and shows an account-detail form with the passed filters. The other path loads a
' result list for a chart and date range, and shows it only when the form reports records.
Imports MySql.Data.MySqlClient
Imports cspVarSetup.clsVarSetup
Imports cspModCommon.modCommon
Imports System.Windows.Forms

Public Class clsAccountDetail

    Public Sub accountDetailLoad(ByVal Connection As MySqlConnection, ByVal wSurec As SuRec, ByVal wKSurec As KwaSuRec(), Optional tUsrR As userRecord = Nothing _
                                 , Optional tSaup As String = "", Optional tWeibgu As String = "", Optional tChart As String = "", Optional tYuhyung As String = "", Optional tYmd As String = "" _
                                 , Optional tbasePath As String = "", Optional tHanbang As Boolean = False, Optional dataIndex As String = "0", Optional sSymd As String = "", Optional sEymd As String = "", Optional sIbymd As String = "")
        ' These shared values are set before the permission check, so they stay changed even when
        ' the method exits early.
        APPPATH = tbasePath
        LOADINGSTATUS = True

        ' The permission lookup runs only when the common settings enable it; otherwise the form
        ' always opens.
        If BaseListR.공통항목.프로그램권한체크 Then
            If authReadFromID(tUsrR, "진료내역출력", True) = False Then Exit Sub
        End If

        Dim newfrmAccountDetail = New frmAccountDetail With {.CurrentUser = tUsrR}
        ' Filters are applied before Show, so the form is configured by the time it appears.
        newfrmAccountDetail.firstSetting(tSaup, tWeibgu, tChart, tYuhyung, tYmd, tHanbang, dataIndex, sSymd, sEymd, sIbymd)
        newfrmAccountDetail.Show()

    End Sub

    Public Sub ptResultShow(ByVal Connection As MySqlConnection, ByVal wSurec As SuRec, ByVal wKSurec As KwaSuRec(), Optional tUsrR As userRecord = Nothing _
                            , Optional tChart As String = "", Optional Symd As String = "", Optional Eymd As String = "")
        Dim frmObject As New frmPtResultList
        With frmObject
            ' ptResultChk is read only after this load runs.
            .ptResultList(tChart, Symd, Eymd)
            .Text = "물리치료기록"
            ' When ptResultChk is False, the user gets a message and the form is disposed unshown.
            If frmObject.ptResultChk = False Then
                Msg("해당 환자의 물리치료 기록이 없습니다.")
                .Dispose()
                Exit Sub
            Else
                .Show()
            End If
        End With


    End Sub

End Class
