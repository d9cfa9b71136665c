' Looks up one chart, calculates its detailed treatment-cost statement and prints it. Pressing
' Enter in the chart box reads either the newest insurance type (outpatient mode) or the latest
' admission period (inpatient mode) and hands the result to injukDisplay. The start button
' validates the inputs, reloads the color tables and runs naeyorkStart. naeyorkStart fills the
' shared _accountDetailRecords array through accountCalculate and detailRecordSetting, sorts each
' code list and shows slot 0. Printing turns those records into _printRecord through
' npRecordSetting, so it only works after a calculation has filled txtChart; it then logs the
' print, clears the form and reloads the list.
Option Strict Off
Option Explicit On

Imports cspModCommon.modCommon
Imports cspCalculateStructure.clsCalculateStructure
Imports cspModCommon
Imports cspModComRecord
Imports cspCalculateStructure
Imports MySql.Data.MySqlClient

Partial Public Class frmAccountDetail
    Inherits DevComponents.DotNetBar.OfficeForm

    '/////////////////////////////////////////////////////////////
    '/////////////////////////////////////////////////////////////
    Private Sub txtSChart_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles txtSChart.KeyDown
        ' The key code is narrowed to Short so it can be compared with the Keys values in the
        ' Select Case.
        Dim KeyCode As Short = eventArgs.KeyCode
        '====================================================
        Dim sChart, sSymd, sEymd As String
        '----------------------------------------------------
        Select Case KeyCode
            '>>>
            Case System.Windows.Forms.Keys.Enter
                ' Earlier results are cleared before the new lookup, so an empty chart still
                ' leaves the form blank.
                naeyorkClear()
                sChart = Trim(txtSChart.Text)
                If Trim(sChart) = "" Then Exit Sub
                If IsNumeric(sChart) Then
                    ' A numeric chart is zero-padded to eight digits and written back, so "123"
                    ' becomes "00000123" both in the query and on screen.
                    sChart = Format(myVal(sChart), "00000000")
                    txtSChart.Text = sChart
                End If
                sSymd = Format(Me.StartDatePicker.Value, "yyyyMMdd")
                sEymd = Format(Me.EndDatePicker.Value, "yyyyMMdd")
                ' Outpatient mode needs only the chart. Inpatient mode also passes the picked date
                ' range, and sets isInjukSeek True so the admission date is not sent on to the
                ' display.
                If optWe.CheckState = System.Windows.Forms.CheckState.Checked Then
                    injukRead(sChart)
                Else
                    ibwonRead(sChart, sSymd, sEymd, "", "", True)
                End If
                '----
        End Select
    End Sub
    ''' <summary>
    ''' Reads the insurance type of the chart's newest registration, lets yuhyungSelect adjust it
    ''' for the start date, and fills the header. If the chart has no registration, it shows a
    ''' message and clears the header instead.
    ''' </summary>
    Private Sub injukRead(ByVal Chart As String)
        Dim myDt As DataTable
        Dim sSql As String
        Dim sYuhyung As String
        '>>>
        sSql = " SELECT bh_yuhyung FROM bh "
        sSql = sSql & " WHERE bh_chart = '" & MySqlHelper.EscapeString(Chart & "") & "' "
        '2002-06/27 최근것으로 수정
        sSql = sSql & " ORDER BY bh_chymd DESC "
        '----
        myDt = My_SELECT(myCon, sSql, WSREC.DBDir)
        If myDt.Rows.Count = 0 Then
            MsgBox("등록된 차트번호가 없습니다", MsgBoxStyle.Information, "가온 정보 (주)")
            myDt = Nothing
            injukClear()
            Exit Sub
        Else
            ' The query sorts by bh_chymd descending, so row 0 is the most recent registration.
            sYuhyung = Trim(myDt.Rows(0).Item("bh_yuhyung") & "")
            myDt = Nothing
            sYuhyung = yuhyungSelect(Chart, sYuhyung, Format(StartDatePicker.Value, "yyyyMMdd"))
            ' The last argument is "1" when optIb is checked and "2" otherwise. The three empty
            ' strings leave the admission and period dates unset.
            injukDisplay(Chart, sYuhyung, "", "", "", If(optIb.Checked, "1", "2"))
        End If
    End Sub
    ''' <summary>
    ''' Joins the admission table it with the period table ich on chart and admission date. The
    ''' newest matching period supplies the admission date, the period bounds and the insurance type
    ''' for injukDisplay.
    ''' </summary>
    Private Sub ibwonRead(ByVal Chart As String, ByVal Symd As String, ByVal Eymd As String, Optional ByVal tYuhyung As String = "", Optional ByVal sIbymd As String = "", Optional ByVal isInjukSeek As Boolean = False)
        '2017년 주부별 진료내역은 입원일자로 조회하도록
        Dim myDt As DataTable
        Dim sSql As String
        Dim sYuhyung As String
        Dim sIbDate As String = ""
        Dim cIbymd As String    '2017년 주부별 진료내역은 입원일자로 조회하도록
        '>>>
        sSql = " SELECT it_ibymd, it_teymd, ch_gubun, ch_startymd, ch_endymd, ch_yuhyung FROM it, ich "
        sSql = sSql & vbCrLf & " WHERE it_chart = ch_chart "
        sSql = sSql & vbCrLf & " AND it_ibymd = ch_ibymd "

        sSql = sSql & vbCrLf & " AND it_chart = '" & MySqlHelper.EscapeString(Chart & "") & "' "
        '2007년 8월 2일 입원일자를 qtjrur.txt..02.입퇴내역조건변경 참조..user의 요구로 하나의 상병명을 입력후 전체입원이력 일자조회..
        If Trim(sIbymd) <> "" Then
            sSql = sSql & vbCrLf & " AND it_ibymd = '" & MySqlHelper.EscapeString(sIbymd & "") & "' "
        Else
            sSql = sSql & vbCrLf & " AND it_ibymd <= '" & Eymd & "' "
        End If
        sSql = sSql & vbCrLf & " AND ch_startymd <= '" & Eymd & "' "
        ' Rows whose ch_jabo is '1' or higher (as a string comparison) are left out.
        sSql = sSql & vbCrLf & " AND ch_jabo < '1' "
        ' Newest period start first, so row 0 is the latest period that began by the end date.
        sSql = sSql & vbCrLf & " ORDER BY ch_startymd DESC "
        myDt = My_SELECT(myCon, sSql, WSREC.DBDir)
        If myDt.Rows.Count = 0 Then
            MsgBox("입퇴원등록된 자료가 아닙니다.확인하세요.", MsgBoxStyle.Information, "가온 정보 (주)")
            injukClear()
            myDt = Nothing
            Exit Sub
        Else
            sIbDate = Trim(myDt.Rows(0).Item("it_ibymd") & "")
            cIbymd = Trim(myDt.Rows(0).Item("ch_startymd") & "")       '2017년 주부별 진료내역은 입원일자로 조회하도록
            Dim cOdate As String = Trim(myDt.Rows(0).Item("ch_endymd") & "")
            ' A period with no end date is treated as running to the query's end date.
            If Trim(cOdate) = "" Then cOdate = Eymd
            ' The row's type is used when tYuhyung is empty or equal to it; otherwise the caller's
            ' tYuhyung wins. For example, row "11" with tYuhyung "" gives "11", and with tYuhyung
            ' "21" gives "21".
            sYuhyung = If(Trim(myDt.Rows(0).Item("ch_yuhyung") & "") = tYuhyung Or tYuhyung = "", Trim(myDt.Rows(0).Item("ch_yuhyung") & ""), tYuhyung)
            myDt = Nothing
            sYuhyung = yuhyungSelect(Chart, sYuhyung, Symd)
            Dim SelectSymd As String = sIbDate
            ' When the receipt-period setting is on, the display start becomes the period start
            ' (ch_startymd) instead of the admission date.
            If BaseListR.영수증기간.사용 Then
                SelectSymd = cIbymd
            End If
            ' This runs after SelectSymd has already copied the admission date, so only the
            ' admission-date argument is blanked.
            If isInjukSeek Then sIbDate = ""
            injukDisplay(Chart, sYuhyung, sIbDate, SelectSymd, cOdate, "1")
        End If
    End Sub
    ''' <summary>
    ''' Checks the business, chart, insurance type and date range in order, stopping at the first
    ''' failure with a message. Then it runs the calculation with the print buttons disabled.
    ''' </summary>
    Private Sub cmdStart_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdStart.Click
        Dim sSaup, sWeibgu, sChart, sYuhyung, sSymd, sEymd As String
        Dim hanCheck As Integer = 0
        Dim sIndex, sCorona As String
        sIndex = "0"
        sCorona = "0"
        Dim sIbymd As String = ""
        '-----------------------------------------------------
        naeyorkClear()
        ' The business code is the first two characters of the combo text; anything that myVal
        ' reads as below 1 is rejected.
        sSaup = Strings.Left(cmbSaup.Text, 2)
        If myVal(sSaup) < 1 Then
            MsgBox("사업자를 선택하세요.!!", MsgBoxStyle.Information, "가온 정보 (주)")
            Exit Sub
        End If
        sWeibgu = "1"
        If optWe.Checked = True Then sWeibgu = "2"
        sChart = Trim(txtSChart.Text)
        If Trim(sChart) = "" Then
            MsgBox("차트번호를 입력하세요.!!", MsgBoxStyle.Information, "가온 정보 (주)")
            Exit Sub
        End If
        sYuhyung = Trim(txtSYuhyung.Text)
        If Trim(sYuhyung) = "" Then
            MsgBox("보험유형을 입력하세요.!!", MsgBoxStyle.Information, "가온 정보 (주)")
            Exit Sub
        End If
        If Trim(sWeibgu) = "1" Then
            If Not exceptionCheck.Checked Then
                ' For inpatients the admission-date box narrows the calculation to one stay unless
                ' exceptionCheck is ticked. Dashes are stripped so the value matches the yyyyMMdd
                ' column format.
                sIbymd = Replace(txtSIbymd.Text, "-", "")
            End If
        End If
        sSymd = Format(StartDatePicker.Value, "yyyyMMdd")
        sEymd = Format(EndDatePicker.Value, "yyyyMMdd")
        ' Plain string comparison is valid here because both dates are fixed-width yyyyMMdd.
        If Trim(sSymd) > Trim(sEymd) Then
            MsgBox("시작일자가 종료일자보다 큽니다.!!", MsgBoxStyle.Information, "가온 정보 (주)")
            Exit Sub
        End If
        If Trim(sSymd) < "19900101" Then
            MsgBox("시작일자가 1990년 1월 1일 이전입니다.!!", MsgBoxStyle.Information, "가온 정보 (주)")
            Exit Sub
        End If
        ' The end date may be at most two years after today.
        If Trim(sEymd) > Format(DateAdd("yyyy", 2, Format(Now, "yyyy-MM-dd")), "yyyyMMdd") Then
            MsgBox("종료일자가 현재일자이후 2년경과되었습니다.!!", MsgBoxStyle.Information, "가온 정보 (주)")
            Exit Sub
        End If
        ' hanCheck is 1 for optYangbang, 2 for optHanbang, and 0 when neither is checked.
        If optYangbang.Checked = True Then
            hanCheck = 1
        ElseIf optHanbang.Checked = True Then
            hanCheck = 2
        End If
        ' An outpatient run must pick one of the two, because hanCheck 0 is only allowed for
        ' inpatients.
        If Trim(sWeibgu) = "2" Then
            ' Inpatients may run with hanCheck 0, which covers both kinds.
            If hanCheck = 0 Then
                Msg("외래인 경우 양방이나 한방을 선택하여야 합니다.", MessageBoxButtons.OK, 1, "")
                Exit Sub
            End If
        End If
        sIndex = csCombo.SelectedValue(cmbIndex)
        ' The data-index combo applies only to inpatients; outpatient runs always send "0".
        If Trim(sWeibgu) = "2" Then sIndex = "0"
        sCorona = If(chkCorona.Checked, "1", "0")
        buttonEnabled(False)
        ' The color tables are refreshed before the calculation, according to the current option
        ' buttons.
        YsColorRead()
        naeyorkStart(sSaup, sWeibgu, sChart, sYuhyung, sSymd, sEymd, "", hanCheck, sIndex, sCorona, sIbymd)
        buttonEnabled(True)
    End Sub
    ''' <summary>
    ''' Rebuilds _colorRecords from yscolor and _hanbangColorRecords from hyscolor, each limited to
    ''' yc_jinchal '00'. A table is loaded when its own option or optAll is checked; otherwise that
    ''' array is left with one empty element.
    ''' </summary>
    Private Sub YsColorRead()
        '----------------------------------------------------
        '2003-02/07
        Dim sSql As String
        Dim myDt As DataTable
        Dim dr As DataRow
        Dim dr2 As DataRow
        '<<< YSCOLOR >>>-----------------------
        Erase _colorRecords
        ' After Erase the array is Nothing, so this ReDim gives it a single empty slot instead of
        ' leaving it unallocated.
        ReDim Preserve _colorRecords(0)
        If optYangbang.CheckState = System.Windows.Forms.CheckState.Checked Or optAll.CheckState = System.Windows.Forms.CheckState.Checked Then
            sSql = " SELECT * FROM yscolor "
            sSql = sSql & vbCrLf & " WHERE yc_jinchal ='00' "
            myDt = My_SELECT(myCon, sSql, "")
            If myDt.Rows.Count = 0 Then
                ReDim Preserve _colorRecords(0)
            Else
                ' The array gets upper bound Rows.Count, so rows fill indices 0 to Count-1 and the
                ' last slot stays empty. With 3 rows, indices 0 to 2 are filled and index 3 is
                ' blank.
                ReDim Preserve _colorRecords(myDt.Rows.Count)
                For Each dr In myDt.Rows
                    _colorRecords(myDt.Rows.IndexOf(dr)).ysCode = CStr(dr.Item("yc_code"))
                    _colorRecords(myDt.Rows.IndexOf(dr)).ysColor = CStr(dr.Item("yc_color"))
                Next
            End If
            myDt = Nothing
        End If
        Erase _hanbangColorRecords
        ReDim Preserve _hanbangColorRecords(0)
        If optHanbang.CheckState = System.Windows.Forms.CheckState.Checked Or optAll.CheckState = System.Windows.Forms.CheckState.Checked Then
            '<<< HYSCOLOR >>>-----------------------
            Erase _hanbangColorRecords
            sSql = " SELECT * FROM hyscolor "
            sSql = sSql & vbCrLf & " WHERE yc_jinchal ='00' "
            myDt = My_SELECT(myCon, sSql, "")
            If myDt.Rows.Count = 0 Then
                ReDim Preserve _hanbangColorRecords(0)
            Else
                ReDim Preserve _hanbangColorRecords(myDt.Rows.Count)
                For Each dr2 In myDt.Rows
                    _hanbangColorRecords(myDt.Rows.IndexOf(dr2)).ysCode = CStr(dr2.Item("yc_code"))
                    _hanbangColorRecords(myDt.Rows.IndexOf(dr2)).ysColor = CStr(dr2.Item("yc_color"))
                Next
            End If
            myDt = Nothing
        End If
        '<<< HYSCOLOR >>>-----------------------
    End Sub
    ''' <summary>
    ''' Switches all five action buttons together so nothing can be started while a calculation is
    ''' running.
    ''' </summary>
    Private Sub buttonEnabled(ByVal nEnabled As Boolean)
        cmdSave.Enabled = nEnabled
        cmdStart.Enabled = nEnabled
        cmdCancel.Enabled = nEnabled
        cmdPrint.Enabled = nEnabled
        cmdPrinter.Enabled = nEnabled
    End Sub
    Private Sub cmdPrint_Click(sender As Object, eventArgs As EventArgs) Handles cmdPrint.Click, mnuExamPrint.Click
        If Trim(txtChart.Text) = "" Then
            MsgBox("환자내역을 조회 후 출력하세요.!!", MsgBoxStyle.Information, "가온 정보 (주)")
            Exit Sub
        End If
        ' One handler serves both the button and the menu item. The late-bound name check, allowed
        ' by Option Strict Off, sets the exam title only for mnuExamPrint.
        Dim examTitle As Boolean = If(UCase(sender.name) = "MNUEXAMPRINT", True, False)
        ' Saving is optional; printing goes ahead whichever answer is given.
        If MsgBox("진료비세부내역서를 저장하시겠습니까?", MsgBoxStyle.YesNo, "가온 정보 (주)") = MsgBoxResult.Yes Then
            naeyorkSave()
        End If
        naeyorkPrint(examTitle)
    End Sub
    ''' <summary>
    ''' Copies the header fields and calculated lists of one detail record into a new print record.
    ''' Hospital name, phone, registration number and representative come from the WKSREC entry for
    ''' the record's business code.
    ''' </summary>
    Private Function npRecordSetting(ByVal oadtR As accountDetailRecord, ByVal guadianName As String, ByVal guadianRelation As String, ByVal Bigo As String, ByVal Pymd As String, ByVal examTitle As Boolean) As detailPrintRecord
        Dim npRec As detailPrintRecord
        npRec = New detailPrintRecord
        npRec.Initialize()
        With oadtR
            npRec.Saup = Trim(.dlR.Saup)
            npRec.Weibgu = Trim(.dlR.Weibgu)
            npRec.Chart = Trim(.dlR.Chart)
            npRec.Yuhyung = Trim(.dlR.Yuhyung)
            npRec.Jinchal = Trim(.dlR.Jinchal)
            npRec.Symd = Trim(.dlR.Fymd)
            npRec.Eymd = Trim(.dlR.Lymd)
            npRec.Suname = Trim(.dlR.Suname)
            npRec.Sex = Trim(.dlR.Sex)
            npRec.Jongbl = Trim(.dlR.Jongbl)
            npRec.Gongsang = Trim(.dlR.Gongsang)
            npRec.yuhyungMyung = CodeMyungSeek("유형", .dlR.Yuhyung, False, "", False)
            npRec.hosName = WKSREC(npRec.Saup).SangHo
            npRec.hosTel = WKSREC(npRec.Saup).TelNo
            npRec.hosSaupNO = WKSREC(npRec.Saup).SaupNo
            npRec.hosDaepyo = WKSREC(npRec.Saup).Daepyo
            npRec.barcodeNumber = ""
            npRec.barcodeFile = ""
            npRec.imgBarcode = Nothing
            npRec.guadianName = Trim(guadianName)
            npRec.guadianRelation = Trim(guadianRelation)
            npRec.Bigo = Trim(Bigo)
            npRec.Pymd = Pymd
            ' Each yyyyMMdd date is read as a number and re-masked with hyphens, so 12345678
            ' prints as "1234-56-78".
            npRec.pGigan = Format(myVal(npRec.Symd), "0000-00-00") _
                           & " ~ " & Format(myVal(npRec.Eymd), "0000-00-00")
            npRec.bsCode = Trim(.dlR.bsCode)
            If chkLicPrint.Checked Then
                ' The licence field is filled only when the licence checkbox is ticked; otherwise
                ' it keeps its Initialize value.
                npRec.Meonheo = Trim(.dlR.Meonheo)
            End If
            npRec.examTitle = examTitle
            npRec.dclR = .dclR
            npRec.tstsR = .tstsR
            npRec.rstsR = .rstsR
            npRec.dstsR = .dstsR
            ' Twenty code lines per page, rounded up. An upper bound of 45 gives 2 + 1 = 3 pages,
            ' and 40 gives exactly 2.
            npRec.Pages = UBound(npRec.dclR) \ 20
            If UBound(npRec.dclR) Mod 20 > 0 Then npRec.Pages += 1
            '------------------------------------------------------------
        End With
        Return npRec
    End Function
    ''' <summary>
    ''' The applicant name and relation are required. The hanCheck string is "2" for the second
    ''' option, "1" for the first and "0" for neither, and it is set on each print record after
    ''' npRecordSetting.
    ''' </summary>
    Private Sub naeyorkPrint(Optional ByVal examTitle As Boolean = False)
        Dim sgName As String = Trim(txtGuardianName.Text)
        Dim sRelation As String = Trim(txtRelation.Text)
        Dim sBigo As String = Trim(txtBigo.Text)
        Dim ymd As String = Format(DateInput.Value, "yyyyMMdd")
        Dim hanCheck As String = If(optHanbang.Checked, "2", If(optYangbang.Checked, "1", "0"))
        If Trim(sgName) = "" Then
            MsgBox("신청인을 입력하세요.!!", MsgBoxStyle.Information, "가온 정보 (주)")
            Exit Sub
        End If
        If Trim(sRelation) = "" Then
            MsgBox("환자와의관계를 입력하세요.!!", MsgBoxStyle.Information, "가온 정보 (주)")
            Exit Sub
        End If
        Dim i As Integer
        ' For outpatients with per-day printing, each record from index 1 upward is printed
        ' separately. Every other case prints only the summary in slot 0.
        If Trim(_accountDetailRecords(0).dlR.Weibgu) = "2" And chkDaysPrint.Checked Then
            For i = 1 To UBound(_accountDetailRecords)
                _printRecord = npRecordSetting(_accountDetailRecords(i), sgName, sRelation, sBigo, ymd, examTitle)
                _printRecord.hanCheck = hanCheck
                naeyorkPrinting()
            Next i
        Else
            _printRecord = npRecordSetting(_accountDetailRecords(0), sgName, sRelation, sBigo, ymd, examTitle)
            _printRecord.hanCheck = hanCheck
            naeyorkPrinting()
        End If
        ' One log entry is written after the loop, built from the last print record.
        programLogInsert(_printRecord)
        ' After printing, the form is cleared and the list reloaded, so printing again needs a new
        ' calculation.
        naeyorkClear()
        listLoad()
    End Sub
    Private Sub programLogInsert(npR As detailPrintRecord)
        Dim notes As String
        ' The log records 한방 only when hanCheck is 2 and the business setting kSetup11 is "Y" (in
        ' any case); every other combination is logged as 양방.
        notes = "양한방:" & If((CDbl(npR.hanCheck) = 2 AndAlso WKSREC(npR.Saup).kSetup11.ToUpper() = "Y"), "한방", "양방")
        notes &= vbLf & "외래/입원:" & If(Trim(npR.Weibgu) = "1", "입원", "외래")
        notes &= vbLf & "유형:" & npR.yuhyungMyung
        notes &= vbLf & "진료기간:" & npR.pGigan
        Call programLoadProcedure.programLogTableInsert("PRINT", CurrentUser.ID, CurrentUser.Name, "진료비세부내역서출력", "", npR.Chart, "", notes, "", "", "", "", "")
    End Sub
    Private Sub naeyorkPrinting()
        ' The page count is the numeric value of the combo text, and optAll is passed as a flag.
        ' Print is called with preview False and no printer name.
        Dim clsDtlPrint As New clsAccountDetailPrint(_printRecord, Val(cmbPages.Text), optAll.Checked)
        Dim prevPrint As Boolean = False
        Dim prPrintName As String = ""
        clsDtlPrint.Print(prevPrint, prPrintName, "")
    End Sub
    Private Sub cmdPrinter_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdPrinter.Click
    End Sub
    ''' <summary>
    ''' Shows the patient, amounts, diseases and treatment lines, always reading them from summary
    ''' slot 0.
    ''' </summary>
    Private Sub detailDisplay(ByVal oadtR As accountDetailRecord, ByVal Symd As String, ByVal Eymd As String, Optional tHanbang As Boolean = False)
        patientDisplay(_accountDetailRecords(0).dlR, Symd, Eymd)
        amountDisplay(_accountDetailRecords(0).dlR)
        diseaseDisplay(_accountDetailRecords(0).ddlR)
        treatmentDisplay(_accountDetailRecords(0).dlR, _accountDetailRecords(0).dclR, tHanbang)
    End Sub
    ''' <summary>
    ''' Exchange sort of indices 1 to UBound in ascending order of the joined hCode, mCode, Yakgu,
    ''' ysCode and Ilto string. Index 0 is never moved, and an upper bound below 2 leaves the array
    ''' as it is.
    ''' </summary>
    Sub detailcodeSort(ByRef dcR() As detailCodeListRecord)
        Dim max As Integer
        Dim i, j As Integer
        Dim tDcR As New detailCodeListRecord
        Dim nHcode, oHcode As String
        max = UBound(dcR)
        For i = 1 To max - 1
            For j = i + 1 To max
                oHcode = dcR(i).hCode & dcR(i).mCode & dcR(i).Yakgu & dcR(i).ysCode & dcR(i).Ilto
                nHcode = dcR(j).hCode & dcR(j).mCode & dcR(j).Yakgu & dcR(j).ysCode & dcR(j).Ilto
                ' If the first key is "B..." and a later one is "A...", the two records swap, so
                ' the smaller key moves forward.
                If Trim(oHcode) > Trim(nHcode) Then
                    tDcR = dcR(j)
                    dcR(j) = dcR(i)
                    dcR(i) = tDcR
                End If
            Next j
        Next i
    End Sub
    ''' <summary>
    ''' 계산: 진료분마다 계산한 기록을 0번 요약(외래 일자별 출력이면 1번부터 일자별)에 모아 정렬하고 보여준다.
    ''' </summary>
    Private Sub naeyorkStart(ByVal Saup As String, ByVal Weibgu As String, ByVal Chart As String, ByVal Yuhyung As String, ByVal Symd As String, ByVal Eymd As String, ByVal Kwamok As String, ByVal hanCheck As Integer, ByVal dataIndex As String, ByVal coronaIndex As String, ByVal Ibymd As String)
        Dim acRs() As accountCalculateRecord
        Dim i As Integer
        ' Results are reset to a single initialized slot 0, so a run that finds nothing leaves no
        ' old records behind.
        Erase _accountDetailRecords
        ReDim _accountDetailRecords(0)
        _accountDetailRecords(0).Initialize()
        barNaeyork.Value = 0
        acRs = accountCalculate(Saup, Weibgu, Chart, Yuhyung, Symd, Eymd, Kwamok, hanCheck, dataIndex, coronaIndex, Ibymd)
        ' Results start at index 1, so an upper bound of 0 means nothing was calculated in the
        ' period.
        If UBound(acRs) < 1 Then
            MsgBox("해당 기간에 진료내역이 없습니다.!!", MsgBoxStyle.Information, "가온 정보 (주)")
            Exit Sub
        End If
        For i = 1 To UBound(acRs)
            detailRecordSetting(acRs(i))
            ' The progress bar shows the percentage done; record 3 of 4 gives 3 * 100 \ 4 = 75.
            barNaeyork.Value = i * 100 \ UBound(acRs)
        Next
        ' The loop starts at 0, so the summary and each per-day record are sorted.
        For i = 0 To UBound(_accountDetailRecords)
            detailcodeSort(_accountDetailRecords(i).dclR)
        Next
        ' The comparison hanCheck = 2 is passed as a Boolean telling the treatment display to use
        ' the second option's layout.
        detailDisplay(_accountDetailRecords(0), _accountDetailRecords(0).dlR.Fymd, _accountDetailRecords(0).dlR.Lymd, hanCheck = 2)
    End Sub
End Class
