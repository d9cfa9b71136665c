Imports pelnodexModCommon
Imports pelnodexCalculateStructure.clsCalculateStructure

' The statement calculation (modAccountCalculate.accountCalculate) and the 계산 button's total rows.
Public Class CalculateTests
    ''' <summary>
    ''' Each test gets a fresh instance, so the reset and the reseeding run before every test, and
    ''' no test sees rows another test changed.
    ''' </summary>
    Public Sub New()
        TestHost.Reset()
        StatementRows()
    End Sub

    ' Chart 00000001: an admission with two insurance periods (0110-0125, 0126-open) and two outpatient visits
    ' (0111, 0113; a third cancelled). Lines of every Gu class in 2024-01; no other month tables exist.
    Friend Shared Sub StatementRows()
        ' The admission starts on 20240110 under doctor 02. Its two ich rows split it at
        ' 20240125/20240126, and the second row's empty end date leaves that period open. Only
        ' doctors 01 and 02 and one disease exist, all in the main database.
        Run(MainDb, "INSERT INTO wj (wj_chart, wj_suname, wj_jumin, wj_birthday, wj_sex, wj_jongbl) VALUES ('00000001', '홍길동', '8001011234567', '19800101', '1', '1');
            INSERT INTO doctor (doctor_saup, doctor_jinchal, doctor_name, doctor_kwamok, doctor_meonheo, doctor_symd, doctor_eymd) VALUES ('01', '01', '김', '01', 'LIC-0101', '20000101', ''), ('01', '02', '이', '02', 'LIC-0202', '20000101', '');
            INSERT INTO it (it_chart, it_ibymd, it_fymd, it_teymd, it_jinchal) VALUES ('00000001', '20240110', '20240110', '', '02');
            INSERT INTO ich (ch_itauto, ch_chart, ch_ibymd, ch_saup, ch_yuhyung, ch_startymd, ch_endymd, ch_jabo, ch_kwamok) VALUES
             (1, '00000001', '20240110', '01', '01', '20240110', '20240125', '0', '02'), (1, '00000001', '20240110', '01', '01', '20240126', '', '0', '02');
            INSERT INTO disease (ds_chart, ds_code, ds_myung, ds_part, ds_kwamok, ds_symd, ds_eymd, ds_dc) VALUES ('00000001', 'J00', '급성 비인두염', '1', '01', '20240101', '', '0');")
        Run(Prefix & "_jinryo01", "CREATE TABLE jr202401 LIKE jr_template; CREATE TABLE jy202401 LIKE jy_template;
            INSERT INTO jr202401 (jr_auto, jr_weibgu, jr_chart, jr_yuhyung, jr_jinchal, jr_ymd, jr_kwamok, jr_dc) VALUES
             (1, '2', '00000001', '01', '01', '20240111', '01', '0'), (2, '2', '00000001', '01', '01', '20240113', '01', '0'), (3, '2', '00000001', '01', '01', '20240113', '01', '1');
            INSERT INTO jy202401 (jy_jrauto, jy_saup, jy_weibgu, jy_chart, jy_yuhyung, jy_ymd, jy_dc, jy_yscode, jy_myung, jy_hcode, jy_mcode, jy_gu, jy_danga, jy_ilto, jy_haesu, jy_chongto) VALUES
             (0, '01', '1', '00000001', '01', '20240112', '0', 'IB0', '범위 밖', '02', '01', '', 33333, 1, 0, 1),
             (0, '01', '1', '00000001', '01', '20240115', '0', 'IB1', '입원료', '02', '01', '', 33333, 1, 0, 1),
             (0, '01', '1', '00000001', '01', '20240116', '0', 'MED1', '내복약', '03', '02', '0', 1234, 3, 0, 3),
             (0, '01', '1', '00000001', '01', '20240116', '0', 'FLT1', '소수 일투', '03', '02', '', 100, 0.29, 0, 100),
             (0, '01', '1', '00000001', '01', '20240117', '0', 'LABA', '선별 A', '09', '01', 'A', 10001, 1, 0, 1),
             (0, '01', '1', '00000001', '01', '20240117', '0', 'OPB', '선별 B', '08', '01', 'B', 7777, 1, 0, 1),
             (0, '01', '1', '00000001', '01', '20240117', '0', 'INJD', '선별 D', '04', '01', 'D', 5555, 1, 0, 2),
             (0, '01', '1', '00000001', '01', '20240118', '0', 'XRE', '선별 E', '10', '01', 'E', 3333, 1, 0, 1),
             (0, '01', '1', '00000001', '01', '20240118', '0', 'ALL3', '100/100', '17', '01', '3', 20000, 1, 0, 1),
             (0, '01', '1', '00000001', '01', '20240118', '0', 'ALL7', '자보환자납부', '15', '01', '7', 1500, 1, 0, 1),
             (0, '01', '1', '00000001', '01', '20240119', '0', 'BI1', '비급여 1', '18', '01', '1', 30000, 1, 0, 1),
             (0, '01', '1', '00000001', '01', '20240119', '0', 'BI2', '비급여 2', '18', '01', '2', 45000, 0.5, 2, 3),
             (0, '01', '1', '00000001', '01', '20240120', '0', 'FREE8', '무료 8', '09', '01', '8', 8000, 1, 0, 1),
             (0, '01', '1', '00000001', '01', '20240120', '0', 'FREE9', '무료 9', '01', '01', '9', 9000, 1, 0, 1),
             (0, '01', '1', '00000001', '01', '20240120', '0', 'DEL5', '삭제 5', '09', '01', '5', 99999, 1, 0, 1),
             (0, '01', '1', '00000001', '01', '20240120', '0', 'DEL6', '삭제 6', '09', '01', '6', 88888, 1, 0, 1),
             (0, '01', '1', '00000001', '01', '20240120', '1', 'CANC', '취소', '09', '01', '', 77777, 1, 0, 1),
             (0, '01', '1', '00000001', '01', '20240128', '0', 'IB1', '입원료', '02', '01', '', 33333, 1, 0, 1),
             (1, '01', '2', '00000001', '01', '20240111', '0', 'AA157', '초진진찰료', '01', '01', '', 16970, 1, 0, 1),
             (1, '01', '2', '00000001', '01', '20240111', '0', 'JOJE', '조제료', '03', '01', '', 1234, 1, 0, 3),
             (2, '01', '2', '00000001', '01', '20240113', '0', 'AA254', '재진진찰료', '01', '01', '', 12000, 1, 0, 1),
             (2, '01', '2', '00000001', '01', '20240113', '0', 'BI2', '비급여 2', '18', '01', '2', 20000, 1, 0, 1),
             (3, '01', '2', '00000001', '01', '20240113', '0', 'AA254', '재진진찰료', '01', '01', '', 12000, 1, 0, 1);")
    End Sub

    ' "ysCode Kumak/bon/chung/all/bigup" of each line
    Private Shared Function Priced(acR As accountCalculateRecord) As String()
        ' Index 0 of trR is skipped because the result arrays are used from index 1. Each string
        ' holds code, amount, patient share, insurer share, the patient-paid amount and the
        ' non-covered amount.
        Return acR.trR.Skip(1).Select(Function(t) String.Join(" ", t.ysCode, t.Kumak, t.bonKumak, t.chungKumak, t.allKumak, t.bigupKumak)).ToArray()
    End Function

    <Fact>
    Public Sub InpatientLinesArePricedByGuAndPeriodsClippedToTheRange()
        ' The range 20240115 to 20240131 moves the first period's start up from 0110 to 0115 and
        ' gives the open second period the end 0131.
        Dim acRs = belteMex.modAccountCalculate.accountCalculate("01", "1", "00000001", "01", "20240115", "20240131", "", 0, "0", "0", "")
        ' UBound 2 means one result at each of indexes 1 and 2, one per insurance period.
        Assert.Equal(2, UBound(acRs))
        Assert.Equal({"20240115", "20240125", "20240126", "20240131"}, {acRs(1).clR.Symd, acRs(1).clR.Eymd, acRs(2).clR.Symd, acRs(2).clR.Eymd})
        ' covered 20 %, A/B/D/E 50/80/30/90 %, 3/7 the patient's, 1/2 not covered, 8/9 free; 5/6, cancelled and 0112 left out;
        ' amount and share cut below the won (1234*3*3*0.2 = 2221.2, 100*0.29*100 = 2899.99…)
        Assert.Equal({"IB1 33333 6666 26667 0 0", "MED1 11106 2221 8885 0 0", "FLT1 2900 580 2320 0 0", "LABA 10001 5000 5001 0 0",
                      "OPB 7777 6221 1556 0 0", "INJD 11110 3333 7777 0 0", "XRE 3333 2999 334 0 0", "ALL3 20000 0 0 20000 0",
                      "ALL7 1500 0 0 1500 0", "BI1 30000 0 0 0 30000", "BI2 135000 0 0 0 135000", "FREE8 0 0 0 0 0", "FREE9 0 0 0 0 0"}, Priced(acRs(1)))
        ' chongKumak 79560 is the sum of the seven covered amounts
        ' (33333+11106+2900+10001+7777+11110+3333). bonKumak 27020 is their shares, chungKumak is
        ' 79560-27020, and allChongKumak is 79560+21500+165000.
        With acRs(1).totR
            Assert.Equal({79560.0, 27020, 52540, 21500, 165000, 266060}, {.chongKumak, .bonKumak, .chungKumak, .Kumak3, .bigupKumak, .allChongKumak})
        End With
        ' the period's share total is cut below 10 won, the insurer takes the rest
        Assert.Equal({"IB1 33333 6666 26667 0 0"}, Priced(acRs(2)))
        ' The line share 6666 is cut to 6660, so the insurer takes 33333-6660 = 26673 rather than
        ' the line's 26667.
        Assert.Equal({6660.0, 26673}, {acRs(2).totR.bonKumak, acRs(2).totR.chungKumak})
        ' The 6 matches the six distinct dates with lines in 0115 to 0125 (0115 through 0120), and
        ' the 1 matches the single 0128 line.
        Assert.Equal({6, 1}, {acRs(1).jinryoIlsu, acRs(2).jinryoIlsu})
    End Sub

    <Fact>
    Public Sub OutpatientVisitsMakeOneDayUnitEachAtTheOutpatientRate()
        ' The two-month range still finds only the 202401 tables, since no other month tables
        ' exist.
        Dim acRs = belteMex.modAccountCalculate.accountCalculate("01", "2", "00000001", "01", "20240101", "20240229", "", 1, "0", "0", "")
        ' Two results, one per visit; the cancelled visit 3 and its AA254 line yield none.
        Assert.Equal(2, UBound(acRs))
        Assert.Equal({"20240111", "20240111", "20240113", "20240113"}, {acRs(1).clR.Symd, acRs(1).clR.Eymd, acRs(2).clR.Symd, acRs(2).clR.Eymd})
        ' At the outpatient 30 %, 16970*0.3 = 5091, and JOJE 1234*3 = 3702 gives 1110.6, cut to
        ' 1110.
        Assert.Equal({"AA157 16970 5091 11879 0 0", "JOJE 3702 1110 2592 0 0"}, Priced(acRs(1)))
        Assert.Equal({"AA254 12000 3600 8400 0 0", "BI2 20000 0 0 0 20000"}, Priced(acRs(2)))
        ' The line shares 5091+1110 = 6201 are cut to 6200, and the insurer gets 16970+3702-6200 =
        ' 14472.
        Assert.Equal({6200.0, 14472}, {acRs(1).totR.bonKumak, acRs(1).totR.chungKumak})
        ' one per-day record each (일자별 출력)
        Assert.Equal({1, 1}, {UBound(acRs(1).adsR), UBound(acRs(2).adsR)})
        Assert.Equal({"20240111", "20240113"}, {acRs(1).adsR(1).jrR.Ymd, acRs(2).adsR(1).jrR.Ymd})
        ' 32000 = 12000 covered + 20000 non-covered, so the day total includes non-covered
        ' amounts.
        Assert.Equal(32000.0, acRs(2).adsR(1).totR.allChongKumak)
    End Sub

    <Fact>
    Public Sub CalculateButtonShowsTotalRowsThatDifferOnlyByRounding()
        Dim f = OpenForm()
        Try
            ' December 2023 has no month tables, so the first click must end in the no-treatment
            ' message.
            f.optIb.Checked = True
            f.txtSChart.Text = "00000001"
            f.txtSYuhyung.Text = "01"
            f.StartDatePicker.Value = #12/1/2023#
            f.EndDatePicker.Value = #12/31/2023#
            Answer(DialogResult.OK)
            f.cmdStart.PerformClick()
            Pump()
            Assert.Contains("해당 기간에 진료내역이 없습니다.!!", Messages)

            f.StartDatePicker.Value = #1/15/2024#
            f.EndDatePicker.Value = #1/31/2024#
            f.cmdStart.PerformClick()
            Dim s = f.NaeyorkSpread.ActiveSheet
            ' Total rows carry "X" or "Y" in column 23. Columns 7 to 11 hold the five amounts,
            ' joined for comparison.
            Dim totals = Enumerable.Range(0, s.RowCount).Where(Function(r) {"X", "Y"}.Contains(s.Cells(r, 23).Value & "")).
                Select(Function(r) s.Cells(r, 23).Value & ":" & String.Join("|", Enumerable.Range(7, 5).Select(Function(c) s.Cells(r, c).Value & ""))).ToArray()
            ' X sums the lines: 33686 = 27020+6666 and 79207 = 52540+26667. The last Y row sums
            ' the cut period totals: 33680 = 27020+6660 and 79213 = 52540+26673. The middle Y row
            ' shows the +6/-6 difference between them.
            Assert.Equal({"X:299,393|33,686|79,207|21,500|165,000", "Y:|6|-6||", "Y:299,393|33,680|79,213|21,500|165,000"}, totals)
            ' BorderSet draws the double line above the 계 row
            Dim xRow = Enumerable.Range(0, s.RowCount).First(Function(r) s.Cells(r, 23).Value & "" = "X")
            Assert.Equal(FarPoint.Win.ComplexBorderSideStyle.DoubleLine, s.Cells(xRow, 11).Border.Top.Style)
        Finally
            ' Closed in Finally so a failed assert does not leave the form open for later tests.
            f.Close()
        End Try
    End Sub
End Class
