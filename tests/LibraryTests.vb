Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports pelnodexModCommon
Imports pelnodexModComSpread
Imports pelnodexCalculateStructure.clsCalculateStructure

' The rules and error paths of the shared libraries (lib/) that the jobs rest on.
Public Class LibraryTests
    ''' <summary>
    ''' xUnit makes a new instance for each test, so Reset gives every test freshly built databases,
    ''' shared settings and an empty Messages list.
    ''' </summary>
    Public Sub New()
        TestHost.Reset()
    End Sub

    <Fact>
    Public Sub DllReflectionReachesClsCalculateUnderBothNames()
        ' Both DLL names must give the same clsCalculate type, and an unknown DLL and class pair
        ' has to throw TypeLoadException rather than return Nothing.
        Assert.IsType(Of clsCalculate)(modCommon.DllReflection("pelnodexCalculate.dll", "clsCalculate"))
        Assert.IsType(Of clsCalculate)(modCommon.DllReflection("cspCalculate.dll", "clsCalculate"))
        Assert.Throws(Of TypeLoadException)(Function() modCommon.DllReflection("cspNothing.dll", "clsNothing"))
    End Sub

    ' The statement the form's 저장 writes comes back through the …FromAuto readers as the form holds it.
    <Fact>
    Public Sub SavedStatementReadsBackFieldForField()
        ' The visit rows come from CalculateTests.StatementRows, so the expected total "299393"
        ' below depends on those rows.
        CalculateTests.StatementRows()
        Dim f = OpenForm()
        Try
            f.optIb.Checked = True
            f.txtSChart.Text = "00000001"
            f.txtSYuhyung.Text = "01"
            f.StartDatePicker.Value = #1/15/2024#
            f.EndDatePicker.Value = #1/31/2024#
            ' cmdStart runs 계산 for the chart, txtSYuhyung and date range. The applicant fields are
            ' filled only after it, and the save must still carry them into the stored header.
            f.cmdStart.PerformClick()
            f.txtGuardianName.Text = "홍보호"
            f.txtRelation.Text = "자녀"
            f.cmdSave.PerformClick()
            Pump()
            ' The private _accountDetailRecords array is read through reflection. Its first
            ' element is what the form held when it saved, and it is the expected side of every
            ' Diff.
            Dim adR As accountDetailRecord = CType(GetType(belteMex.frmAccountDetail).GetField("_accountDetailRecords", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), accountDetailRecord())(0)
            ' Single fails unless the save wrote exactly one detaillist row. Its dl_auto is the
            ' key that all four readers take.
            Dim dlAuto As Double = Rows(MainDb, "SELECT dl_auto FROM detaillist").Rows.Cast(Of DataRow).Single()(0)

            Dim calc As Object = modCommon.DllReflection("cspCalculate.dll", "clsCalculate")
            ' dclR and ddlR start as Nothing, and UBound below throws if the readers leave them
            ' that way, so the test needs the readers to fill them.
            Dim dlR As New detailListRecord, dilR As New detailItemListRecord, dclR() As detailCodeListRecord = Nothing, ddlR() As detailDiseaseListRecord = Nothing
            calc.detailListReadFromAuto(dlAuto, dlR)
            Assert.True(calc.detailItemListReadFromAuto(dlAuto, dilR))
            calc.detailCodeListReadFromAuto(dlAuto, dclR)
            calc.detailDiseaseListReadFromAuto(dlAuto, ddlR)

            ' Appending "" turns numbers into text, so dl_auto and Chong compare as strings, and
            ' the dates must come back as yyyyMMdd, e.g. "20240115".
            Assert.Equal({dlAuto & "", "홍보호", "자녀", "20240115", "20240131", "299393"}, {dlR.Auto & "", dlR.guadianName, dlR.guadianRelation, dlR.Fymd, dlR.Lymd, dlR.Chong & ""})
            Dim d As New List(Of String)
            ' fields the save sets itself (key, applicant, date stamps, etc1-3) are left out
            Diff(adR.dlR, dlR, "dl.", {"Auto", "guadianName", "guadianRelation", "Pymd", "inDate", "Etc1", "Etc2", "Etc3"}, d)
            Diff(adR.dilR, dilR, "dil.", {"dlAuto"}, d)
            ' Upper bounds are compared first so that the loops below can index both arrays
            ' without running past either one; element 0 is never compared.
            Assert.Equal({UBound(adR.dclR), UBound(adR.ddlR)}, {UBound(dclR), UBound(ddlR)})
            For i As Integer = 1 To UBound(dclR)
                Diff(adR.dclR(i), dclR(i), "dcl" & i & ".", {"Key", "Ymd"}, d)
            Next
            For i As Integer = 1 To UBound(ddlR)
                Diff(adR.ddlR(i), ddlR(i), "ddl" & i & ".", {}, d)
            Next
            Assert.Empty(d)
        Finally
            f.Close()
        End Try
    End Sub

    ' Adds "path.field: expected <> actual" for each differing field, going into nested records.
    Private Shared Sub Diff(e As Object, a As Object, path As String, skip As String(), d As List(Of String))
        ' Fields come from e's type and are read from a with the same FieldInfo, so both must be
        ' the same record type. The skip list also applies inside nested snTotalSubRecord fields.
        For Each fi In e.GetType().GetFields()
            If skip.Contains(fi.Name) Then Continue For
            Dim x = fi.GetValue(e), y = fi.GetValue(a)
            If fi.FieldType Is GetType(snTotalSubRecord) Then
                Diff(x, y, path & fi.Name & ".", skip, d)
            ElseIf x & "" <> y & "" Then
                d.Add(path & fi.Name & ": " & x & " <> " & y)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Someone born 1980-03-01 is a day short of the 44th birthday on 2024-02-29, which gives 43
    ''' years 11 months ("04311"); on 2024-03-01 the result is "04400". An empty birth date gives
    ''' "". NaiGaesan accepts the resident number with or without the hyphen.
    ''' </summary>
    <Fact>
    Public Sub AgeAndDayCountFollowBirthdaysAndMonthEnds()
        ' years (3) and months (2) completed; a month from the 31st is complete at the month's end
        Assert.Equal({"04311", "04400", "04400", "04401", "02211", "02300", ""},
                     {modCommon.AgeCalculate("20240229", "19800301"), modCommon.AgeCalculate("20240301", "19800301"),
                      modCommon.AgeCalculate("20240229", "19800131"), modCommon.AgeCalculate("20240301", "19800131"),
                      modCommon.AgeCalculate("20230228", "20000229"), modCommon.AgeCalculate("20230301", "20000229"),
                      modCommon.AgeCalculate("20240101", "")})
        ' the 7th digit of the resident number gives the century: 1/2/5/6 1900s, 3/4/7/8 2000s, 9/0 1800s
        Assert.Equal({"04400", "01811", "02500", "12500"},
                     {modCommon.NaiGaesan("20240101", "8001011234567"), modCommon.NaiGaesan("20240101", "050102-4234567"),
                      modCommon.NaiGaesan("20240101", "9901015234567"), modCommon.NaiGaesan("20240101", "9901019234567")})
        ' The day count comes back as text. 2100 is a century year not divisible by 400, so its
        ' February has 28 days.
        Assert.Equal({"29", "28", "28", "30", "31"},
                     {modCommon.NalsuGaesan2(2024, 2), modCommon.NalsuGaesan2(2023, 2), modCommon.NalsuGaesan2(2100, 2),
                      modCommon.NalsuGaesan2(2024, 4), modCommon.NalsuGaesan2(2024, 12)})
    End Sub

    <Fact>
    Public Sub SpreadHelpersReachCellsByTagIndexAndRange()
        ' Column 1's Tag "코드" is what lets CellX find that column by name.
        Dim s As New SheetView With {.ColumnCount = 3, .RowCount = 3}
        s.Columns(1).Tag = "코드"
        CellX(s, 1, "코드").Value = "A1"
        CellX(s, 2, 0).Value = "B"
        ' With four numbers CellX covers rows 0–1 and columns 1–2, so (0,2) and (1,1) turn olive
        ' while (0,0) and (2,1), outside the range, keep Color.Empty.
        CellX(s, 0, 1, 1, 2).ForeColor = Color.Olive
        Assert.Equal({"A1", "B"}, {s.Cells(1, 1).Value, s.Cells(2, 0).Value})
        Assert.Equal({Color.Olive, Color.Olive, Color.Empty, Color.Empty}, {s.Cells(0, 2).ForeColor, s.Cells(1, 1).ForeColor, s.Cells(0, 0).ForeColor, s.Cells(2, 1).ForeColor})

        ' The range is row 1, columns 0–2. With these four flags cell (1,2) gets a blue double
        ' line on top and bottom and no left side, and row 0 gets no border at all.
        BorderSet(s, 1, 0, 1, 2, New ComplexBorderSide(ComplexBorderSideStyle.DoubleLine, Color.Blue), False, True, False, True)
        Dim b = s.Cells(1, 2).Border
        Assert.Equal({ComplexBorderSideStyle.DoubleLine, ComplexBorderSideStyle.DoubleLine}, {b.Top.Style, b.Bottom.Style})
        Assert.Equal(Color.Blue, b.Top.Color)
        Assert.Null(b.Left)
        Assert.Null(s.Cells(0, 2).Border)
    End Sub

    <Fact>
    Public Sub PermissionCheckRefusesWithoutALevel()
        ' guest has level 0 on both programs, admin has level 1 on 의무기록출력, and nobody has no row.
        Run(MainDb, "INSERT INTO userauth (ua_id, ua_program, ua_level) VALUES ('guest', '진료내역출력', 0), ('guest', '의무기록출력', 0), ('admin', '의무기록출력', 1)")
        modCommon.BaseListR.공통항목.프로그램권한체크 = True
        Answer(DialogResult.OK)
        Call New belteMex.clsAccountDetail().accountDetailLoad(modCommon.myCon, modCommon.WSREC, modCommon.WKSREC, User("guest"))
        Pump()
        Assert.Empty(Application.OpenForms.OfType(Of belteMex.frmAccountDetail))
        Assert.Contains("[진료내역출력] 사용 권한이 없습니다.", Messages)
        ' Only admin passes: a level of 0 and a missing row both refuse.
        Assert.Equal({False, False, True}, {cls열람.AuthCheck("guest", "의무기록출력", cls열람.Auth.조회),
                                            cls열람.AuthCheck("nobody", "의무기록출력", cls열람.Auth.조회),
                                            cls열람.AuthCheck("admin", "의무기록출력", cls열람.Auth.조회)})
    End Sub
End Class
