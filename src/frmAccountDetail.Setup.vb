' Prepares the account detail form for use. It sets the dates from a yyyymmdd string or from today
' and chooses optYangbang or optHanbang from the caller or the saved setting. It then embeds child
' result forms into panels and fills the cmbSaup, cmbPages and cmbIndex combos. Finally it may
' load a chart before loading the list and writing a login log. The function returns False only
' when saupComboSet fails, and LOADINGSTATUS is cleared only when every step completes.
Option Strict Off
Option Explicit On

Imports pelnodexModCommon
Imports pelnodexModComSpread

Partial Public Class frmAccountDetail
    Inherits DevComponents.DotNetBar.OfficeForm

#Region "폼초기설정"
    Function firstSetting(Optional ByVal Saup As String = "", Optional ByVal Weibgu As String = "", Optional ByVal Chart As String = "", Optional ByVal Yuhyung As String = "", Optional ByVal Ymd As String = "", Optional ByVal tHanbang As Boolean = False, Optional ByVal dataIndex As String = "0", Optional ByVal sSymd As String = "", Optional ByVal sEymd As String = "", Optional ByVal sIbymd As String = "") As Boolean

        '기본 날짜
        If Ymd = "" Then
            ' Formatting Now as yyyy-MM-dd and parsing it back with CDate drops the time part, so
            ' all three pickers hold midnight of today.
            StartDatePicker.Value = CDate(Format(Now, "yyyy-MM-dd"))
            EndDatePicker.Value = CDate(Format(Now, "yyyy-MM-dd"))
            DateInput.Value = CDate(Format(Now, "yyyy-MM-dd"))
        Else
            ' Ymd is read as eight digits (yyyymmdd); the "0000-00-00" pattern inserts hyphens so
            ' CDate can parse the result.
            StartDatePicker.Value = CDate(Format(Val(Ymd), "0000-00-00"))
            EndDatePicker.Value = CDate(Format(Val(Ymd), "0000-00-00"))
            DateInput.Value = CDate(Format(Val(Ymd), "0000-00-00"))
        End If
        ' A fresh settings instance is created here, before the saved 양한방설정 value is read below.
        detailSetting = New My.MySettings

        '의무기록출력 권한설정
        btnViewer.Visible = WSREC.Setup153 = "Y" AndAlso cls열람.AuthCheck(CurrentUser.ID, "의무기록출력", cls열람.Auth.조회)

        '설정에 따른 기본 양의방선택 콤보설정
        If modCommon.WSREC.HanbangYn = True Then
            cmbSetup.Visible = True
            setupComboSet()
            csCombo.Set_SelectedValue(cmbSetup, 0, detailSetting.양한방설정)
            pnlHanbang.Visible = True
            Select Case Trim(Weibgu)
                Case "2" '전체페이지에서 불러온 경우(양방 클릭으로 선택된 로직)
                    ' When Weibgu is "2", the caller's tHanbang decides the option. Any other
                    ' Weibgu falls back to the saved setting, and a saved value of "0" leaves both
                    ' options as they were.
                    If tHanbang Then optHanbang.Checked = True Else optYangbang.Checked = True
                Case Else
                    Select Case Trim(detailSetting.양한방설정)
                        Case "1" : optYangbang.Checked = True
                        Case "2" : optHanbang.Checked = True
                    End Select
            End Select
        Else
            ' Without HanbangYn, optYangbang is forced and both cmbSetup and pnlHanbang keep their
            ' designer visibility.
            optYangbang.Checked = True
        End If

        Call baseTableCreate()
        '서브 폼 생성 -----------------------------------------------------------------------------------------------
        labResultShow()
        xrayResultShow()
        pandokResultShow()
        ptResultShow()
        ' 서브 간호 
        wardNsShow()
        wardVitalShow()
        wardNtpShow()
        wardNtprShow()
        wardActingShow()
        ' 서브 영양
        foodHistoryShow()

        SpreadSetCursor(Me)

        ' Returning here skips the chart and list loads and leaves LOADINGSTATUS unchanged.
        If saupComboSet(cmbSaup, 0) = False Then Return False

        pagesComboSet()

        IndexComboSet()

        ' Only an index of "1" is preselected; any other value leaves cmbIndex as IndexComboSet
        ' filled it.
        If Trim(dataIndex) = "1" Then csCombo.Set_SelectedValue(cmbIndex, 0, dataIndex)

        ' chartLoad runs only for a non-blank Chart and receives every caller argument unchanged.
        If Trim(Chart) <> "" Then Call chartLoad(Saup, Weibgu, Chart, Yuhyung, Ymd, dataIndex, sSymd, sEymd, sIbymd)

        Call listLoad()
        CurrentUser.plogAuto = modCommon.LoginLogInsert(CurrentUser, "진료비세부내역서")

        LOADINGSTATUS = False

        Return True

    End Function

    Private Sub setupComboSet()

        cmbSetup.Items.Clear()
        ' The stored values "0", "1" and "2" are the codes that firstSetting compares against the
        ' saved setting.
        csCombo.ItemsAdd(cmbSetup, "0 전체", "0")
        csCombo.ItemsAdd(cmbSetup, "1 양방", "1")
        csCombo.ItemsAdd(cmbSetup, "2 한방", "2")

    End Sub

    Private Sub IndexComboSet()

        cmbIndex.Items.Clear()

        csCombo.ItemsAdd(cmbIndex, "0 전체", "0")
        csCombo.ItemsAdd(cmbIndex, "1 위탁진료", "1")
        csCombo.ItemsAdd(cmbIndex, "2 위탁진료이외", "2")

    End Sub

    Private Sub pagesComboSet()

        Dim i As Integer

        With cmbPages

            .Items.Clear()

            For i = 1 To 10
                .Items.Add(i)
            Next

            ' The list starts at page 1 of a fixed range from 1 to 10.
            .Text = 1

        End With

    End Sub

#Region "서브 디버그 체크"

    Private Sub labResultShow()

        With frmLabResultListCopy

            ' TopLevel must be False before the form can be added to a panel's Controls; the Fill
            ' dock then sizes it to NaeyorkPanel1.
            .TopLevel = False
            .FormBorderStyle = Windows.Forms.FormBorderStyle.None
            .Dock = Windows.Forms.DockStyle.Fill
            .firstSetting()
            .Show()

            NaeyorkPanel1.Controls.Add(frmLabResultListCopy)

        End With

    End Sub

    Private Sub xrayResultShow()

        With frmXrayResultListCopy

            ' Same embedding pattern as labResultShow, placing the x-ray list inside
            ' NaeyorkPanel2.
            .TopLevel = False
            .FormBorderStyle = Windows.Forms.FormBorderStyle.None
            .Dock = Windows.Forms.DockStyle.Fill
            .firstSetting()
            .Show()

            NaeyorkPanel2.Controls.Add(frmXrayResultListCopy)

        End With

    End Sub

#End Region

#End Region

End Class
