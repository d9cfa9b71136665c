' Handles the patient list's discharge workflow and the saving of a detail statement on this form.
' Clicks on the list either sort or search by column, or, on a right-click, set the active row and
' open a context menu whose discharge or cancel items read that row and update its status in table
' it. Saving checks the applicant fields, then for each chosen record finds any non-cancelled
' detaillist row by eight key fields, deletes its child rows, rewrites the header with REPLACE
' INTO and writes the item, code and disease lists. String values reach the SQL through sqlEscape,
' while numbers are concatenated directly.
Imports FarPoint.Win
Imports pelnodexCalculateStructure.clsCalculateStructure
Imports pelnodexModCommon.modCommon
Partial Public Class frmAccountDetail
    Inherits DevComponents.DotNetBar.OfficeForm

    ''' <summary>
    ''' Header clicks sort or open a column search box, and right-clicks on cells open a context
    ''' menu; what is offered depends on the selected tab, and tab 2 cell clicks do nothing.
    ''' </summary>
    Private Sub sprSeek_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles sprSeek.CellClick
        With sprSeek
            Dim Gubun As Integer = 0
            If e.ColumnHeader = True Then
                Select Case stabList.SelectedTabIndex
                    Case 0, 1, 2
                        ' On tabs 0 to 2 a left click on a header sorts, and a right click on
                        ' header column 0 or 2 shows that column's search box and hides the other
                        ' one, so only one is visible at a time.
                        If e.Button = Windows.Forms.MouseButtons.Left Then
                            pelnodexModComSpread.modComSpread.SpreadSort(sprSeek, e)
                        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                            Select Case e.Column
                                Case 0
                                    txtsearchChart.Text = ""
                                    txtsearchChart.Visible = True
                                    txtsearchChart.Focus()
                                    txtsearchSuname.Visible = False
                                Case 2
                                    txtsearchSuname.Text = ""
                                    txtsearchSuname.Visible = True
                                    txtsearchSuname.Focus()
                                    txtsearchChart.Visible = False
                            End Select
                        End If
                    ' Tab 3 headers only sort; right clicks on them are ignored.
                    Case 3
                        If e.Button = Windows.Forms.MouseButtons.Left Then
                            pelnodexModComSpread.modComSpread.SpreadSort(sprSeek, e)
                        End If
                End Select
            Else
                If stabList.SelectedTabIndex = 1 Then
                    Gubun = 1
                Else
                    Gubun = 0
                End If
                Select Case stabList.SelectedTabIndex
                    Case 0, 1
                        With .Sheets(0)
                            ' SetActiveCell must run before the menu opens, because the discharge
                            ' and cancel handlers take their row from ActiveRowIndex rather than
                            ' from this event.
                            If e.Button = Windows.Forms.MouseButtons.Right Then
                                .SetActiveCell(e.Row, e.Column)
                                If Gubun = 1 Then
                                    mnuUnCharge.Visible = True
                                    mnuDisCharge.Visible = True
                                Else
                                    mnuDisCharge.Visible = True
                                    mnuUnCharge.Visible = True
                                End If
                                ' Both menu items are shown on tabs 0 and 1 whatever the value of
                                ' Gubun.
                                NaeyorkContextMenuBar.SetContextMenuEx(sprSeek, mnuDisChargeMenu)
                            End If
                        End With
                    Case 3
                        ' Tab 3 works on ActiveSheet and shows mnuDetailMenu instead of the
                        ' discharge menu.
                        With .ActiveSheet
                            If e.Button = Windows.Forms.MouseButtons.Right Then
                                .SetActiveCell(e.Row, e.Column)
                                NaeyorkContextMenuBar.SetContextMenuEx(sprSeek, mnuDetailMenu)
                            End If
                        End With
                End Select
            End If
        End With
    End Sub
    Private Sub mnuDisCharge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisCharge.Click
        ' The row comes from the sheet's active row when the menu item is clicked.
        ' False records the discharge.
        dischargeAction(sprSeek.ActiveSheet.ActiveRowIndex, False)
    End Sub
    Private Sub mnuUnCharge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUnCharge.Click
        ' True makes disChargeUpdate put the status back to '2' and blank the recorded user.
        dischargeAction(sprSeek.ActiveSheet.ActiveRowIndex, True)
    End Sub
    ''' <summary>
    ''' Reads the patient fields of one list row by column name, so renaming a column in the sheet
    ''' breaks the lookup here. Dates lose their dashes, so a cell shown as yyyy-MM-dd is passed as
    ''' yyyyMMdd, and the room code loses its slashes.
    ''' </summary>
    Private Sub dischargeAction(ByVal Row As Integer, Optional ByVal chargeCancel As Boolean = False)
        Dim sChart As String = ""
        Dim sFymd As String = ""
        Dim sJinchal As String = ""
        Dim sBsCode As String = ""
        Dim sLymd As String = ""
        Dim sIbymd As String = ""
        Dim sSuname As String = ""
        Dim sSex As String = ""
        Dim sAge As String = ""
        With sprSeek.ActiveSheet
            sChart = .Cells(Row, .Columns("차트번호").Index).Text
            sFymd = Replace(.Cells(Row, .Columns("입원일자").Index).Text, "-", "")
            sJinchal = Trim(.Cells(Row, .Columns("진료실").Index).Text)
            sBsCode = Replace(.Cells(Row, .Columns("병실코드").Index).Text, "/", "")
            sLymd = Replace(.Cells(Row, .Columns("퇴원일자").Index).Text, "-", "")
            sIbymd = Replace(.Cells(Row, .Columns("최초입원일").Index).Text, "-", "")
            sSuname = Trim(.Cells(Row, .Columns("수진자명").Index).Text)
            sSex = Trim(.Cells(Row, .Columns("성").Index).Text)
            sAge = Trim(.Cells(Row, .Columns("나이").Index).Text)
        End With
        ' The admission date from the row, with its dashes removed, is what disChargeUpdate
        ' compares against it_ibymd, so the two must share the yyyyMMdd form.
        disChargeUpdate(sChart, sFymd, sJinchal, sBsCode, sLymd, sIbymd, sSuname, sSex, sAge, chargeCancel)
        ' listLoad runs only after the update has been sent.
        Call listLoad()
    End Sub
    ''' <summary>
    ''' 퇴원 처리: 퇴원예정(it_tedaegi '2', 탭 0)을 퇴원('3', 탭 1)으로 바꾸고 처리자를 남긴다. 취소는 되돌린다.
    ''' </summary>
    Private Sub disChargeUpdate(ByVal Chart As String, ByVal Fymd As String, ByVal Jinchal As String, ByVal bsCode As String, ByVal Lymd As String, ByVal Ibymd As String, ByVal Suname As String, ByVal Sex As String, ByVal Age As String, ByVal chargeCancel As Boolean)
        ' Values are bound as named parameters taken from the properties of the anonymous object
        ' rather than concatenated. Every it row with that chart and admission date is updated.
        DpExecute(myCon, "UPDATE it SET it_tedaegi = @tedaegi, it_upcert = @user WHERE it_chart = @chart AND it_ibymd = @ibymd",
                  New With {.tedaegi = If(chargeCancel, "2", "3"), .user = If(chargeCancel, "", CurrentUser.ID), .chart = Chart, .ibymd = Fymd}, WSREC.DBDir)
    End Sub
    ''' <summary>
    ''' Shared by both search boxes and told apart by control name: the chart box seeks in column 0
    ''' and the name box in column 2, the same columns whose header right-click showed them. The
    ''' late-bound sender.name and sender.text need Option Strict Off.
    ''' </summary>
    Private Sub txtsearchSuname_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtsearchChart.KeyDown, txtsearchSuname.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            If sender.name = txtsearchChart.Name Then
                Call pelnodexModComSpread.modComSpread.SpreadSeek(sprSeek, 0, sender.text, False, False)
            Else
                Call pelnodexModComSpread.modComSpread.SpreadSeek(sprSeek, 2, sender.text, False, False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs for changes to either optWe or optIb. The per-day checkbox is shown only for optWe, and
    ''' naeyorkSave reads its Checked state.
    ''' </summary>
    Private Sub optWe_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optWe.CheckedChanged, optIb.CheckedChanged
        chkDaysPrint.Visible = optWe.Checked
        ' The tab defaults below are applied only while loadCompleted is True. Otherwise only the
        ' checkbox visibility changes.
        If Not loadCompleted Then Exit Sub

        ' With optWe checked, optHanbang is chosen only when both HanbangYn and HanLocalYn are
        ' True, and optYangbang is chosen otherwise. Without optWe, HanbangYn alone picks optAll
        ' over optYangbang.
        If optWe.Checked = True Then
            If WSREC.HanbangYn = True Then
                If WSREC.HanLocalYn = True Then
                    optHanbang.Checked = True
                Else
                    optYangbang.Checked = True
                End If
            Else
                optYangbang.Checked = True
            End If
        Else
            If WSREC.HanbangYn = True Then
                optAll.Checked = True
            Else
                optYangbang.Checked = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' A blank chart box stops the save before any work is queued.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If Trim(txtChart.Text) = "" Then
            MsgBox("환자내역을 조회 후 저장하세요.!!", MsgBoxStyle.Information, "예 시 회 사 (주)")
            Exit Sub
        End If


        ' Both actions are queued on the current thread's dispatcher at the same Background
        ' priority, so they run after this handler returns and in the order queued: buttons off,
        ' save, clear on success, then buttons back on even when the save returned False.
        Dim ui As System.Windows.Threading.Dispatcher = System.Windows.Threading.Dispatcher.CurrentDispatcher
        ui.BeginInvoke(
            New Action(
            Sub()
                buttonEnabled(False)
                If naeyorkSave() Then naeyorkClear()
            End Sub),
            System.Windows.Threading.DispatcherPriority.Background)

        ui.BeginInvoke(
            New Action(
            Sub()
                buttonEnabled(True)
            End Sub),
            System.Windows.Threading.DispatcherPriority.Background)

    End Sub
    ''' <summary>
    ''' Applicant name and relation are required, while the remark may be empty. The print date from
    ''' DateInput is stored as yyyyMMdd on every record saved in this call.
    ''' </summary>
    Private Function naeyorkSave() As Boolean
        Dim sGuardianName As String = Trim(txtGuardianName.Text)
        Dim sRelation As String = Trim(txtRelation.Text)
        Dim sBigo As String = Trim(txtBigo.Text)
        Dim sPymd As String = Format(DateInput.Value, "yyyyMMdd")
        Dim nadtR As New accountDetailRecord
        Dim selCount As Integer
        ' Returning False here skips the save and keeps the statement on screen.
        If Trim(sGuardianName) = "" Then
            MsgBox("신청인을 입력하세요.!!", MsgBoxStyle.Information, "예 시 회 사 (주)")
            Return False
        End If
        If Trim(sRelation) = "" Then
            MsgBox("환자와의관계를 입력하세요.!!", MsgBoxStyle.Information, "예 시 회 사 (주)")
            Return False
        End If


        ' Any exception from the saves, including a missing first record, is logged through
        ' ErrLog2 and returns False, so the form is not cleared. Records written before the
        ' failure stay written, since each statement runs on its own.
        Try
            ' With an outpatient record (Weibgu "2") and per-day printing checked, the entries from
            ' index 1 to UBound are each saved as their own statement, and entry 0 is not saved.
            ' With a single entry, UBound is 0 and nothing is written.
            If Trim(_accountDetailRecords(0).dlR.Weibgu) = "2" And chkDaysPrint.Checked = True Then
                ' UBound is the last index, so with four entries it is 3 and entries 1, 2 and 3
                ' are saved.
                selCount = UBound(_accountDetailRecords)
                For i = 1 To selCount
                    nadtR = _accountDetailRecords(i)
                    naeyokSaveOne(nadtR, sGuardianName, sRelation, sBigo, sPymd)
                Next
            Else
                nadtR = _accountDetailRecords(0)
                naeyokSaveOne(nadtR, sGuardianName, sRelation, sBigo, sPymd)
            End If
        Catch ex As Exception
            ErrLog2(ex.Message, True)
            Return False
        End Try
        Return True

    End Function
    ''' <summary>
    ''' A Nothing value becomes an empty string, and other values go through
    ''' MySqlHelper.EscapeString so they can sit inside the single-quoted literals these SQL strings
    ''' build.
    ''' </summary>
    Private Shared Function sqlEscape(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return MySql.Data.MySqlClient.MySqlHelper.EscapeString(value)
    End Function
    ''' <summary>
    ''' Deletes the code, disease and item rows tied to one detaillist key. With dlDelete True it
    ''' also marks the header cancelled with the user and a yyyyMMddHHmmss time, which keeps
    ''' dlAutoSeek from finding it again. It returns True in every case.
    ''' </summary>
    Private Function detailDeleteFromAuto(ByVal dlAuto As Double, Optional ByVal dlDelete As Boolean = False) As Boolean
        Dim SQL As String = " DELETE FROM detailcodelist "
        SQL = SQL & vbLf & " WHERE dcl_dlauto = " & dlAuto & " "
        My_EXECUTE(myCon, SQL, WSREC.DBDir)

        SQL = " DELETE FROM detaildiseaselist "
        SQL = SQL & vbLf & " WHERE ddl_dlauto = " & dlAuto & " "
        My_EXECUTE(myCon, SQL, WSREC.DBDir)

        SQL = " DELETE FROM detailitemlist "
        SQL = SQL & vbLf & " WHERE dil_dlauto = " & dlAuto & " "
        My_EXECUTE(myCon, SQL, WSREC.DBDir)

        If dlDelete = True Then
            SQL = " UPDATE detaillist Set "
            SQL = SQL & vbLf & " dl_dc = '1', "
            SQL = SQL & vbLf & " dl_dcuser = '" & sqlEscape(CurrentUser.ID) & "', "
            SQL = SQL & vbLf & " dl_dcdate = DATE_FORMAT(now(),'%Y%m%d%H%i%s') "
            SQL = SQL & vbLf & " WHERE dl_auto = " & dlAuto & " "
            My_EXECUTE(myCon, SQL, WSREC.DBDir)
        End If

        Return True
    End Function
    ''' <summary>
    ''' Copies the applicant fields onto the header, then replaces any saved statement with the same
    ''' eight key fields. The found key is kept, its child rows are deleted, and the header and all
    ''' three child lists are written again.
    ''' </summary>
    Private Function naeyokSaveOne(ByVal oadtR As accountDetailRecord, ByVal guadianName As String, ByVal guadianRelation As String, ByVal Bigo As String, ByVal Pymd As String) As Boolean
        Debug.Print(oadtR.dlR.Jinchal)
        oadtR.dlR.guadianName = guadianName
        oadtR.dlR.guadianRelation = guadianRelation
        oadtR.dlR.Chamgo = Bigo
        oadtR.dlR.Pymd = Pymd

        oadtR.dlR.Auto = dlAutoSeek(oadtR.dlR.Saup, oadtR.dlR.Weibgu, oadtR.dlR.Chart, oadtR.dlR.Yuhyung, oadtR.dlR.Jinchal, oadtR.dlR.Fymd, oadtR.dlR.Lymd, oadtR.dlR.dataIndex)
        If oadtR.dlR.Auto > 0 Then
            detailDeleteFromAuto(oadtR.dlR.Auto)
        End If
        ' detailListSave takes the header ByRef, so a key it looks up for a new row reaches
        ' oadtR.dlR before the child lists are saved with it.
        detailListSave(oadtR.dlR)
        detailItemListSave(oadtR.dlR, oadtR.dilR)
        detailCodeListSave(oadtR.dlR, oadtR.dclR)
        detailDiseaseListSave(oadtR.dlR, oadtR.ddlR)

        Return True
    End Function
    ''' <summary>
    ''' Returns the dl_auto of a matching detaillist row that is not cancelled, or 0 when none
    ''' matches. With more than one match, the first row returned is used, since the query sets no
    ''' order.
    ''' </summary>
    Private Function dlAutoSeek(ByVal Saup As String, ByVal Weibgu As String, ByVal Chart As String, ByVal Yuhyung As String, ByVal Jinchal As String, ByVal Fymd As String, ByVal Lymd As String, ByVal dataIndex As String) As Double
        Dim SQL As String = " SELECT dl_auto FROM detaillist "
        SQL = SQL & vbLf & " WHERE dl_saup = '" & sqlEscape(Saup) & "' "
        SQL = SQL & vbLf & " AND dl_weibgu = '" & sqlEscape(Weibgu) & "' "
        SQL = SQL & vbLf & " AND dl_chart = '" & sqlEscape(Chart) & "' "
        SQL = SQL & vbLf & " AND dl_yuhyung = '" & sqlEscape(Yuhyung) & "' "
        SQL = SQL & vbLf & " AND dl_jinchal = '" & sqlEscape(Jinchal) & "' "
        SQL = SQL & vbLf & " AND dl_fymd = '" & sqlEscape(Fymd) & "' "
        SQL = SQL & vbLf & " AND dl_lymd = '" & sqlEscape(Lymd) & "' "
        SQL = SQL & vbLf & " AND dl_dataindex = '" & sqlEscape(dataIndex) & "' "
        SQL = SQL & vbLf & " AND dl_dc <> '1' "

        Dim Dt As DataTable
        Dt = My_SELECT(myCon, SQL, WSREC.DBDir)

        ' The 0 result is what naeyokSaveOne and detailListSave treat as no saved statement yet.
        If Dt.Rows.Count() < 1 Then
            dlAutoSeek = 0
        Else
            dlAutoSeek = Dt.Rows(0).Item("dl_auto")
        End If
    End Function
    Private Sub detailListSave(ByRef odlR As detailListRecord)
        Dim SQL As String = ""

        ' Etc1 takes Meonheo, and Etc2 and Etc3 take the two corona amounts as text, so those
        ' values are stored in the spare columns.
        odlR.Etc1 = odlR.Meonheo
        odlR.Etc2 = CStr(odlR.coronaBigupKumak)
        odlR.Etc3 = CStr(odlR.coronaBigupJiwonKumak)
        '---------------------------------------------------------------------------------------------------------------
        SQL = " REPLACE INTO detaillist "
        ' REPLACE INTO removes any row with the same key before inserting, so each save resets
        ' dl_dc to '0', sets dl_inuser and dl_indate anew and blanks the update and cancel fields.
        ' The column list and the value list below must stay in the same order, one value for each
        ' column.
        SQL = SQL & vbLf & " ( dl_auto, dl_saup, dl_weibgu, dl_chart, dl_yuhyung, dl_jinchal, dl_ymd, dl_ibymd, dl_fymd, dl_lymd, dl_dataindex, dl_suname, dl_sex, dl_age, dl_bscode, dl_gonghyu, dl_kwamok, "
        SQL = SQL & vbLf & " dl_drgcode, dl_jongbl, dl_saupkiho, dl_saupmyung, dl_gongsang, dl_ilsu, dl_chongkumak, dl_chungkumak, dl_bonkumak, dl_bigupkumak, dl_jangkumak, dl_jiwonkumak, dl_pregkumak, "
        SQL = SQL & vbLf & " dl_pregbigup, dl_daebulkumak, dl_sangkumak, dl_all100, dl_chong, dl_bchung, dl_achong, dl_bchong, dl_drugmargin, dl_schong, dl_bbonkumak, dl_bobonkumak, dl_sbonkumak, "
        SQL = SQL & vbLf & " dl_pchongkumak, dl_pchungkumak, dl_pbonkumak, dl_pbchungkumak, dl_duty, dl_vcode, dl_guadianname, dl_guadianrelation, dl_chamgo, dl_pymd, dl_dc, dl_inuser, dl_upuser, dl_dcuser, "
        SQL = SQL & vbLf & " dl_indate, dl_update, dl_dcdate, dl_etc1, dl_etc2, dl_etc3, dl_etc4, dl_etc5 ) "
        SQL = SQL & vbLf & " VALUES ( "
        SQL = SQL & vbLf & " " & odlR.Auto & ", '" & sqlEscape(odlR.Saup) & "', '" & sqlEscape(odlR.Weibgu) & "', '" & sqlEscape(odlR.Chart) & "', '" & sqlEscape(odlR.Yuhyung) & "', '" & sqlEscape(odlR.Jinchal) & "', '" & sqlEscape(odlR.Ymd) & "', '" & sqlEscape(odlR.Ibymd) & "', '" & sqlEscape(odlR.Fymd) & "', '" & sqlEscape(odlR.Lymd) & "', "
        SQL = SQL & vbLf & " '" & sqlEscape(odlR.dataIndex) & "', '" & sqlEscape(odlR.Suname) & "', '" & sqlEscape(odlR.Sex) & "', '" & sqlEscape(odlR.Age) & "', '" & sqlEscape(odlR.bsCode) & "', '" & sqlEscape(odlR.Gonghyu) & "', '" & sqlEscape(odlR.Kwamok) & "', '" & sqlEscape(odlR.drgCode) & "', '" & sqlEscape(odlR.Jongbl) & "', "
        ' Numeric fields such as Ilsu and the amounts go in unquoted as their string form, while
        ' text fields are quoted and escaped.
        SQL = SQL & vbLf & " '" & sqlEscape(odlR.saupKiho) & "', '" & sqlEscape(odlR.saupMyung) & "', '" & sqlEscape(odlR.Gongsang) & "', " & odlR.Ilsu & ", " & odlR.chongKumak & ", " & odlR.chungKumak & ", " & odlR.bonKumak & ", " & odlR.bigupKumak & ", "
        SQL = SQL & vbLf & " " & odlR.jangKumak & ", " & odlR.jiwonKumak & ", " & odlR.pregKumak & ", " & odlR.pregBigup & ", " & odlR.daebulKumak & ", " & odlR.sangKumak & ", " & odlR.all100 & ", " & odlR.Chong & ", " & odlR.bChung & ", "
        SQL = SQL & vbLf & " " & odlR.aChong & ", " & odlR.bChong & ", " & odlR.drugMargin & ", " & odlR.sChong & ", " & odlR.bbonKumak & ", " & odlR.bobonKumak & ", " & odlR.sbonKumak & ", " & odlR.pchongKumak & ", " & odlR.pchungKumak & ", "
        SQL = SQL & vbLf & " " & odlR.pbonKumak & ", " & odlR.pbchungKumak & ", '" & sqlEscape(odlR.Duty) & "', '" & sqlEscape(odlR.vCode) & "', '" & sqlEscape(odlR.guadianName) & "', '" & sqlEscape(odlR.guadianRelation) & "', '" & sqlEscape(odlR.Chamgo) & "', '" & sqlEscape(odlR.Pymd) & "', '0', "
        SQL = SQL & vbLf & " '" & sqlEscape(CurrentUser.ID) & "', '', '', DATE_FORMAT(now(),'%Y%m%d%H%i%s'), '', '', '" & sqlEscape(odlR.Etc1) & "', '" & sqlEscape(odlR.Etc2) & "', '" & sqlEscape(odlR.Etc3) & "', '" & sqlEscape(odlR.Etc4) & "', '" & sqlEscape(odlR.Etc5) & "' ) "
        My_EXECUTE(myCon, SQL, WSREC.DBDir)

        ' For a new statement, the key is looked up again by the same eight fields after the
        ' write, so the child saves that follow get the stored row's key.
        If odlR.Auto = 0 Then
            odlR.Auto = dlAutoSeek(odlR.Saup, odlR.Weibgu, odlR.Chart, odlR.Yuhyung, odlR.Jinchal, odlR.Fymd, odlR.Lymd, odlR.dataIndex)
        End If
    End Sub
End Class
