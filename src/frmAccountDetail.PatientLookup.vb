' Hosts several result-list forms inside the account detail form's tab panels, fills the patient
' search fields, and reloads the working list. Patient identity reaches the screen in three ways:
' from chartLoad's parameters, from the seek dialogs in injukSeek and ibwonSeek, or from direct
' typing. The first two end in injukDisplay, which sets the chart, insurance type, admission date
' and date pickers. When a result tab is chosen, stabNaeyork_SelectedTabChanged reads those
' controls back and hands chart and date range to the matching embedded form. Insurance type is
' resolved through yuhyungSelect, which may open a choice dialog.
Option Strict Off
Option Explicit On

Imports DevComponents.DotNetBar
Imports MySql.Data.MySqlClient
Imports VB = Microsoft.VisualBasic

Imports pelnodexCalculateStructure.clsCalculateStructure
Imports pelnodexModCommon.modCommon
Imports pelnodexModComRecord.modComRecord
Imports pelnodexVarSetup.clsVarSetup

Partial Public Class frmAccountDetail
    Inherits DevComponents.DotNetBar.OfficeForm

    ''' <summary>
    ''' Embeds the result form into its panel: TopLevel must be False before the form is added to a
    ''' control collection, since WinForms refuses to add a top-level form as a child. firstSetting
    ''' runs before Show so the form is prepared when it first appears.
    ''' </summary>
    Private Sub pandokResultShow()
        With frmPandokResultListCopy
            .TopLevel = False
            .FormBorderStyle = Windows.Forms.FormBorderStyle.None
    
            .Dock = System.Windows.Forms.DockStyle.Fill
            .firstSetting()
            .Show()
    
            NaeyorkPanel3.Controls.Add(frmPandokResultListCopy)
        End With
    End Sub

    ''' <summary>
    ''' Same embedding pattern as pandokResultShow, but without a firstSetting call; the ward and
    ''' vital show methods below repeat it for their own panels.
    ''' </summary>
    Private Sub ptResultShow()
        With frmPtResultListCopy
            .TopLevel = False
            .FormBorderStyle = Windows.Forms.FormBorderStyle.None
    
            .Dock = System.Windows.Forms.DockStyle.Fill
            .Show()
    
            NaeyorkPanel4.Controls.Add(frmPtResultListCopy)
        End With
    End Sub

    Private Sub wardNsShow()
        With frmWardNsCopy
            .TopLevel = False
            .FormBorderStyle = Windows.Forms.FormBorderStyle.None
    
            .Dock = System.Windows.Forms.DockStyle.Fill
            .Show()
    
            NaeyorkPanel5.Controls.Add(frmWardNsCopy)
        End With
    End Sub

    Private Sub wardVitalShow()
        With frmWardVitalCopy
            .TopLevel = False
            .FormBorderStyle = Windows.Forms.FormBorderStyle.None
    
            .Dock = System.Windows.Forms.DockStyle.Fill
            .Show()
    
            NaeyorkPanel6.Controls.Add(frmWardVitalCopy)
        End With
    End Sub

    Private Sub wardNtpShow()
        With frmWardNtpCopy
            .TopLevel = False
            .FormBorderStyle = Windows.Forms.FormBorderStyle.None
    
            .Dock = System.Windows.Forms.DockStyle.Fill
            .Show()
    
            NaeyorkPanel7.Controls.Add(frmWardNtpCopy)
        End With
    End Sub

    Private Sub wardNtprShow()
        With frmWardNtprCopy
            .TopLevel = False
            .FormBorderStyle = Windows.Forms.FormBorderStyle.None
    
            .Dock = System.Windows.Forms.DockStyle.Fill
            .Show()
    
            NaeyorkPanel8.Controls.Add(frmWardNtprCopy)
        End With
    End Sub

    Private Sub wardActingShow()
        With frmWardActingCopy
            .TopLevel = False
            .FormBorderStyle = Windows.Forms.FormBorderStyle.None
    
            .Dock = System.Windows.Forms.DockStyle.Fill
            .Show()
    
            NaeyorkPanel9.Controls.Add(frmWardActingCopy)
        End With
    End Sub

    Private Sub foodHistoryShow()
        With frmFoodHistoryCopy
            .TopLevel = False
            .FormBorderStyle = Windows.Forms.FormBorderStyle.None

            .Dock = System.Windows.Forms.DockStyle.Fill
            ' Only the food history form is initialised with an argument, True, before being
            ' shown.
            .firstSetting(True)
            .Show()

            NaeyorkPanel10.Controls.Add(frmFoodHistoryCopy)
        End With
    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A logout record is written only when the login log key is positive, so sessions without a
    ''' logged login write nothing; the form is then disposed.
    ''' </summary>
    Private Sub frmNaeyorkPrint_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If CurrentUser.plogAuto > 0 Then
            LoginLogInsert_Out(CurrentUser.plogAuto)
        End If

        Me.Dispose()
    End Sub

    Private Sub stabNaeyork_SelectedTabChanged(sender As Object, e As DevComponents.DotNetBar.SuperTabStripSelectedTabChangedEventArgs) Handles stabNaeyork.SelectedTabChanged
        ' Tab 0 holds the account detail itself and needs no loading; resetting to it from
        ' elsewhere also lands here and stops.
        If stabNaeyork.SelectedTabIndex = 0 Then Exit Sub

        Dim sChart As String = Trim(txtSChart.Text)

        If IsNumeric(sChart) Then
            ' A numeric chart is reformatted with an eight-zero pattern, so typing 123 would
            ' search as 00000123; non-numeric text is used as typed.
            sChart = Format(myVal(sChart), "00000000")
        End If
        
        Dim symd As String = Format(StartDatePicker.Value, "yyyyMMdd")
        Dim eymd As String = Format(EndDatePicker.Value, "yyyyMMdd")

        ' With no chart, the selection is sent back to tab 0 instead of querying every result form
        ' with an empty key.
        If Trim(sChart) = "" Then
            stabNaeyork.SelectedTabIndex = 0
            Exit Sub
        End If

        Select Case stabNaeyork.SelectedTabIndex
            Case 1
                frmLabResultListCopy.labResultList(sChart, symd, eymd)
            Case 2
                frmXrayResultListCopy.xrayResultList(sChart, symd, eymd)
            Case 3
                frmPandokResultListCopy.readingResultList(sChart, symd, eymd)
            Case 4
                frmPtResultListCopy.ptResultList(sChart, symd, eymd)
            Case 5
                frmWardNsCopy.nsList(sChart, symd, eymd)
            Case 6
                frmWardVitalCopy.vitalList(sChart, symd, eymd)
            Case 7
                frmWardNtpCopy.ntpList(sChart, symd, eymd)
            Case 8
                frmWardNtprCopy.ntprList(sChart, symd, eymd)
            Case 9
                ' chartLoad writes the combo as the code followed by a suffix, so the first two
                ' characters are taken as the code; the acting list is skipped entirely when that
                ' code is below 1.
                Dim saup As String = VB.Left(cmbSaup.Text, 2)
                If myVal(saup) < 1 Then Exit Sub

                frmWardActingCopy.actingList(sChart, symd, eymd, saup)
            Case 10
                Dim saup As String = VB.Left(cmbSaup.Text, 2)

                ' Unlike tab 9, the food history still loads without a valid code, just with an
                ' empty one.
                If myVal(saup) < 1 Then saup = ""

                frmFoodHistoryCopy.foodList(sChart, symd, eymd, CurrentUser, saup, "", "", "", "")
        End Select
    End Sub

    ''' <summary>
    ''' Entry point for opening the form on a known patient. Weibgu "1" selects the inpatient option
    ''' and anything else the outpatient one. Outpatient calls, or dataIndex "1", set dates
    ''' directly. Other inpatient calls go to injukDisplay when both range dates are given,
    ''' otherwise to ibwonRead with Ymd as both bounds.
    ''' </summary>
    Private Sub chartLoad(ByVal Saup As String, ByVal Weibgu As String, ByVal Chart As String, ByVal Yuhyung As String, ByVal Ymd As String, _
        Optional ByVal dataIndex As String = "", Optional ByVal sSymd As String = "", Optional ByVal sEymd As String = "", Optional ByVal sIbymd As String = "")
        Dim symd As String = ""
        Dim eymd As String

        cmbSaup.Text = Saup & " 사업자"

        If Trim(Weibgu) = "1" Then
            optIb.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            optWe.CheckState = System.Windows.Forms.CheckState.Checked
        End If

        If Trim(Weibgu) = "2" Or Trim(dataIndex) = "1" Then
            ' A missing date defaults to today, and each missing range bound falls back to Ymd, so
            ' with no dates both pickers show the same single day.
            If Trim(Ymd) = "" Then Ymd = Format(Now, "yyyyMMdd")

            symd = Ymd
            If Trim(sSymd) <> "" Then symd = sSymd

            eymd = sEymd
            If Trim(sEymd) = "" Then eymd = Ymd

            ' Val drops any non-digits and the pattern inserts dashes, e.g. 12345678 becomes
            ' 1234-56-78, which is then assigned to the picker as a date string.
            StartDatePicker.Value = Format(Val(symd), "0000-00-00")
            EndDatePicker.Value = Format(Val(eymd), "0000-00-00")

            Yuhyung = yuhyungSelect(Chart, Yuhyung, Ymd)

            txtSChart.Text = Chart
            txtSYuhyung.Text = Yuhyung
        Else
            If Trim(sSymd) <> "" And Trim(sEymd) <> "" Then
                injukDisplay(Chart, Yuhyung, sIbymd, sSymd, sEymd, Weibgu)
            Else
                ibwonRead(Chart, Ymd, Ymd, Yuhyung, sIbymd, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the patient search from a reflection-loaded class; InjukSearch returns its selection
    ''' through tmpData, whose first eight characters are the chart and next two the insurance type.
    ''' An empty result leaves the screen unchanged.
    ''' </summary>
    Private Sub injukSeek(Optional ByVal seekGubun As String = "수진자명")
        Dim XVar As Object
        Dim Chart As String, Yuhyung As String, Ymd As String
        Dim tmpData As String = ""

        XVar = DllReflection("pelnodexSeek.dll", "clsSeek")
        Chart = ""
        Yuhyung = ""
        ' The start picker date, not today, is the reference day for resolving the insurance type.
        Ymd = Format(StartDatePicker.Value, "yyyyMMdd")

        Call XVar.InjukSearch(WSREC, myCon, seekGubun, tmpData)

        If Trim(tmpData) <> "" Then
            Chart = VB.Left(tmpData, 8)
            Yuhyung = Mid(tmpData, 9, 2)
            Yuhyung = yuhyungSelect(Chart, Yuhyung, Ymd)

            Call injukDisplay(Chart, Yuhyung, , , , If(optIb.Checked = True, "1", "2"))
        End If
    End Sub

    Private Sub injukClear()
        txtSIbymd.Text = ""
    End Sub

    Private Sub injukDisplay(ByVal Chart As String, ByVal Yuhyung As String, Optional ByVal Ibymd As String = "", _
                      Optional ByVal Symd As String = "", Optional ByVal Eymd As String = "", Optional ByVal Weibgu As String = "")

        ' A blank Weibgu leaves the inpatient/outpatient option as it was.
        If Trim(Weibgu) <> "" Then
            If Trim(Weibgu) = "1" Then
                optIb.Checked = True
            Else
                optWe.Checked = True
            End If
        End If

        txtSChart.Text = Chart
        txtSYuhyung.Text = Yuhyung

        txtSIbymd.Text = ""
        '입원회차

        If Trim(Weibgu) = "1" And Trim(Ibymd) <> "" Then
            txtSIbymd.Text = Format(Val(Ibymd), "0000-00-00")
        End If

        ' An explicit range wins; otherwise the admission date starts the range and today ends it
        ' unless Eymd was given. With neither, the pickers keep their current values.
        If Trim(Symd) <> "" And Trim(Eymd) <> "" Then
            StartDatePicker.Value = Format(Val(Symd), "0000-00-00")
            EndDatePicker.Value = Format(Val(Eymd), "0000-00-00")
        ElseIf Trim(Ibymd) <> "" Then
            StartDatePicker.Value = Format(Val(Ibymd), "0000-00-00")

            If Trim(Eymd) = "" Then Eymd = Format(Now, "yyyyMMdd")

            EndDatePicker.Value = Format(Val(Eymd), "0000-00-00")
        End If
    End Sub

    ''' <summary>
    ''' Loads the insurance type list form by reflection, seeded with the caller's type. If
    ''' YuhyungLoad returns False, a message is shown and the input type is returned unchanged. If
    ''' more than one type exists, the dialog lets the user choose, and SYuhyung carries the choice
    ''' back. The form is disposed on both paths.
    ''' </summary>
    Private Function yuhyungSelect(ByVal Chart As String, ByVal Yuhyung As String, ByVal Ymd As String) As String
        Dim XVar As Object
        Dim tmpVar As Object

        XVar = DllReflection("ComPublic.dll", "frmYuhyungList")
        With XVar
            .SYuhyung = Yuhyung 
            .Chart = Chart
            .Ymd = Ymd

            tmpVar = .YuhyungLoad(Chart, Ymd)

            If tmpVar = False Then
                Msg("보험유형이 없습니다.!!", System.Windows.Forms.MessageBoxButtons.OK, 1, "")
                
                yuhyungSelect = Yuhyung
            Else
                If .SGunsu > 1 Then .ShowDialog()
                
                yuhyungSelect = .SYuhyung
            End If
            .Dispose()
        End With
    End Function

    Private Sub ibwonSeek(Optional ByVal seekGubun As String = "수진자명")
        Dim XVar As Object
        Dim tmpData As String
        Dim Chart As String, Yuhyung As String
        Dim Ymd As String = Format(Now, "yyyyMMdd")
        Dim Sql As String
        Dim AdoRs As DataTable
        Dim Ibymd As String

        tmpData = ""

        XVar = DllReflection("pelnodexSeek.dll", "clsSeek")

        ' The inpatient search runs first with mode "2" and, if that returns False, again with
        ' mode "1".
        If XVar.IbSearch(WSREC, WKSREC, myCon, "2", seekGubun, tmpData) = False Then
            Call XVar.IbSearch(WSREC, WKSREC, myCon, "1", seekGubun, tmpData)
        End If

        XVar = Nothing

        ' tmpData holds chart in characters 1-8, insurance type in 9-10 and admission date in
        ' 11-18.
        If Trim(tmpData) <> "" Then
            Chart = VB.Left(tmpData, 8)
            Yuhyung = Mid(tmpData, 9, 2)
            Ibymd = Mid(tmpData, 11, 8)
            ' Both values are yyyyMMdd strings, so string order matches date order; the reference
            ' day becomes the admission date when admission is after today.
            If Trim(Ymd) < Trim(Ibymd) Then Ymd = Ibymd
            
            ' Picks the billing periods of this admission that started on or before the reference
            ' day, newest first, so row 0 is the period in force.
            Sql = " SELECT it_ibymd, it_teymd, ch_gubun, ch_startymd, ch_endymd, ch_yuhyung FROM it, ich "
            Sql = Sql & vbCrLf & " WHERE it_chart = ch_chart "
            Sql = Sql & vbCrLf & " AND it_ibymd = ch_ibymd "
            Sql = Sql & vbCrLf & " AND it_chart = '" & MySqlHelper.EscapeString(Chart) & "' "
            Sql = Sql & vbCrLf & " AND it_ibymd = '" & MySqlHelper.EscapeString(Ibymd) & "' "
            Sql = Sql & vbCrLf & " AND ch_startymd <= '" & MySqlHelper.EscapeString(Ymd) & "' "
            Sql = Sql & vbCrLf & " AND ch_jabo < '1' "
            Sql = Sql & vbCrLf & " ORDER BY ch_startymd DESC "
            AdoRs = My_SELECT(myCon, Sql, WSREC.DBDir)

            ' With no matching period, the search result is dropped and the screen is left
            ' untouched.
            If AdoRs.Rows.Count = 0 Then
                AdoRs = Nothing
                Exit Sub
            End If

            Dim sdateIbwon As String = Trim(AdoRs.Rows(0).Item("ch_startymd") & "")
            Dim teymdIbwon As String = Trim(AdoRs.Rows(0).Item("ch_endymd") & "")

            ' An open period with no end date is treated as running to the reference day.
            If Trim(teymdIbwon) = "" Then teymdIbwon = Ymd

            AdoRs.Dispose()
            AdoRs = Nothing

            Dim symd As String = Ibymd
            ' When the receipt-period setting is on, the range starts at the current billing
            ' period rather than the admission date.
            If BaseListR.영수증기간.사용 Then
                symd = sdateIbwon
            End If

            Call injukDisplay(Chart, Yuhyung, Ibymd, symd, teymdIbwon, "1")
        End If
    End Sub

    ''' <summary>
    ''' Resets search fields and pickers to today. Erase followed by ReDim Preserve leaves the
    ''' record array with one empty element, not Nothing. The working list is then reloaded for the
    ''' current options.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Call naeyorkClear()

        txtSChart.Text = ""
        txtSYuhyung.Text = ""
        txtSIbymd.Text = ""
        StartDatePicker.Value = Format(Today, "yyyy-MM-dd")
        EndDatePicker.Value = Format(Today, "yyyy-MM-dd")

        Erase _accountDetailRecords
        ReDim Preserve _accountDetailRecords(0)

        txtSChart.Focus()
        Call listLoad()
    End Sub

    Private Sub naeyorkClear()
        txtChart.Text = ""
        txtSuname.Text = ""
        txtJumin.Text = ""
        txtJongbl.Text = ""
        txtSaupkiho.Text = ""
        txtSaupmyung.Text = ""

        txtJinilsu.Text = ""
        txtGongsang.Text = ""
        txtGigan.Text = ""
        txtBigo.Text = ""
        txtSChong.Text = ""
        '총본인부담금
        txtChong.Text = ""
        '본인부담금
        txtChung.Text = ""
        '청구액
        txtBon.Text = ""
        '본인구상금
        txtBigup.Text = ""
        '비급여

        txtJang.Text = ""
        JiwonTextBox.Text = ""
        txtBChung.Text = ""
        txtDaebul.Text = ""

        txtPChongKumak.Text = ""
        txtPChungKumak.Text = ""
        txtPBonKumak.Text = ""
        txtPBChungKumak.Text = ""

        txtDrugMargin.Text = ""

        '내역부분
        stabNaeyork.SelectedTabIndex = 0

        With SkSpread.ActiveSheet
            ' Rows are removed only when present, since RemoveRows is given a count taken from
            ' RowCount.
            If .RowCount > 0 Then .RemoveRows(0, .RowCount)
        End With

        With NaeyorkSpread.ActiveSheet
            If .RowCount > 0 Then .RemoveRows(0, .RowCount)
        End With
    End Sub

    ''' <summary>
    ''' Chooses the list loader from the selected list tab: tabs 0 and 1 use the inpatient or
    ''' outpatient list depending on the option buttons, tab 2 the separated list and tab 3 the
    ''' detail list; any other index loads nothing. The date comes from DateInput, not from the
    ''' search pickers.
    ''' </summary>
    Private Sub listLoad()
        Dim Weibgu As String = If(optIb.Checked = True, "1", "2")
        Dim Ymd As String = Format(DateInput.Value, "yyyyMMdd")
        Dim tabIndex As Integer = stabList.SelectedTabIndex

        Select Case stabList.SelectedTabIndex
            Case 0, 1
                If Trim(Weibgu) = "1" Then
                    Call ibwonList(Ymd, tabIndex)
                Else
                    Call wereList(Ymd)
                End If
            Case 2
                Call BunriListLoad()
            Case 3
                Call detailListLoad()
        End Select
    End Sub
End Class
