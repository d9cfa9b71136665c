Imports pelnodexModCommon
Imports FarPoint.Win.Spread

' The code-history editor opened from the statement's treatment lines.
Public Class CodeHistoryTests
    Implements IDisposable
    ''' <summary>
    ''' Database holding the treatment month tables jr/jy used by most tests here.
    ''' </summary>
    Private ReadOnly J As String = Prefix & "_jinryo01"

    Public Sub New()
        TestHost.Reset()
        ' The only doctor is 01 김의사, which the history's doctor column shows as "01 김의사".
        Run(MainDb, "INSERT INTO doctor (doctor_saup, doctor_jinchal, doctor_name, doctor_kwamok) VALUES ('01','01','김의사','01');")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList takes a copy first, because closing forms changes Application.OpenForms while it
        ' would otherwise be enumerated.
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Namespace = "belteMex").ToList()
            f.Close()
        Next
    End Sub

    ' Opens the statement and computes it for chart 00000001 over March 2025.
    Private Function Statement(Optional inpatient As Boolean = False, Optional hanbang As Boolean = False) As belteMex.frmAccountDetail
        Dim f = OpenForm()
        ' In a single-line If, the statements after Else joined by ":" all belong to Else, so
        ' optYangbang is set only for outpatients; hanbang may then override it.
        If inpatient Then f.optIb.Checked = True Else f.optWe.Checked = True : f.optYangbang.Checked = True
        If hanbang Then f.optHanbang.Checked = True
        f.txtSChart.Text = "00000001"
        f.txtSYuhyung.Text = "01"
        f.StartDatePicker.Value = New Date(2025, 3, 1)
        f.EndDatePicker.Value = New Date(2025, 3, 31)
        f.cmdStart.PerformClick()
        ' Pump lets queued window messages run, so the statement is filled before it is returned.
        Pump()
        Return f
    End Function

    ' The statement's first line of code (starting on day: yyyy-MM-dd).
    Private Function Line(f As belteMex.frmAccountDetail, code As String, Optional day As String = "") As Integer
        With f.NaeyorkSpread.ActiveSheet
            For r As Integer = 0 To .RowCount - 1
                ' Like day & "*" with an empty day matches any start date, so the first row with
                ' the code wins. With a day, only rows whose date text starts with it match. -1 is
                ' returned when nothing matches.
                If .Cells(r, .Columns("코드").Index).Text = code AndAlso .Cells(r, .Columns("시작일자").Index).Text Like day & "*" Then Return r
            Next
        End With
        Return -1
    End Function

    Private Function History(f As belteMex.frmAccountDetail, code As String) As belteMex.frmCodeHistory
        ' Calls the statement's private double-click handler directly on the code's row in column
        ' 0. SingleOrDefault yields Nothing when no history form opened and throws if more than
        ' one is open.
        CallPrivate(f, "sprNaeyork_CellDoubleClick", f.NaeyorkSpread, New CellClickEventArgs(Line(f, code), 0, MouseButtons.Left, False))
        Pump()
        Return Application.OpenForms.OfType(Of belteMex.frmCodeHistory).SingleOrDefault()
    End Function

    ' Two visits of chart 00000001 in March 2025 with the drug MED1 (a cancelled third line is not listed).
    Private Sub Visits()
        ' MED1 on 0305 is 100*3(ilto)*3(haesu)*3(chongto) = 2700, matching the statement's 2,700.
        ' Row 3 shares visit 2 but has jy_dc '1'.
        Run(J, "CREATE TABLE jr202503 LIKE jr_template; CREATE TABLE jy202503 LIKE jy_template;
            INSERT INTO jr202503 (jr_auto, jr_weibgu, jr_chart, jr_yuhyung, jr_jinchal, jr_ymd, jr_kwamok, jr_dc) VALUES (1,'2','00000001','01','01','20250305','01','0'), (2,'2','00000001','01','01','20250312','01','0');
            INSERT INTO jy202503 (jy_auto, jy_jrauto, jy_saup, jy_weibgu, jy_chart, jy_yuhyung, jy_jinchal, jy_ymd, jy_dc, jy_dup, jy_yscode, jy_myung, jy_hcode, jy_mcode, jy_bcode, jy_gu, jy_danga, jy_ilto, jy_haesu, jy_chongto, jy_htoyak, jy_yongbup) VALUES
            (1,1,'01','2','00000001','01','01','20250305','0',1,'MED1','내복약','03','02','01','',100,3,3,3,0,'TID'),
            (2,2,'01','2','00000001','01','01','20250312','0',1,'MED1','내복약','03','02','01','',100,2,2,5,0,'BID'),
            (3,2,'01','2','00000001','01','01','20250312','1',2,'MED1','내복약','03','02','01','',100,1,1,1,0,'');")
    End Sub

    Private Function Amount(f As belteMex.frmAccountDetail, code As String, Optional day As String = "") As String
        With f.NaeyorkSpread.ActiveSheet
            Return .Cells(Line(f, code, day), .Columns("금액").Index).Text
        End With
    End Function

    <Fact>
    Public Sub ListsTheCodesRowsOverThePeriod()
        Visits()
        Dim f = Statement()
        Dim h = History(f, "MED1")
        ' Opening the history again builds a new form and disposes the earlier one, leaving a
        ' single open history.
        Assert.NotSame(h, History(f, "MED1"))
        Assert.True(h.IsDisposed)
        h = Application.OpenForms.OfType(Of belteMex.frmCodeHistory).Single()
        With h.sprCode.ActiveSheet
            ' Two rows: the cancelled jy_auto 3 is not listed.
            Assert.Equal(2, .RowCount)
            Assert.Equal("2025-03-12", .Cells(1, 1).Text)
            Assert.Equal("01 김의사", .Cells(1, 2).Text)
        End With
    End Sub

    <Fact>
    Public Sub AChangedDailyDoseIsSavedWithItsReduceRowAndRecalculated()
        Visits()
        Dim f = Statement()
        Assert.Equal("2,700", Amount(f, "MED1", "2025-03-05"))
        Dim h = History(f, "MED1")
        With h.sprCode.ActiveSheet
            ' The active cell is set and the private EditModeOff handler called because assigning
            ' Value alone does not raise the edit event.
            .SetActiveCell(0, .Columns("일투").Index)
            .Cells(0, .Columns("일투").Index).Value = 2
        End With
        CallPrivate(h, "sprCode_EditModeOff", h.sprCode, EventArgs.Empty)
        h.cmdSave.PerformClick()
        Pump()
        Assert.True(h.IsDisposed)
        Dim jy = Rows(J, "SELECT jy_ilto, jy_oilto, jy_upuser FROM jy202503 WHERE jy_auto = 1").Rows(0)
        ' jy_ilto takes the new dose 2 and jy_oilto keeps the old 3.
        Assert.Equal({2.0, 3.0}, {jy(0), jy(1)})
        Assert.Equal("admin", jy(2))
        Dim red = Rows(J, "SELECT jyr_jrauto, jyr_ilto, jyr_oilto, jyr_user FROM jyreduce WHERE jyr_jyauto = 1").Rows(0)
        ' The reduce row records the visit (jrauto 1) with the new and old daily dose.
        Assert.Equal({1.0, 2.0, 3.0}, {CDbl(red(0)), red(1), red(2)})
        f.cmdStart.PerformClick()
        Pump()
        ' With ilto 2 the amount becomes 100*2*3*3 = 1800.
        Assert.Equal("1,800", Amount(f, "MED1", "2025-03-05"))
    End Sub

    <Fact>
    Public Sub ACancelledRowIsMarkedAndLeavesTheStatement()
        Visits()
        Dim f = Statement()
        Dim h = History(f, "MED1")
        h.sprCode.ActiveSheet.Cells(1, 0).Value = True
        ' Ticking column 0 and invoking the ButtonClicked handler marks row 1 (jy_auto 2) for
        ' cancelling.
        CallPrivate(h, "sprCode_ButtonClicked", h.sprCode, New EditorNotifyEventArgs(1, 0))
        h.cmdSave.PerformClick()
        Pump()
        Dim jy = Rows(J, "SELECT jy_dc, jy_dcuser FROM jy202503 WHERE jy_auto = 2").Rows(0)
        Assert.Equal({"1", "admin"}, {jy(0), jy(1)})
        Assert.Equal("2", Rows(J, "SELECT jr_etc3 FROM jr202503 WHERE jr_auto = 2").Rows(0)(0))
        f.cmdStart.PerformClick()
        ' Only the 0305 MED1 line remains after the recalculation.
        Assert.Equal(1, Enumerable.Range(0, f.NaeyorkSpread.ActiveSheet.RowCount).Count(Function(r) f.NaeyorkSpread.ActiveSheet.Cells(r, 0).Value & "" = "MED1"))
    End Sub

    ' A cancelled Korean-medicine inpatient row is ended in hmd, not in md.
    <Fact>
    Public Sub ACancelledHanbangInpatientRowIsEndedInHmd()
        Run(Prefix & "_mis01", "CREATE TABLE jr202503 LIKE jr_template; CREATE TABLE jy202503 LIKE jy_template;
            INSERT INTO jy202503 (jy_auto, jy_jrauto, jy_saup, jy_weibgu, jy_chart, jy_yuhyung, jy_jinchal, jy_ymd, jy_dc, jy_dup, jy_yscode, jy_myung, jy_hcode, jy_mcode, jy_gu, jy_danga, jy_ilto, jy_haesu, jy_chongto, jy_htoyak) VALUES
            (1,0,'01','1','00000001','01','01','20250310','0',1,'HMED','한약제제','03','02','',789,1,0,3,0);")
        ' The same jy row has an md row and an hmd row, so the test can tell which table the
        ' cancel ends.
        Run(MainDb, "INSERT INTO md (md_jyauto, md_chart, md_ymd, md_yscode, md_dc, md_saup) VALUES (1,'00000001','20250310','HMED','0','01');
            INSERT INTO hmd (md_jyauto, md_chart, md_ymd, md_yscode, md_dc, md_saup) VALUES (1,'00000001','20250310','HMED','0','01');")
        Dim h = History(Statement(True, True), "HMED")
        h.sprCode.ActiveSheet.Cells(0, 0).Value = True
        CallPrivate(h, "sprCode_ButtonClicked", h.sprCode, New EditorNotifyEventArgs(0, 0))
        h.cmdSave.PerformClick()
        Pump()
        Assert.Equal("1", Rows(Prefix & "_mis01", "SELECT jy_dc FROM jy202503").Rows(0)(0))
        Assert.Equal({"1", "0"}, {Rows(MainDb, "SELECT md_dc FROM hmd").Rows(0)(0), Rows(MainDb, "SELECT md_dc FROM md").Rows(0)(0)})
    End Sub

    <Fact>
    Public Sub AnInpatientTrustRowIsListedChangedAndRecalculated()
        ' The trust row gives TR1 1000*1*2 = 2000; after the daily dose becomes 2 it gives 4000.
        Run(MainDb, "INSERT INTO trustlist VALUES (1,'20250310','01','00000001','01','01','0');
            INSERT INTO trusttreatment (tt_auto, tt_tlauto, tt_ymd, tt_yscode, tt_dup, tt_gu, tt_danga, tt_ilto, tt_chongto, tt_hcode, tt_mcode, tt_dc) VALUES (7,1,'20250310','TR1',1,'',1000,1,2,'09','02','0');
            INSERT INTO jk VALUES ('TR1','20000101','KTR1');")
        Dim f = Statement(True)
        Assert.Equal("2,000", Amount(f, "TR1"))
        ' The 위탁진료관리 column marks the line as coming from a trust row.
        Assert.Equal("Y", f.NaeyorkSpread.ActiveSheet.Cells(Line(f, "TR1"), f.NaeyorkSpread.ActiveSheet.Columns("위탁진료관리").Index).Text)
        Dim h = History(f, "TR1")
        With h.sprCode.ActiveSheet
            Assert.Equal(1, .RowCount)
            Assert.Equal("2025-03-10", .Cells(0, 1).Text)
            Assert.Equal("02", .Cells(0, .Columns("목").Index).Text)
            .Cells(0, .Columns("일투").Index).Value = 2
        End With
        h.cmdSave.PerformClick()
        Pump()
        Assert.True(h.IsDisposed)
        Assert.Equal(2.0, Rows(MainDb, "SELECT tt_ilto FROM trusttreatment WHERE tt_auto = 7").Rows(0)(0))
        f.cmdStart.PerformClick()
        Pump()
        Assert.Equal("4,000", Amount(f, "TR1"))
        Run(MainDb, "UPDATE trusttreatment SET tt_dc = '1'")
        ' With its only trust row cancelled, double-clicking the still-shown TR1 line opens no
        ' history.
        Assert.Null(History(f, "TR1"))
    End Sub

    <Fact>
    Public Sub WithSetup204InpatientRowsAreListedAndEditedInTheJiTable()
        ' With Setup204 "Y", the jy row (0310, ilto 1) is not listed; only the ji row (0311, ilto
        ' 3) is listed, and only it is changed on save.
        modCommon.WSREC.Setup204 = "Y"
        Dim cols = "(jy_auto, jy_jrauto, jy_saup, jy_weibgu, jy_chart, jy_yuhyung, jy_jinchal, jy_ymd, jy_dc, jy_dup, jy_yscode, jy_myung, jy_hcode, jy_mcode, jy_gu, jy_danga, jy_ilto, jy_haesu, jy_chongto, jy_htoyak)"
        Run(J, "CREATE TABLE jy202503 LIKE jy_template; CREATE TABLE ji202503 LIKE jy_template;
            INSERT INTO jy202503 " & cols & " VALUES (1,0,'01','1','00000001','01','01','20250310','0',1,'IB1','입원료','02','01','',500,1,0,1,0);
            INSERT INTO ji202503 " & cols & " VALUES (1,0,'01','1','00000001','01','01','20250311','0',1,'IB1','입원료','02','01','',500,3,0,1,0);")
        Dim f = Statement(True)
        Dim h = History(f, "IB1")
        With h.sprCode.ActiveSheet
            Assert.Equal(1, .RowCount)
            Assert.Equal("2025-03-11", .Cells(0, 1).Text)
            .Cells(0, .Columns("일투").Index).Value = 2
        End With
        h.cmdSave.PerformClick()
        Assert.Equal(2.0, Rows(J, "SELECT jy_ilto FROM ji202503").Rows(0)(0))
        Assert.Equal(1.0, Rows(J, "SELECT jy_ilto FROM jy202503").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub ARowThePharmacyHasDispensedIsRefused()
        modCommon.WSREC.Setup22 = "Y" : modCommon.WSREC.YakukYn = True
        Visits()
        ' A ch row with ch_chk '1' for jy_auto 1 marks the 0305 line as dispensed by the pharmacy.
        Run(MainDb, "CREATE TABLE ch202503 LIKE ch_template; INSERT INTO ch202503 (ch_jrauto, ch_jyauto, ch_gubun, ch_ymd, ch_saup, ch_weibgu, ch_chart, ch_yuhyung, ch_jinchal, ch_yscode, ch_dc, ch_chk)
            VALUES (1,1,'01','20250305','01','2','00000001','01','01','MED1','0','1');")
        Dim h = History(Statement(), "MED1")
        Dim s = h.sprCode.ActiveSheet
        Answer()
        CallPrivate(h, "sprCode_CellClick", h.sprCode, New CellClickEventArgs(0, 0, MouseButtons.Left, True))
        ' The dispensed row 0 stays unticked, while row 1 ends ticked.
        Assert.Equal({False, True}, {CBool(s.Cells(0, 0).Value), CBool(s.Cells(1, 0).Value)})
        Assert.Equal("1줄 코드 MED1 는  약국 에서 이미 처리된 데이타입니다. " & vbCrLf & "약국에 문의하세요....", Messages.Single())
        s.Cells(1, 0).Value = False
        s.SetActiveCell(0, 5)
        s.Cells(0, 5).Value = 4
        Answer()
        CallPrivate(h, "sprCode_EditModeOff", h.sprCode, EventArgs.Empty)
        ' Raising the dispensed row's value in column 5 from 3 to 4 is reverted to 3 when editing
        ' ends.
        Assert.Equal(3.0, s.Cells(0, 5).Value)
        s.Cells(0, 4).Value = "01"
        s.Cells(0, 5).Value = 4
        Answer()
        h.cmdSave.PerformClick()
        ' Skip(1) passes over the earlier pharmacy message. The EditModeOff refusal and then the
        ' save's refusal follow, and the form stays open with nothing written.
        Assert.Equal({"이미 조제완료된 건입니다. 값을 증가할 수 없습니다.!!", "1번줄은 이미 조제완료된 건입니다. 값을 증가할 수 없습니다.!!"}, Messages.Skip(1))
        Assert.False(h.IsDisposed)
        Assert.Equal(3.0, Rows(J, "SELECT jy_ilto FROM jy202503 WHERE jy_auto = 1").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub ARowReportedToNimsIsLockedAndCannotBeCancelled()
        Visits()
        ' The nimsreport row for jy_auto 1 on 0305 marks the row as reported.
        Run(J, "INSERT INTO nimsreport VALUES (1, '20250305');")
        Dim h = History(Statement(), "MED1")
        Dim s = h.sprCode.ActiveSheet
        Dim click As New CellClickEventArgs(0, 5, MouseButtons.Left, False)
        CallPrivate(h, "sprCode_CellClick", h.sprCode, click)
        ' The click is cancelled and the reported row is locked.
        Assert.True(click.Cancel And s.Rows(0).Locked)
        s.Cells(0, 0).Value = True
        Answer()
        CallPrivate(h, "sprCode_ButtonClicked", h.sprCode, New EditorNotifyEventArgs(0, 0))
        Assert.Equal("마약류통합관리시스템 투약보고된 데이터입니다. 삭제가 불가능합니다.", Messages.Single())
        ' The cancel tick is cleared again after the message.
        Assert.False(CBool(s.Cells(0, 0).Value))
        s.Cells(0, 5).Value = 1
        h.cmdSave.PerformClick()
        ' Even a value written straight into the locked row is not saved.
        Assert.Equal(3.0, Rows(J, "SELECT jy_ilto FROM jy202503 WHERE jy_auto = 1").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub TheGColumnOffersTheTypesCodesAndTheChosenOneIsSaved()
        Visits()
        Dim h = History(Statement(), "MED1")
        Dim s = h.sprCode.ActiveSheet
        CallPrivate(h, "sprCode_CellClick", h.sprCode, New CellClickEventArgs(0, 3, MouseButtons.Left, False))
        ' Clicking column 3 turns the cell into a combo box offering 8 items.
        Dim g = DirectCast(s.Cells(0, 3).CellType, GrapeCity.Win.Spread.InputMan.CellType.GcComboBoxCellType)
        Assert.Equal(8, g.Items.Count)
        s.SetActiveCell(0, 3)
        CallPrivate(h, "sprCode_DialogKey", h.sprCode, New DialogKeyEventArgs(Keys.D2))
        ' After key 2 the cell is a plain text cell again, and the save writes jy_gu "2".
        Assert.IsType(Of FarPoint.Win.Spread.CellType.TextCellType)(s.Cells(0, 3).CellType)
        h.cmdSave.PerformClick()
        Assert.Equal("2", Rows(J, "SELECT jy_gu FROM jy202503 WHERE jy_auto = 1").Rows(0)(0))
    End Sub
End Class
