Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports pelnodexCalculateStructure.clsCalculateStructure
Imports pelnodexModCommon
Imports pelnodexModComSpread
Partial Public Class frmAccountDetail
	Inherits DevComponents.DotNetBar.OfficeForm

	''' <summary>
	''' Fills the sprSeek grid with one of three patient lists and opens a patient's details from
	''' it. BunriListLoad and ibwonList read admissions joined to their ich periods, for the date in
	''' DateInput or a given date; detailListLoad reads saved statements from detaillist through a
	''' calculator object loaded by reflection. Every loader clears the grid first, sizes it to the
	''' result, and writes row by row with a counter that starts at -1. The row is written to named
	''' columns, and jsdSeek supplies the discharge status used for colouring. On a double-click,
	''' the chart, type and dates are taken from the row, in a way that depends on the active sheet,
	''' and are passed to injukDisplay. The third sheet first loads the saved statement by its Auto
	''' key and reads the values from the loaded record.
	''' </summary>
	Private Sub BunriListLoad()
		Dim myYmd As String
		Dim pcF As Integer
		Dim spCol As Integer
		Dim ii As Integer
		Dim iRow As Integer
        Dim InSql As String

        Dim sYuhyung As String
        Dim sBirth As String
        Dim sInYmd As String
        Dim sChart As String
        Dim sSuname As String
        Dim sJincharl As String
        Dim sJongbl As String
        Dim sSex As String
        Dim sJochaeFy As String
        Dim sBsnumer As String
        Dim sBsCode As String
        Dim sAge As String
        Dim sFymd As String
        Dim sChojae As String

        Dim sKwamok As String
        Dim sSaupho As String

        Dim sSaup As String
        Dim sMinFymd As String
        Dim sLastYmd As String
        Dim sLastCount As String
        Dim sKeeperCount As String
        Dim sLastRow As Integer


        Dim tmpDt As DataTable

		' Dashes are stripped so the date compares as yyyyMMdd text. The grid is emptied before
		' the query, so an empty result leaves it blank.
		myYmd = Replace(DateInput.Text, "-", "")
		sprSeek.ActiveSheet.RowCount = 0

        pcF = 0
        spCol = 0

        ' DISTINCT drops exact duplicate rows only. Each admission can still give several rows,
        ' one per matching ich period.
        InSql = " SELECT DISTINCT it_chart, it_suname, it_bscode, it_fymd, it_ibymd, it_teymd, it_etc17, it_jinchal, it_chojae, it_sex, it_birthday, " & _
                " ch_saup, ch_gubun, ch_startymd, ch_endymd, ch_yuhyung, " & _
                " ch_etc2 AS ch_jongbl "

        InSql = InSql & vbCrLf & _
                " FROM it, ich "

        InSql = InSql & vbCrLf & _
                " WHERE it_chart = ch_chart "
        InSql = InSql & vbCrLf & _
                " AND it_ibymd = ch_ibymd "
        ' An admission qualifies when it began on or before the chosen day and is either not
        ' discharged (empty it_teymd) or discharged on or after that day.
        InSql = InSql & vbCrLf & _
                " AND it_ibymd <= '" & myYmd & "' "
        InSql = InSql & vbCrLf & _
                " AND ( it_teymd = '' OR ( it_teymd <> '' AND it_teymd >= '" & myYmd & "' )) "
        ' Only periods starting in the chosen month are kept. For example, 20240315 gives the
        ' pattern '202403%'.
        InSql = InSql & vbCrLf & _
                " AND ch_startymd  like '" & Microsoft.VisualBasic.Left(myYmd, 6) & "%' "
        ' This is a string comparison, so only values that sort below '1' pass.
        InSql = InSql & vbCrLf & _
                " AND ch_jabo < '1' "
        ' 분류 결과 sort
        InSql = InSql & vbCrLf & _
                " ORDER BY ch_chart, ch_startymd  "

        tmpDt = modCommon.My_SELECT(modCommon.myCon, InSql, modCommon.WSREC.DBDir)
        If tmpDt.Rows.Count = 0 Then
            tmpDt = Nothing
            Exit Sub
        End If

        ' This starts at -1 because the counter is raised before each write, so the first row
        ' written is row 0.
        pcF = -1
        With sprSeek.ActiveSheet

            .RowCount = tmpDt.Rows.Count
            For Each DataRow As DataRow In tmpDt.Rows
                pcF = pcF + 1

                ' Concatenating with "" turns a DBNull field into an empty string before Trim.
                sSaup = Trim("" & DataRow("ch_saup") & "")
                sChart = Trim("" & DataRow("it_chart") & "")
                sYuhyung = Trim("" & DataRow("ch_yuhyung") & "")
                sSuname = Trim("" & DataRow("it_suname") & "")
                sBsnumer = Trim("" & DataRow("it_bscode") & "")
                sInYmd = Trim("" & DataRow("it_ibymd") & "")
                sMinFymd = Trim("" & DataRow("it_fymd") & "")
                sJincharl = Trim("" & DataRow("it_jinchal") & "")
                sChojae = Trim("" & DataRow("it_chojae") & "")
                sJongbl = Trim("" & DataRow("ch_jongbl") & "")
                sSex = Trim("" & DataRow("it_sex") & "")
                sBirth = Trim("" & DataRow("it_birthday") & "")
                sFymd = Trim(DataRow("ch_startymd"))
                sLastYmd = Trim(DataRow("ch_Endymd"))
                ' The age cell gets the numeric value of the first three characters of
                ' AgeCalculate's result for the chosen day and the birth date.
                sAge = CStr(myVal(Microsoft.VisualBasic.Left(AgeCalculate(myYmd, sBirth), 3)))

                ' Both are reset on every row, so a row with no jinchal code shows empty doctor
                ' and 과목 cells rather than the previous row's values.
                sKwamok = ""
                sSaupho = ""
                If Trim(sJincharl) <> "" Then
                    sKwamok = jinchalMyungSeek(sJincharl, myYmd, sSaupho)
                End If

                .Cells(pcF, .Columns("차트번호").Index).Value = sChart
                .Cells(pcF, .Columns("유형").Index).Value = sYuhyung
                .Cells(pcF, .Columns("수진자명").Index).Value = sSuname
                ' Characters 4–7 and 8–9 of the bed code are joined with a slash. For example,
                ' "1230456789" shows as "0456/78".
                .Cells(pcF, .Columns("병실").Index).Value = Mid(sBsnumer, 4, 4) & "/" & Mid(sBsnumer, 8, 2)
                ' Val turns "20240315" into a number, and the mask shows it as 2024-03-15.
                .Cells(pcF, .Columns("입원일자").Index).Value = Format(Val(sInYmd), "0000-00-00")
                .Cells(pcF, .Columns("청구시작일").Index).Value = Format(Val(sFymd), "0000-00-00")
                ' The end date is written only when present, because an empty value would format
                ' as 0000-00-00.
                If sLastYmd <> "" Then
                    .Cells(pcF, .Columns("청구종료일").Index).Value = Format(Val(sLastYmd), "0000-00-00")
                End If
                .Cells(pcF, .Columns("담당의사").Index).Value = sKwamok
                .Cells(pcF, .Columns("성").Index).Value = sSex
                .Cells(pcF, .Columns("나이").Index).Value = sAge
                .Cells(pcF, .Columns("생년월일").Index).Value = Format(myVal(sBirth), "0000-00-00")
                .Cells(pcF, .Columns("초재진").Index).Value = chojaeNameSeek("2", sChojae, sInYmd)
                .Cells(pcF, .Columns("진료실").Index).Value = sJincharl
                .Cells(pcF, .Columns("종별").Index).Value = sJongbl
                .Cells(pcF, .Columns("사업").Index).Value = sSaup
                .Cells(pcF, .Columns("과목").Index).Value = sSaupho
                .Cells(pcF, .Columns("최초입원일").Index).Value = sMinFymd
                .Cells(pcF, .Columns("병실코드").Index).Value = sBsnumer

            Next
        End With

        tmpDt = Nothing
    End Sub
    ''' <summary>
    ''' Lists the patients discharged on Ymd. tabInx selects the it_tedaegi value to match and the
    ''' column the user name is read from.
    ''' </summary>
    Private Sub ibwonList(Ymd As String, tabInx As Integer)
        Dim InChart As String
        Dim InYuhyung As String

        Dim rs As DataTable
        Dim myRsCount As Long
        Dim pcF As Long
        Dim SelectSql As String

        Dim sChart As String
        Dim sYuhyung As String
        Dim sInYmd As String
        Dim sTeymd As String
        Dim sSuname As String
        Dim sBsnumer As String
        Dim sJincharl As String
        Dim sJongbl As String
        Dim sSex As String
        Dim sJochaeFy As String
        Dim sBsCode As String
        Dim sAge As String
        Dim sBirth As String
        Dim sKwamok As String
        Dim sSaup As String
        Dim sSaupho As String
        Dim sChojae As String
        Dim sFymd As String
        Dim sEtc17 As String
        Dim sUsername As String
        Dim sTedaegi As String
        Dim sSunapEnd As String = "0"
        Dim sRemark1 As String
        Dim sRemark2 As String
        Dim sJsdChk As String

        With sprSeek.ActiveSheet
            ' All rows are removed rather than only resetting the count, so no earlier cell values
            ' survive.
            If .RowCount > 0 Then .RemoveRows(0, .RowCount)
        End With

        ' A row matches in either of two ways: it_etc17 equals Ymd and it_tedaegi is '3' on tab 1
        ' or '2' otherwise, or it_etc17 is empty and it_teymd equals Ymd with it_gubun '2'.
        ' Grouping by chart, admission date and type returns one row per group, with the latest
        ' period start as maxymd.
        SelectSql = $" 
      SELECT it_chart, ch_yuhyung, it_ibymd, it_fymd, it_teymd, it_suname, it_sex, it_birthday, it_jinchal, it_chojae, it_bscode, it_teymd, it_etc17, ch_etc2 AS ch_jongbl, ch_saup,  MAX(ch_startymd) AS maxymd, it_incert, it_upcert 
      FROM it
      INNER JOIN ich ON ( ch_chart = it_chart AND ch_ibymd = it_ibymd )
      WHERE ch_jabo < '2'
      AND (
        ( it_etc17 <> '' AND it_etc17 = '{Ymd}' AND it_tedaegi = '{If(tabInx = 1, "3", "2")}' ) 
        OR 
        ( ( it_etc17 IS NULL OR it_etc17 = '' ) AND it_teymd = '{Ymd}' AND it_gubun = '2' )
          )
       GROUP BY it_chart, it_ibymd, ch_yuhyung
       ORDER BY it_bscode, it_chart "

        rs = modCommon.My_SELECT(modCommon.myCon, SelectSql, modCommon.WSREC.DBDir)
        If rs.Rows.Count = 0 Then
            rs.Dispose()
            rs = Nothing
            Exit Sub
        End If
        pcF = -1
        myRsCount = rs.Rows.Count
        With sprSeek.ActiveSheet
            .RowCount = myRsCount
            For Each DataRow As DataRow In rs.Rows
                pcF = pcF + 1

                sSaup = Trim("" & DataRow("ch_saup") & "")
                sChart = Trim("" & DataRow("it_chart") & "")
                sYuhyung = Trim("" & DataRow("ch_yuhyung") & "")
                sSuname = Trim("" & DataRow("it_suname") & "")
                sBsnumer = Trim("" & DataRow("it_bscode") & "")
                sInYmd = Trim("" & DataRow("it_ibymd") & "")
                sFymd = Trim("" & DataRow("it_fymd") & "")
                ' The discharge date prefers it_etc17 and falls back to it_teymd. This mirrors the
                ' two branches of the WHERE clause.
                sTeymd = Trim("" & DataRow("it_etc17") & "")
                If Trim(sTeymd) = "" Then sTeymd = Trim("" & DataRow("it_teymd") & "")
                sJincharl = Trim("" & DataRow("it_jinchal") & "")
                sChojae = Trim("" & DataRow("it_chojae") & "")
                sJongbl = Trim("" & DataRow("ch_jongbl") & "")
                sSex = Trim("" & DataRow("it_sex") & "")
                sBirth = Trim("" & DataRow("it_birthday") & "")

                ' Tab 1 shows it_upcert and every other tab shows it_incert.
                sUsername = If(tabInx = 1, Trim("" & DataRow("it_upcert") & ""), Trim("" & DataRow("it_incert") & ""))

                ' sSunapEnd is declared once outside the loop. jsdSeek sets it on both of its
                ' paths, so no value carries over from the previous row.
                sJsdChk = jsdSeek(Ymd, sChart, sYuhyung, sSunapEnd)

                sAge = CStr(myVal(Microsoft.VisualBasic.Left(AgeCalculate(Ymd, sBirth), 3)))

                sKwamok = ""
                sSaupho = ""
                If Trim(sJincharl) <> "" Then
                    sKwamok = jinchalMyungSeek(sJincharl, Ymd, sSaupho)
                End If

                .Cells(pcF, .Columns("차트번호").Index).Value = sChart
                .Cells(pcF, .Columns("유형").Index).Value = sYuhyung
                .Cells(pcF, .Columns("수진자명").Index).Value = sSuname
                .Cells(pcF, .Columns("병실").Index).Value = Mid(sBsnumer, 4, 4) & "/" & Mid(sBsnumer, 8, 2)
                .Cells(pcF, .Columns("입원일자").Index).Value = Format(myVal(sInYmd), "0000-00-00")
                .Cells(pcF, .Columns("퇴원일자").Index).Value = Format(myVal(sTeymd), "0000-00-00")
                .Cells(pcF, .Columns("담당의사").Index).Value = sKwamok
                .Cells(pcF, .Columns("성").Index).Value = sSex
                .Cells(pcF, .Columns("나이").Index).Value = sAge
                .Cells(pcF, .Columns("생년월일").Index).Value = Format(myVal(sBirth), "0000-00-00")
                .Cells(pcF, .Columns("초재진").Index).Value = chojaeNameSeek("2", sChojae, sInYmd)
                .Cells(pcF, .Columns("진료실").Index).Value = sJincharl
                .Cells(pcF, .Columns("종별").Index).Value = sJongbl
                .Cells(pcF, .Columns("C").Index).Value = sJsdChk

                .Cells(pcF, .Columns("사업").Index).Value = sSaup
                .Cells(pcF, .Columns("과목").Index).Value = sSaupho
                .Cells(pcF, .Columns("최초입원일").Index).Value = sFymd
                .Cells(pcF, .Columns("병실코드").Index).Value = sBsnumer
                .Cells(pcF, .Columns("사용자").Index).Value = sUsername

                ' The row is coloured by the jsd_chk status. "0"/"12" share one colour and
                ' "1"/"13" share another. Any other value, including the "-1" returned when no jsd
                ' row exists, keeps the default background.
                Select Case Trim(sJsdChk)
                    Case "0", "12"
                        .Cells(pcF, 0, pcF, .ColumnCount - 1).BackColor = ColorTranslator.FromOle(&HC0C0)
                    Case "1", "13"
                        .Cells(pcF, 0, pcF, .ColumnCount - 1).BackColor = ColorTranslator.FromOle(&H91CADF)
                End Select
                ' The text turns red when jsd_etc1 is "1". This is independent of the background
                ' colour.
                If Trim(sSunapEnd) = "1" Then .Cells(pcF, 0, pcF, .ColumnCount - 1).ForeColor = Color.Red
            Next

        End With
        rs.Dispose()
        rs = Nothing
    End Sub
    Private Sub detailListLoad()
        Dim SelectSql As String
        Dim rs As DataTable
        Dim myYmd As String
        Dim nRow As Integer
        Dim iRow As Integer
        Dim sWeib As String
        Dim myDetailR As detailListRecord = Nothing, obj As Object = Nothing

        myYmd = Replace(DateInput.Text, "-", "")
        sprSeek.ActiveSheet.RowCount = 0
        nRow = 0

        ' optIb picks the weibgu value, "1" when it is checked and "2" otherwise.
        sWeib = If(optIb.Checked, "1", "2")

        ' Only statements saved for this day and weibgu are read, except those with dl_dc '1'.
        ' They are ordered by save time, chart and type.
        SelectSql = $" 
      SELECT * FROM detaillist  
      WHERE dl_ymd = '{myYmd}'
      AND dl_weibgu = '{sWeib}'
      AND dl_dc <> '1'
      ORDER BY dl_indate, dl_chart, dl_yuhyung "

        rs = modCommon.My_SELECT(modCommon.myCon, SelectSql, modCommon.WSREC.DBDir)
        If rs.Rows.Count = 0 Then
            rs.Dispose()
            rs = Nothing
            Exit Sub
        End If
        ' obj is typed Object, and Option Strict is Off, so detailListReadFromDr below is bound
        ' late and resolved only at run time.
        obj = modCommon.DllReflection("pelnodexCalculate.dll", "clsCalculate")
        nRow = -1
        Dim sp As SheetView = sprSeek.ActiveSheet
        sp.RowCount = rs.Rows.Count
        For Each DataRow As DataRow In rs.Rows
            nRow = nRow + 1

            myDetailR = obj.detailListReadFromDr(DataRow)

            CellX(sp, nRow, "일자").Value = Format(Val(myDetailR.Ymd), "0000-00-00")
            CellX(sp, nRow, "차트번호").Value = myDetailR.Chart
            CellX(sp, nRow, "유형").Value = myDetailR.Yuhyung
            CellX(sp, nRow, "수진자명").Value = myDetailR.Suname
            CellX(sp, nRow, "성").Value = myDetailR.Sex
            CellX(sp, nRow, "나이").Value = myDetailR.Age
            ' Val drops leading zeros and the mask restores them. For example, "012345678" becomes
            ' 12345678, which shows as 012/3456/78. An empty code stays blank.
            CellX(sp, nRow, "병실").Value = If(Trim(myDetailR.bsCode) <> "", Format(Val(myDetailR.bsCode), "000/0000/00"), "")
            CellX(sp, nRow, "시작일자").Value = Format(Val(myDetailR.Fymd), "0000-00-00")
            CellX(sp, nRow, "종료일자").Value = Format(Val(myDetailR.Lymd), "0000-00-00")
            CellX(sp, nRow, "담당의사").Value = jinchalMyungSeek(myDetailR.Jinchal, myDetailR.Ymd, "")
            CellX(sp, nRow, "종별").Value = myDetailR.Jongbl                                 ' 종별
            CellX(sp, nRow, "사업").Value = myDetailR.Saup                            ' 사업
            CellX(sp, nRow, "과목").Value = myDetailR.Kwamok                            ' 과목

            If Trim(myDetailR.Ibymd) <> "" Then CellX(sp, nRow, "입원일자").Value = Format(Val(myDetailR.Ibymd), "0000-00-00")  ' 입원일

            ' The 14-digit save timestamp is masked as a date and time. For example,
            ' 20240315093000 shows as 2024-03-15 09:30:00.
            CellX(sp, nRow, "저장일시").Value = Format(Val(myDetailR.inDate), "0000-00-00 00:00:00")
            ' The Auto key written here is what the double-click handler reads on sheet 2 to
            ' reload the statement.
            CellX(sp, nRow, "Auto").Value = myDetailR.Auto

        Next
        sp = Nothing
        rs.Dispose()
        rs = Nothing
        obj = Nothing
    End Sub

    ''' <summary>
    ''' Returns jsd_chk from the first jsd row with jsd_gubun '2' for the day and chart, and passes
    ''' jsd_etc1 back through sunapEnd. With no row, it returns "-1" (the integer converted to the
    ''' String return type) and sets sunapEnd to "0".
    ''' </summary>
    Private Function jsdSeek(Ymd As String, Chart As String, Yuhyung As String, ByRef sunapEnd As String) As String
        Dim selectSql As String
        Dim rs As DataTable
        Dim jsdChk As String
        selectSql = " SELECT jsd_chk, jsd_etc1 FROM jsd "
        selectSql = selectSql & _
                    " WHERE jsd_ymd = '" & Ymd & "' "
        selectSql = selectSql & _
            " AND jsd_gubun = '2' "
        selectSql = selectSql & _
                    " AND jsd_chart = '" & Chart & "' "
        rs = modCommon.My_SELECT(modCommon.myCon, selectSql, modCommon.WSREC.DBDir)
        If rs.Rows.Count = 0 Then
            sunapEnd = "0"
            jsdSeek = -1
        Else
            sunapEnd = Trim("" & rs.Rows(0)("jsd_etc1") & "")
            jsdSeek = Trim("" & rs.Rows(0)("jsd_chk") & "")
        End If

    End Function
    ''' <summary>
    ''' Only empties the grid; it loads no rows.
    ''' </summary>
    Private Sub wereList(Ymd As String)
        With sprSeek.ActiveSheet
            If .RowCount > 0 Then .RemoveRows(0, .RowCount)
        End With
    End Sub
    Private Sub cmdList_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdList.Click
        listLoad()
    End Sub

    ''' <summary>
    ''' Gathers the chart, type, admission date and billing period from the clicked row. How they
    ''' are read depends on which sheet is active.
    ''' </summary>
    Private Sub sprSeek_CellDoubleClick(eventSender As Object, eventArgs As CellClickEventArgs) Handles sprSeek.CellDoubleClick
        Dim tmpChart As String = ""
        Dim tmpYuhyung As String = ""
        Dim tmpInYmd As String = ""
        Dim tmpFymd As String = ""
        Dim tmpLymd As String = ""
        Dim sAuto As Double = 0
        Dim sGubun As String = ""
        ' With no rows, eventArgs.Row would not point at data, so nothing is done.
        If sprSeek.ActiveSheet.RowCount = 0 Then Exit Sub

        Select Case sprSeek.ActiveSheetIndex
            Case 0
                With sprSeek.ActiveSheet
                    tmpChart = Trim(.Cells(eventArgs.Row, .Columns("차트번호").Index).Value)
                    tmpYuhyung = Trim(.Cells(eventArgs.Row, .Columns("유형").Index).Value)
                    ' Dashes are removed to turn the displayed dates back into yyyyMMdd. On this
                    ' sheet the period starts at the admission date.
                    tmpInYmd = Replace(.Cells(eventArgs.Row, .Columns("입원일자").Index).Value, "-", "")
                    tmpFymd = tmpInYmd
                    tmpLymd = Replace(.Cells(eventArgs.Row, .Columns("퇴원일자").Index).Value, "-", "")
                End With
                ' A blank discharge date turns the period into that single day.
                If Trim(tmpLymd) = "" Then
                    tmpLymd = tmpFymd
                End If
            Case 1
                With sprSeek.ActiveSheet
                    tmpChart = Trim(.Cells(eventArgs.Row, .Columns("차트번호").Index).Value)
                    tmpYuhyung = Trim(.Cells(eventArgs.Row, .Columns("유형").Index).Value)
                    tmpInYmd = Replace(.Cells(eventArgs.Row, .Columns("입원일자").Index).Value, "-", "")
                    tmpFymd = Replace(.Cells(eventArgs.Row, .Columns("청구시작일").Index).Value, "-", "")
                    tmpLymd = Replace(.Cells(eventArgs.Row, .Columns("청구종료일").Index).Value, "-", "")
                End With
                If Trim(tmpLymd) = "" Then
                    ' An open claim period with no end date runs up to today.
                    tmpLymd = Format(Now, "yyyyMMdd")
                End If
            Case 2
                With sprSeek.ActiveSheet
                    sAuto = Val(.Cells(eventArgs.Row, .Columns("Auto").Index).Value)
                End With
                ' An Auto of 0 means the row holds no saved statement key, so nothing is loaded.
                If sAuto = 0 Then Exit Sub
                Call naeyorkClear()
                Call YsColorRead()

                ' The values below are read from _accountDetailRecords(0), so they are valid only
                ' after detailLoading has filled it for this key.
                detailLoading(sAuto)
                tmpChart = _accountDetailRecords(0).dlR.Chart
                tmpYuhyung = _accountDetailRecords(0).dlR.Yuhyung
                tmpInYmd = _accountDetailRecords(0).dlR.Ibymd
                tmpFymd = _accountDetailRecords(0).dlR.Fymd
                tmpLymd = _accountDetailRecords(0).dlR.Lymd
                ' The weibgu value is set only on this sheet. Sheets 0 and 1 pass an empty sGubun.
                sGubun = _accountDetailRecords(0).dlR.Weibgu
        End Select
        ' The detail view opens only when a chart number was found.
        If Trim(tmpChart) <> "" Then
            Call injukDisplay(tmpChart, tmpYuhyung, tmpInYmd, tmpFymd, tmpLymd, sGubun)
        End If
    End Sub


    Private Sub txtSChart_DoubleClick(eventSender As Object, eventArgs As EventArgs) Handles txtSChart.DoubleClick
        ' Starts a patient search keyed on the chart-number column name.
        patientSeek("차트번호")
    End Sub
End Class
