Imports pelnodexModCommon
Imports FarPoint.Win.Spread

' Issue 9: the code-history editor opened from the statement's treatment lines.
Public Class CodeHistoryTests
    Implements IDisposable
    Private ReadOnly J As String = Prefix & "_jinryo01"

    Public Sub New()
        TestHost.Reset()
        Run(MainDb, "INSERT INTO doctor (doctor_saup, doctor_jinchal, doctor_name, doctor_kwamok) VALUES ('01','01','김의사','01');")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Namespace = "belteMex").ToList()
            f.Close()
        Next
    End Sub

    ' Opens the statement, computes it for chart 00000001 over March 2025 and double-clicks the line of code.
    Private Function Statement(code As String, Optional inpatient As Boolean = False) As belteMex.frmAccountDetail
        Call New belteMex.clsAccountDetail().accountDetailLoad(modCommon.myCon, modCommon.WSREC, modCommon.WKSREC, User())
        Dim f = Application.OpenForms.OfType(Of belteMex.frmAccountDetail).Single()
        Pump()
        If inpatient Then f.optIb.Checked = True Else f.optWe.Checked = True : f.optYangbang.Checked = True
        f.txtSChart.Text = "00000001"
        f.txtSYuhyung.Text = "01"
        f.StartDatePicker.Value = New Date(2025, 3, 1)
        f.EndDatePicker.Value = New Date(2025, 3, 31)
        f.cmdStart.PerformClick()
        Pump()
        Return f
    End Function

    ' The statement's first line of code (starting on day: yyyy-MM-dd).
    Private Function Line(f As belteMex.frmAccountDetail, code As String, Optional day As String = "") As Integer
        With f.NaeyorkSpread.ActiveSheet
            For r As Integer = 0 To .RowCount - 1
                If .Cells(r, .Columns("코드").Index).Text = code AndAlso .Cells(r, .Columns("시작일자").Index).Text Like day & "*" Then Return r
            Next
        End With
        Return -1
    End Function

    Private Function History(f As belteMex.frmAccountDetail, code As String) As belteMex.frmCodeHistory
        CallPrivate(f, "sprNaeyork_CellDoubleClick", f.NaeyorkSpread, New CellClickEventArgs(Line(f, code), 0, MouseButtons.Left, False))
        Pump()
        Return Application.OpenForms.OfType(Of belteMex.frmCodeHistory).SingleOrDefault()
    End Function

    ' Two visits of chart 00000001 in March 2025 with the drug MED1 (a cancelled third line is not listed).
    Private Sub Visits()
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
        Dim f = Statement("MED1")
        Dim h = History(f, "MED1")
        With h.sprCode.ActiveSheet
            Assert.Equal(2, .RowCount)
            Assert.Equal("2025-03-12", .Cells(1, 1).Text)
            Assert.Equal("01 김의사", .Cells(1, 2).Text)
        End With
        h.Close() : f.Close()
    End Sub

    <Fact>
    Public Sub AChangedDailyDoseIsSavedWithItsReduceRowAndRecalculated()
        Visits()
        Dim f = Statement("MED1")
        Assert.Equal("2,700", Amount(f, "MED1", "2025-03-05"))
        Dim h = History(f, "MED1")
        With h.sprCode.ActiveSheet
            .SetActiveCell(0, .Columns("일투").Index)
            .Cells(0, .Columns("일투").Index).Value = 2
        End With
        CallPrivate(h, "sprCode_EditModeOff", h.sprCode, EventArgs.Empty)
        h.cmdSave.PerformClick()
        Pump()
        Assert.True(h.IsDisposed)
        Dim jy = Rows(J, "SELECT jy_ilto, jy_oilto, jy_upuser FROM jy202503 WHERE jy_auto = 1").Rows(0)
        Assert.Equal({2.0, 3.0}, {jy(0), jy(1)})
        Assert.Equal("admin", jy(2))
        Dim red = Rows(J, "SELECT jyr_jrauto, jyr_ilto, jyr_oilto, jyr_user FROM jyreduce WHERE jyr_jyauto = 1").Rows(0)
        Assert.Equal({1.0, 2.0, 3.0}, {CDbl(red(0)), red(1), red(2)})
        f.cmdStart.PerformClick()
        Pump()
        Assert.Equal("1,800", Amount(f, "MED1", "2025-03-05"))
        f.Close()
    End Sub

    <Fact>
    Public Sub ACancelledRowIsMarkedAndLeavesTheStatement()
        Visits()
        Dim f = Statement("MED1")
        Dim h = History(f, "MED1")
        h.sprCode.ActiveSheet.Cells(1, 0).Value = True
        CallPrivate(h, "sprCode_ButtonClicked", h.sprCode, New EditorNotifyEventArgs(1, 0))
        h.cmdSave.PerformClick()
        Pump()
        Dim jy = Rows(J, "SELECT jy_dc, jy_dcuser FROM jy202503 WHERE jy_auto = 2").Rows(0)
        Assert.Equal({"1", "admin"}, {jy(0), jy(1)})
        Assert.Equal("2", Rows(J, "SELECT jr_etc3 FROM jr202503 WHERE jr_auto = 2").Rows(0)(0))
        f.cmdStart.PerformClick()
        Pump()
        Assert.Equal(1, Enumerable.Range(0, f.NaeyorkSpread.ActiveSheet.RowCount).Count(Function(r) CStr(f.NaeyorkSpread.ActiveSheet.Cells(r, 0).Value & "") = "MED1"))
        f.Close()
    End Sub
End Class
