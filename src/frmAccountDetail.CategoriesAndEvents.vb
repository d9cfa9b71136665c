' Turns two-digit fee category codes into display labels, writes three summary rows to
' NaeyorkSpread and handles the form's search, filter and detail-history events. spreadInsertTotal
' compares the given totals with sums rebuilt from one detail record, writes the totals, the
' differences and the sums as consecutive rows, and stores all three in _accountDetailRecords(0).
' Patient search goes through patientSeek, which calls ibwonSeek or injukSeek depending on optIb.
' Double-clicking a detail row reads that row's cells and opens frmCodeHistory with the chart
' number and date range from this form. The Load handler positions the search textboxes over
' sprSeek and then sets loadCompleted, and listLoad runs from tab changes only after that flag is
' set.
Imports pelnodexCalculateStructure.clsCalculateStructure
Imports pelnodexModComSpread.modComSpread

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports DevComponents.DotNetBar
Imports DevComponents.Editors.DateTimeAdv
Imports DevComponents.DotNetBar.Controls
Imports pelnodexModCommon.modCommon
Partial Public Class frmAccountDetail
    Inherits DevComponents.DotNetBar.OfficeForm

    ''' <summary>
    ''' Matching is on the trimmed code and must be an exact two-character string, so " 04 " gives
    ''' "04 주  사  료 ☞", while "4" or a blank code falls to Case Else and gets the 미등록 label, still
    ''' prefixed with the trimmed code.
    ''' </summary>
    Private Function hcodeNameSeek(ByVal hCode As String) As String
        Select Case Trim(hCode)
            Case "01"
                Return (Trim(hCode) & " 진  찰  료 ☞")
            Case "02"
                Return (Trim(hCode) & " 입  원  료 ☞")
            Case "03"
                Return (Trim(hCode) & " 투약및처방전료 ☞")
            Case "04"
                Return (Trim(hCode) & " 주  사  료 ☞")
            Case "05"
                Return (Trim(hCode) & " 마  취  료 ☞")
            Case "06"
                Return (Trim(hCode) & " 이학요법료 ☞")
            Case "07"
                Return (Trim(hCode) & " 정신요법료 ☞")
            Case "08"
                Return (Trim(hCode) & " 처치및수술료 ☞")
            Case "09"
                Return (Trim(hCode) & " 검  사  료 ☞")
            Case "10"
                Return (Trim(hCode) & " 방 사 선 료 ☞")
            Case "11"
                Return (Trim(hCode) & " C  T  료 ☞")
            Case "12"
                Return (Trim(hCode) & " M R I 료 ☞")
            Case "13"
                Return (Trim(hCode) & " 예방접종료 ☞")
            Case "14"
                Return (Trim(hCode) & " 정 액 수 가 ☞")
            Case "15"
                Return (Trim(hCode) & " 기  타 ☞")
            Case "16"
                Return (Trim(hCode) & " 식  대 ☞")
            Case "17"
                Return (Trim(hCode) & " 100/100 ☞")
            Case "18"
                Return (Trim(hCode) & " 비급여 ☞")
            Case Else
                Return (Trim(hCode) & " 미등록 ☞")
        End Select
    End Function

    ''' <summary>
    ''' Uses the same output format as hcodeNameSeek, and codes 08 to 18 give the same labels. Only
    ''' codes 04 to 07 map to a different set of labels.
    ''' </summary>
    Private Function HhcodeNameSeek(ByVal hCode As String) As String
        Select Case Trim(hCode)
            Case "01"
                Return (Trim(hCode) & " 진  찰  료 ☞")
            Case "02"
                Return (Trim(hCode) & " 입  원  료 ☞")
            Case "03"
                Return (Trim(hCode) & " 투약및처방전료 ☞")
            Case "04"
                Return (Trim(hCode) & " 시술 및 처치료 ☞")
            Case "05"
                Return (Trim(hCode) & " 검  사  료 ☞")
            Case "06"
                Return (Trim(hCode) & " 한방 물리치료 ☞")
            Case "07"
                Return (Trim(hCode) & " 한방 요법료 ☞")
            Case "08"
                Return (Trim(hCode) & " 처치및수술료 ☞")
            Case "09"
                Return (Trim(hCode) & " 검  사  료 ☞")
            Case "10"
                Return (Trim(hCode) & " 방 사 선 료 ☞")
            Case "11"
                Return (Trim(hCode) & " C  T  료 ☞")
            Case "12"
                Return (Trim(hCode) & " M R I 료 ☞")
            Case "13"
                Return (Trim(hCode) & " 예방접종료 ☞")
            Case "14"
                Return (Trim(hCode) & " 정 액 수 가 ☞")
            Case "15"
                Return (Trim(hCode) & " 기  타 ☞")
            Case "16"
                Return (Trim(hCode) & " 식  대 ☞")
            Case "17"
                Return (Trim(hCode) & " 100/100 ☞")
            Case "18"
                Return (Trim(hCode) & " 비급여 ☞")
            Case Else
                Return (Trim(hCode) & " 미등록 ☞")
        End Select
    End Function
    ''' <summary>
    ''' Returns the same label set as hcodeNameSeek, but compact and without the code prefix or the
    ''' ☞ marker, so "11" gives "CT료".
    ''' </summary>
    Private Function hCodeMyungSeek(ByVal hCode As String) As String
        Select Case Trim(hCode)
            Case "01"
                Return ("진찰료")
            Case "02"
                Return ("입원료")
            Case "03"
                Return ("투약및처방전료")
            Case "04"
                Return ("주사료")
            Case "05"
                Return ("마취료")
            Case "06"
                Return ("이학요법료")
            Case "07"
                Return ("정신요법료")
            Case "08"
                Return ("처치및수술료")
            Case "09"
                Return ("검사료")
            Case "10"
                Return ("방사선료")
            Case "11"
                Return ("CT료")
            Case "12"
                Return ("MRI료")
            Case "13"
                Return ("예방접종료")
            Case "14"
                Return ("정액수가")
            Case "15"
                Return ("기타")
            Case "16"
                Return ("식대")
            Case "17"
                Return ("100/100")
            Case "18"
                Return ("비급여")
            Case Else
                Return ("미등록")
        End Select
    End Function
    ''' <summary>
    ''' Unlike HhcodeNameSeek, this has no cases for codes 08 to 14, so those codes give 미등록 here.
    ''' For example, "10" returns 미등록, while HhcodeNameSeek returns "10 방 사 선 료 ☞".
    ''' </summary>
    Private Function HhCodeMyungSeek(ByVal hCode As String) As String
        Select Case Trim(hCode)
            Case "01"
                Return ("진찰료")
            Case "02"
                Return ("입원료")
            Case "03"
                Return ("투약및처방전료")
            Case "04"
                Return ("시술 및 처치료")
            Case "05"
                Return ("검사료")
            Case "06"
                Return ("한방 물리치료")
            Case "07"
                Return ("한방 요법료")
            Case "15"
                Return ("기타")
            Case "16"
                Return ("식대")
            Case "17"
                Return ("100/100")
            Case "18"
                Return ("비급여")
            Case Else
                Return ("미등록")
        End Select
    End Function

    ''' <summary>
    ''' Row is ByRef and ends three rows further down, on the last summary row written, so the
    ''' caller can keep appending below it.
    ''' </summary>
    Private Sub spreadInsertTotal(ByRef Row As Integer, tstR As snTotalSubRecord, dlR As detailListRecord)
        Dim chong As Double = dlR.chongKumak + dlR.all100 + dlR.bigupKumak + dlR.pchongKumak
        ' The patient-share figure adds the four share amounts and the part of bChung not covered
        ' by aChong and bChong, then subtracts coronaBigupJiwonKumak.
        Dim bon As Double = dlR.bonKumak + dlR.jiwonKumak + dlR.pbonKumak + dlR.jangKumak + (dlR.bChung - dlR.aChong - dlR.bChong) - dlR.coronaBigupJiwonKumak
        Dim chung As Double = dlR.chungKumak + dlR.pchungKumak
        ' all100 is counted in both chong and all, and bigupKumak in both chong and bigup, so the
        ' same amount can appear in more than one column.
        Dim all As Double = dlR.all100 + dlR.aChong
        Dim bigup As Double = dlR.bigupKumak + dlR.bChong
        ' Each r value is the given total minus the rebuilt sum. For example, a chongKumak of
        ' 10,000 against a detail chong of 9,990 gives an adjustment of 10.
        Dim rchong As Double = tstR.chongKumak - chong
        Dim rbon As Double = tstR.bonKumak - bon
        Dim rchung As Double = tstR.chungKumak - chung
        Dim rall As Double = tstR.allKumak - all
        Dim rbigup As Double = tstR.bigupKumak - bigup
        ' All three sets of figures go into the first record only: tstsR holds the totals passed
        ' in, rstsR holds the differences and dstsR holds the rebuilt sums.
        With _accountDetailRecords(0)
            .tstsR.chongKumak = tstR.chongKumak
            .tstsR.bonKumak = tstR.bonKumak
            .tstsR.chungKumak = tstR.chungKumak
            .tstsR.allKumak = tstR.allKumak
            .tstsR.bigupKumak = tstR.bigupKumak
            .rstsR.chongKumak = rchong
            .rstsR.bonKumak = rbon
            .rstsR.chungKumak = rchung
            .rstsR.allKumak = rall
            .rstsR.bigupKumak = rbigup
            .dstsR.chongKumak = chong
            .dstsR.bonKumak = bon
            .dstsR.chungKumak = chung
            .dstsR.allKumak = all
            .dstsR.bigupKumak = bigup
        End With
        With NaeyorkSpread.ActiveSheet
            ' The increment comes before any writing, so the first summary row lands one below the
            ' row the caller passed in.
            Row += 1
            BorderSet(NaeyorkSpread.ActiveSheet, Row, 0, Row, .ColumnCount - 1, New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.DoubleLine, Color.Blue), False, True, False, False)
            ' Each label spans six columns from column 0, and the amounts are written to columns 7
            ' to 11.
            .AddSpanCell(Row, 0, 1, 6)
            .Cells(Row, 0).Value = ("                                 ☞ 계        ‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥▶")
            ' With the "#,###" format a zero amount shows as an empty cell, and a negative
            ' adjustment keeps its minus sign.
            .Cells(Row, 7).Value = (Format(tstR.chongKumak, "#,###"))
            .Cells(Row, 8).Value = (Format(tstR.bonKumak, "#,###"))
            .Cells(Row, 9).Value = (Format(tstR.chungKumak, "#,###"))
            .Cells(Row, 10).Value = (Format(tstR.allKumak, "#,###"))
            .Cells(Row, 11).Value = (Format(tstR.bigupKumak, "#,###"))
            ' Column 23 gets X on the totals row and Y on the adjustment row and the sum row.
            .Cells(Row, 23).Value = ("X")
            Row += 1
            .AddSpanCell(Row, 0, 1, 6)
            .Cells(Row, 0).Value = ("                                 ☞ 끝수처리 조정금액  ‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥▶")
            .Cells(Row, 7).Value = (Format(rchong, "#,###"))
            .Cells(Row, 8).Value = (Format(rbon, "#,###"))
            .Cells(Row, 9).Value = (Format(rchung, "#,###"))
            .Cells(Row, 10).Value = (Format(rall, "#,###"))
            .Cells(Row, 11).Value = (Format(rbigup, "#,###"))
            .Cells(Row, 23).Value = ("Y")
            Row += 1
            .AddSpanCell(Row, 0, 1, 6)
            .Cells(Row, 0).Value = ("                                 ☞ 합    계 ‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥‥▶")
            .Cells(Row, 7).Value = (Format(chong, "#,###"))
            .Cells(Row, 8).Value = (Format(bon, "#,###"))
            .Cells(Row, 9).Value = (Format(chung, "#,###"))
            .Cells(Row, 10).Value = (Format(all, "#,###"))
            .Cells(Row, 11).Value = (Format(bigup, "#,###"))
            .Cells(Row, 23).Value = ("Y")

        End With

    End Sub

    Private Sub cmdInjuk_Click(sender As Object, e As EventArgs) Handles cmdInjuk.Click
        patientSeek()
    End Sub
    ''' <summary>
    ''' The default seekGubun is used when the search button calls this. optIb decides which of the
    ''' two search routines runs, and the other one is not called.
    ''' </summary>
    Private Sub patientSeek(Optional ByVal seekGubun As String = "수진자명")

        If Me.optIb.Checked Then
            Call ibwonSeek(seekGubun)
        Else
            Call injukSeek(seekGubun)
        End If

    End Sub
    Private Sub optHanbang_CheckedChanged(sender As Object, e As EventArgs) Handles optAll.CheckedChanged,
                                                                                optHanbang.CheckedChanged, optYangbang.CheckedChanged
        ' A value of 0 stands for optAll, and it is also used if no button is checked.
        Dim sGbn As Integer = 0

        ' The guard skips this handler while LOADINGSTATUS is true, so cmbSaup is not refilled
        ' during loading.
        If LOADINGSTATUS Then Exit Sub

        If Me.optYangbang.Checked Then
            sGbn = 1
        ElseIf Me.optHanbang.Checked Then
            sGbn = 2
        End If

        ' CheckedChanged fires for the button losing the check as well as the one gaining it, so
        ' one switch can call saupComboSet more than once.
        saupComboSet(cmbSaup, sGbn)
    End Sub

    Private Sub sprNaeyork_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles NaeyorkSpread.CellDoubleClick
        Dim ysCode As String = ""
        Dim ysMyung As String = ""
        Dim Saup As String = ""
        Dim tHanbang As Boolean = False
        Dim isTrust As Boolean = False

        If e.ColumnHeader = True Then Exit Sub

        ' Setting e.Cancel cancels the grid's own double-click handling before the row is read.
        e.Cancel = True
        With NaeyorkSpread.ActiveSheet
            ysCode = CellX(NaeyorkSpread.ActiveSheet, e.Row, "코드").Value
            ysMyung = CellX(NaeyorkSpread.ActiveSheet, e.Row, "명칭").Value
            Saup = CellX(NaeyorkSpread.ActiveSheet, e.Row, "사업").Value

            tHanbang = False
            ' This check only trims the value, so it needs an upper-case Y. The check on 위탁진료관리
            ' below also accepts a lower-case y through UCase.
            If Trim(CellX(NaeyorkSpread.ActiveSheet, e.Row, "한방").Value) = "Y" Then
                tHanbang = True
            End If

            isTrust = (UCase(CellX(NaeyorkSpread.ActiveSheet, e.Row, "위탁진료관리").Value) = "Y")
        End With
        ' Rows with an empty 사업 or 코드 cell, such as blank rows, open nothing.
        If Trim(Saup) = "" Or Trim(ysCode) = "" Then Exit Sub

        codeHistoryShow(ysCode, ysMyung, Saup, tHanbang, isTrust)
    End Sub
    Private Sub codeHistoryShow(ysCode As String, ysMyung As String, Saup As String,
                                Optional tHanbang As Boolean = False, Optional isTrust As Boolean = False)
        Dim Weibgu As String = ""
        Dim Chart As String = ""
        Dim Yuhyung As String = ""
        Dim Symd As String = ""
        Dim Eymd As String = ""

        '변수에 기본 할당
        If Me.optIb.Checked Then
            ' Weibgu is "1" when optIb is checked and "2" otherwise.
            Weibgu = "1"
        Else
            Weibgu = "2"
        End If
        Chart = Trim(Me.txtChart.Text)
        Yuhyung = Trim(Me.txtSYuhyung.Text)
        ' Both dates go to the history form as yyyyMMdd strings, for example 20240105.
        Symd = Format(Me.StartDatePicker.Value, "yyyyMMdd")
        Eymd = Format(Me.EndDatePicker.Value, "yyyyMMdd")

        ' With no chart number typed, the method returns without any message and no history form
        ' opens.
        If Trim(Chart) <> "" Then
            ' FormActing is called with the history form's name before a new instance is created.
            pelnodexModCommon.modCommon.FormActing("frmCodeHistory", False, True)

            With New frmCodeHistory
                .Saup = Saup
                .Weibgu = Weibgu
                .Chart = Chart
                .Yuhyung = Yuhyung
                .Symd = Symd
                .Eymd = Eymd
                .ysCode = ysCode
                .ysMyung = ysMyung
                .tHanbang = tHanbang
                .isTrust = isTrust
                .nusrR = CurrentUser
                ' All properties are set before firstSetting runs. The form is shown only if
                ' firstSetting returns True, and otherwise the instance is never shown.
                If .firstSetting Then Call .Show()
            End With
        End If
    End Sub
    Private Sub stabList_SelectedTabChanged(sender As Object, e As SuperTabStripSelectedTabChangedEventArgs) Handles stabList.SelectedTabChanged
        ' loadCompleted becomes True only at the end of Load, so tab changes raised while the form is
        ' being built are skipped. listLoad therefore does not run before then.
        If Not loadCompleted Then Exit Sub
        ' Tabs 0 and 1 hide both search textboxes and use sheet 0. Tabs 2 and 3 switch to sheets 1
        ' and 2 and leave the textboxes' visibility as it was. Any other index leaves the sheet
        ' unchanged.
        Select Case stabList.SelectedTabIndex
            Case 0, 1
                txtsearchSuname.Visible = False
                txtsearchChart.Visible = False
                sprSeek.ActiveSheetIndex = 0

            Case 2
                sprSeek.ActiveSheetIndex = 1

            Case 3
                sprSeek.ActiveSheetIndex = 2

        End Select

        ' listLoad runs on every tab change after loading, including for indexes the Select does
        ' not match.
        listLoad()
    End Sub
    Private Sub frmAccountDetail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The textboxes are positioned once here, and the three handlers reposition them whenever
        ' sprSeek is resized, scrolled sideways or has a column width changed.
        Me.ControlsLocation()
        AddHandler sprSeek.Resize, Sub(sender2, e2) ControlsLocation()
        AddHandler sprSeek.LeftChange, Sub(sender2, e2) ControlsLocation()
        AddHandler sprSeek.ColumnWidthChanged, Sub(sender2, e2) ControlsLocation()
        loadCompleted = True
    End Sub
    Private Sub ControlsLocation()
        ' SprHeader_Ctrl is passed index 0 with txtsearchChart and index 2 with txtsearchSuname,
        ' each with the same trailing 0, -1 arguments.
        pelnodexModComSpread.modComSpread.SprHeader_Ctrl(sprSeek, 0, txtsearchChart, 0, -1)

        pelnodexModComSpread.modComSpread.SprHeader_Ctrl(sprSeek, 2, txtsearchSuname, 0, -1)

    End Sub
End Class
