Imports pelnodexCalculateStructure.clsCalculateStructure
Imports pelnodexModCommon
Imports pelnodexModCommon.modCommon
Imports pelnodexModComSpread
Imports pelnodexVarSetup
Imports FarPoint.Win.Spread

''' <summary>
''' Form that lists one code's entries for one chart over a date range and lets the user change or
''' cancel each row. The caller fills the public fields and then calls firstSetting, which loads the
''' sheet. The save button writes every changed or ticked row back to the monthly tables or to the
''' trust tables.
''' </summary>
Public Class frmCodeHistory

    '외래 : 남길 진료와부서를 찾아서 입력해야한다.
    '병동 : 입원시 를 찾아서 입력해야한다.

    Public Saup As String, Weibgu As String, Chart As String
    Public Yuhyung As String
    ''' <summary>
    ''' Both are yyyyMMdd strings. The history loader walks months by their first six characters,
    ''' and guComboAdd compares Eymd as text against fixed cutoffs.
    ''' </summary>
    Public Symd As String, Eymd As String
    Public ysCode As String, ysMyung As String
    ''' <summary>
    ''' When set, the alternate tables are used: MisDir database, "hsupport", hch/hmd tables. The
    ''' pharmacy and NIMS checks are also skipped.
    ''' </summary>
    Public tHanbang As Boolean
    ''' <summary>
    ''' With Weibgu "1" this sends loading to ysTrustList. On its own, it sends saving to trustSave.
    ''' </summary>
    Public isTrust As Boolean
    ''' <summary>
    ''' Group name passed to TableExist. firstSetting sets it from MOVINGDATA and tHanbang; the
    ''' trust path leaves it as the caller set it.
    ''' </summary>
    Public jinryoGu As String

    ''' <summary>
    ''' Database for the monthly entry tables. ysHistoryList recomputes it, but ysTrustList and the
    ''' trust save use whatever value it holds.
    ''' </summary>
    Public dbName As String
    ''' <summary>
    ''' Group name used when checking the support-side tables (ch/la) in jinryoSave.
    ''' </summary>
    Public supportGu As String
    '호출화면 변수선언
    Friend nusrR As clsVarSetup.userRecord
    ''' <summary>
    ''' Shows the code and name, then fills the sheet from one of two sources. Returns False only
    ''' when that loader does, which can happen only on the trust path when no rows match.
    ''' </summary>
    Function firstSetting() As Boolean
        SpreadSetCursor(Me)

        txtYscode.Text = ysCode
        txtYsMyung.Text = ysMyung

        ' Trust rows come from a single joined query over the whole range, not from the monthly
        ' tables.
        If Trim(Weibgu) = "1" And isTrust Then     '사보험 신탁과목 처리...

            If ysTrustList() = False Then Return False

        Else
            ' MOVINGDATA picks between the "chung" and "jinryo" group names; the "h" prefix marks
            ' the alternate variant.
            If MOVINGDATA Then
                If tHanbang Then
                    jinryoGu = "hchung"
                Else
                    jinryoGu = "chung"
                End If
            Else
                If tHanbang Then
                    jinryoGu = "hjinryo"
                Else
                    jinryoGu = "jinryo"
                End If
            End If
            dbName = WSREC.JinryoDir & Saup
            supportGu = "support"
            If tHanbang Then
                dbName = WSREC.MisDir & Saup
                supportGu = "hsupport"
            End If

            ' ysHistoryList always returns True, so a range with no rows still opens with an empty
            ' sheet.
            If ysHistoryList() = False Then Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Reads one monthly table per month from Symd to Eymd and appends its rows to the sheet in
    ''' date order. Months whose table is missing or empty are skipped. Each row is parsed through
    ''' the late-bound calculate class and written by spreadInsert.
    ''' </summary>
    Private Function ysHistoryList() As Boolean

        Dim tTbl As DataTable

        Dim Year As Integer
        Dim Month As Integer

        Dim JySymd As String
        Dim JyEymd As String

        Dim strSql As String
        Dim strJyYmd As String

        Dim jyStruct As jyRecord
        ' The late-bound object is loaded by reflection; only its jyReadFromRs method is used to
        ' turn each DataRow into a jyRecord.
        Dim obj = modCommon.DllReflection("pelnodexCalculate.dll", "clsCalculate")

        ' The sheet is cleared first, because rows are only ever appended after this.
        sprCode.ActiveSheet.RowCount = 0

        dbName = WSREC.JinryoDir & Saup
        supportGu = "support"
        If tHanbang Then
            dbName = WSREC.MisDir & Saup
            supportGu = "hsupport"
        End If

        ' Starts at -1 so the first increment gives sheet row 0, and the index keeps running
        ' across months.
        Dim sprRow As Integer = -1
        Dim dYmd As String = Symd
        ' Plain string comparison works here because both sides are fixed-width six-digit yyyyMM
        ' values.
        While Strings.Left(dYmd, 6) <= Strings.Left(Eymd, 6)
            Year = myVal(Strings.Left(dYmd, 4))
            Month = myVal(Mid(dYmd, 5, 2))

            ' Clamps each month's query window to the requested range. A range from day 15 of one
            ' month to day 10 two months later queries day 15 to month end, then a full month,
            ' then day 01 to day 10. The month end is whatever NalsuGaesan2(Year, Month) returns,
            ' appended to the yyyyMM prefix.
            If Strings.Left(dYmd, 6) = Strings.Left(Symd, 6) Then
                JySymd = Symd
                If Strings.Left(dYmd, 6) = Strings.Left(Eymd, 6) Then
                    JyEymd = Eymd
                Else
                    JyEymd = Strings.Left(dYmd, 6) & modCommon.NalsuGaesan2(Year, Month)
                End If
            Else
                If Strings.Left(dYmd, 6) = Strings.Left(Eymd, 6) Then
                    JySymd = Strings.Left(dYmd, 6) & "01"
                    JyEymd = Eymd
                Else
                    JySymd = Strings.Left(dYmd, 6) & "01"
                    JyEymd = Strings.Left(dYmd, 6) & modCommon.NalsuGaesan2(Year, Month)
                End If
            End If

            ' The "ji" tables are read only for Weibgu "1" with Setup204 set to Y, and never for
            ' the alternate variant; every other case reads "jy". The save routines make the same
            ' choice between jiTbl and jyTbl.
            If Trim(Weibgu) = "1" AndAlso UCase(WSREC.Setup204) = "Y" AndAlso tHanbang = False Then         '지원실 미전송은 자보만....
                strJyYmd = "ji" & Strings.Left(dYmd, 6)
            Else
                strJyYmd = "jy" & Strings.Left(dYmd, 6)
            End If
            ' Months without a table are passed over silently; the False argument is handed to
            ' TableExist as given.
            If TableExist(myCon, jinryoGu, dbName, strJyYmd, False) Then
                strSql = " SELECT * FROM " & strJyYmd & " "
                strSql = strSql & " WHERE jy_saup = '" & Saup & "' "
                strSql = strSql & " AND jy_weibgu = '" & Weibgu & "' "
                strSql = strSql & " AND jy_chart = '" & Chart & "' "
                strSql = strSql & " AND jy_yuhyung = '" & Yuhyung & "' "
                strSql = strSql & " AND jy_yscode = '" & ysCode & "' "
                strSql = strSql & " AND jy_ymd >= '" & JySymd & "' "
                strSql = strSql & " AND jy_ymd <= '" & JyEymd & "' "
                ' Rows already cancelled (jy_dc = '1') never reach the sheet, so they cannot be
                ' cancelled again.
                strSql = strSql & " AND jy_dc <> '1' "
                strSql = strSql & " ORDER BY jy_dd ASC, jy_yscode ASC, jy_dup ASC "

                tTbl = My_SELECT(myCon, strSql, dbName)

                ' An empty month goes straight to the month increment, so the loop still advances.
                If tTbl.Rows.Count < 1 Then
                    tTbl = Nothing
                    GoTo Continue1
                End If

                ' The sheet grows by this month's count before filling, so spreadInsert always
                ' writes into rows that already exist.
                sprCode.ActiveSheet.RowCount += tTbl.Rows.Count
                For Each dR As DataRow In tTbl.Rows
                    jyStruct = obj.jyReadFromRs(dR)

                    sprRow += 1
                    spreadInsert(sprRow, jyStruct)
                Next

                tTbl = Nothing
            End If

Continue1:
            ' Month 12 rolls over to month 1 of the next year. The next start is reset to day 01,
            ' so only the yyyyMM part matters for the loop test.
            Month += 1
            If Month > 12 Then Year += 1 : Month = 1

            dYmd = Format(Year, "0000") & Format(Month, "00") & "01"
        End While

        obj = Nothing
        Return True
    End Function
    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Disposing here releases the form as soon as it closes, whether through cmdExit or the save
    ''' path.
    ''' </summary>
    Private Sub frmCodeHistory_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Sets the first-column check on every data row up to the last non-empty one. Rows that a
    ''' support department has already handled, or that IsNimsReportCompleted locks, are skipped.
    ''' Each handled row shows its own message box.
    ''' </summary>
    Private Sub allChecked(ByVal nChecked As Boolean)
        Dim sheetView As SheetView
        Dim maxRow As Integer
        Dim i As Integer

        Dim myJy As jyRecord

        sheetView = sprCode.Sheets(0)

        maxRow = sheetView.GetLastNonEmptyRow(NonEmptyItemFlag.Data)

        For i = 0 To maxRow
            ' The Tag holds the jyRecord that spreadInsert stored when the row was loaded, not one
            ' rebuilt from the edited cells.
            myJy = CellX(sheetView, i, 0).Tag

            If JiwonExistChk(myJy, i) Then Continue For
            ' IsNimsReportCompleted also recolours, unchecks and locks a completed row, so this
            ' pass updates those rows too.
            If IsNimsReportCompleted(i) Then Continue For

            sheetView.Cells(i, 0).Value = nChecked
        Next i

        sheetView = Nothing
    End Sub

    ''' <summary>
    ''' A click on the header of column 0 toggles check-all. Body clicks guard locked rows, warn
    ''' about handled rows, and open the code list in column 3.
    ''' </summary>
    Private Sub sprCode_CellClick(sender As Object, e As CellClickEventArgs) Handles sprCode.CellClick
        Dim isAllChecked As Boolean = False

        With sprCode.Sheets(0)
            If e.ColumnHeader Then
                Select Case e.Column
                    Case 0
                        ' The header Tag remembers the last action. When it is empty the click
                        ' checks all and sets "C"; the next click unchecks all and clears the tag.
                        If UCase(.ColumnHeader.Cells(0, 0).Tag) <> "C" Then
                            isAllChecked = True
                        End If

                        allChecked(isAllChecked)

                        .ColumnHeader.Cells(0, 0).Tag = If(UCase(.ColumnHeader.Cells(0, 0).Tag) = "C", "", "C")
                End Select
            Else
                If e.Button = Windows.Forms.MouseButtons.Left Then
                    ' A row with a completed report is locked by IsNimsReportCompleted. Cancelling
                    ' the click keeps its checkbox from toggling.
                    If IsNimsReportCompleted(e.Row) Then
                        .SetActiveCell(e.Row, e.Column)
                        e.Cancel = True
                        Return
                    End If

                    Dim jy As jyRecord

                    Select Case e.Column
                        Case 0
                            ' The Tag record is passed to JiwonExistChk, which shows a message
                            ' naming the department if the row was already processed.
                            jy = CellX(sprCode.Sheets(0), e.Row, 0).Tag
                            If JiwonExistChk(jy, e.Row) Then
                                Exit Select
                            End If

                        Case 3
                            ' A fresh combo cell type is built on every click of column 3.
                            ' sprCode_ComboCloseUp turns the cell back to text when the list
                            ' closes.
                            guComboAdd(e.Row, e.Column)
                    End Select
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Returns True, after telling the user, when the row's entry was already processed by a
    ''' support department. The check only runs under all four conditions: Setup22 starts with "Y",
    ''' at least one department flag is on, bCode is below "06" or equal to "09", and Auto is above
    ''' zero.
    ''' </summary>
    Private Function JiwonExistChk(ByVal jy As jyRecord, ByVal Row As Integer) As Boolean

        '지원실 전송유뮤체크....
        If Strings.Left(WSREC.Setup22, 1) = "Y" And (WSREC.YakukYn Or WSREC.JusasilYn Or WSREC.IhakYn Or WSREC.GumsasilYn Or WSREC.XrayYn Or WSREC.PandokYn) And (Trim(jy.bCode) < "06" Or Trim(jy.bCode) = "09") And jy.Auto > 0 Then
            Dim jw As String
            Dim bHanbang As Boolean

            jw = ""
            ' The row's own Hanbang flag, not the form's tHanbang, decides which set of support
            ' tables JiwonExist reads.
            bHanbang = If(jy.Hanbang = "1", True, False)
            If JiwonExist(jy, jy.Ymd, jy.ysCode, jy.Auto, jy.bCode, jw, bHanbang) Then
                ' Row is zero-based, so 1 is added to give the line number the user sees.
                Msg(Row + 1 & "줄 코드 " & jy.ysCode & " 는  " & jw & " 에서 이미 처리된 데이타입니다. " & vbCrLf & jw & "에 문의하세요....", MessageBoxButtons.OK, 1, "")
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Looks up the support-side row for this visit, department code and entry. Returns True if
    ''' that row is flagged with "1", and fills JiwonMyung with the matching department label
    ''' through ByRef.
    ''' </summary>
    Function JiwonExist(ByVal Jy As jyRecord, ByVal Ymd As String, ByVal ysCode As String,
                        ByVal jyAuto As Double, ByVal Gubun As String, ByRef JiwonMyung As String,
                        Optional ByVal Hanbang As Boolean = False) As Boolean
        '한방 지원전송관련 내역은 실시간으로.....
        '취소되는경우 한방내역 지원테이블에서는 삭제하지 않아서 혼란을 유발한다.

        Dim strSql As String
        Dim tTbl As DataTable

        '한방물리치료실 자동인경우 주사실인지 어떻게....
        '주사실은 'C' 그외는 'G' 자동으로 만들어지는 건은.....
        If Hanbang = False Then  '본원
            ' With this setting on the main side, only codes 01 and 02 are checked. Even then a
            ' row counts only when the code's ys_etc2 is '1' or '2'; everything else returns False
            ' at once.
            If WSREC.지원데이타체크_향정마약만 Then
                If Gubun = "01" Or Gubun = "02" Then
                    strSql = " SELECT 1 FROM ys "
                    strSql = strSql & " WHERE ys_code = '" & ysCode & "' "
                    strSql = strSql & " AND ys_etc2 IN ('1', '2') "

                    tTbl = My_SELECT(myCon, strSql, WSREC.DBDir)

                    If tTbl.Rows.Count = 0 Then
                        tTbl.Dispose()
                        Return False
                    End If

                    tTbl.Dispose()
                Else
                    Return False
                End If
            End If
        End If

        ' The table is ch or hch plus the yyyyMM of Ymd, so each month has its own table.
        strSql = " SELECT ch_chk, ch_submyung, ch_sutakchk FROM " & If(Hanbang, "hch", "ch") & Mid(Ymd, 1, 6)
        strSql = strSql & " WHERE ch_ymd = '" & Ymd & "'  "
        strSql = strSql & " AND ch_saup = '" & Jy.Saup & "'   "
        strSql = strSql & " AND ch_weibgu = '" & Jy.Weibgu & "'  "
        strSql = strSql & " AND ch_chart = '" & Jy.Chart & "'   "
        strSql = strSql & " AND ch_yuhyung = '" & Jy.Yuhyung & "'   "
        strSql = strSql & " AND ch_jinchal = '" & Jy.Jinchal & "'  "
        strSql = strSql & " AND ch_gubun = '" & Gubun & "'  "
        strSql = strSql & " AND ch_yscode = '" & ysCode & "'  "
        ' jyAuto is a Double concatenated into the text, so whole numbers appear without a decimal
        ' part.
        strSql = strSql & " AND ch_jyauto =  " & jyAuto & " "
        strSql = strSql & " AND ch_dc <> '1' "

        tTbl = My_SELECT(myCon, strSql, WSREC.DBDir)

        JiwonExist = False
        If tTbl.Rows.Count > 0 Then
            Dim Chk As Boolean
            Dim Sutak As Boolean

            Chk = False
            Sutak = False

            ' Department 05 with SanjaeYn reads ch_sutakchk; every other case reads ch_chk. Either
            ' flag must equal "1" after trimming, and a DBNull reads as an empty string because of
            ' the & "" concatenation.
            If Trim(Gubun) = "05" And WSREC.SanjaeYn Then
                If Trim(tTbl.Rows(0)("ch_sutakchk") & "") = "1" Then
                    Sutak = True
                End If

            Else
                If Trim(tTbl.Rows(0)("ch_chk") & "") = "1" Then
                    Sutak = True
                End If

            End If

            If Sutak Or Chk Then
                ' The label depends on Hanbang. A code not listed here leaves JiwonMyung as the
                ' caller passed it, which is empty from JiwonExistChk.
                Select Case Trim(Gubun)
                    Case "01"
                        JiwonMyung = If(Hanbang, "탕제실", "약국")
                    Case "02"
                        JiwonMyung = If(Hanbang, "한방물리치료실", "주사실")
                    Case "03"
                        JiwonMyung = If(Hanbang, "한방검사실", "검사실")
                    Case "04"
                        JiwonMyung = If(Hanbang, "침구실", "물리치료실")
                    Case "05"
                        If WSREC.SanjaeYn Then
                            JiwonMyung = "방사선접수"
                        Else
                            JiwonMyung = "방사선실"
                        End If
                    Case "09"   ' 방사선판독...
                        JiwonMyung = "방사선판독실"
                End Select

                If Chk Then JiwonMyung = "방사선판독실"
                JiwonExist = True
            End If
        End If

        tTbl.Dispose()
    End Function
    ''' <summary>
    ''' Rebuilds the row's record and, for main-side rows with hCode "03" or "04", asks JyRepository
    ''' whether the report is completed. A completed row is recoloured olive, unchecked and locked
    ''' on every call. All other rows return False.
    ''' </summary>
    Private Function IsNimsReportCompleted(ByVal row As Integer) As Boolean
        With sprCode.Sheets(0)
            Dim jyR As New jyRecord
            Dim ret As Boolean

            spreadToStructure(row, jyR)
            If Not tHanbang Then
                If jyR.hCode = "03" OrElse jyR.hCode = "04" Then
                    ' Auto is stored as a Double and converted with CLng, so a fractional value
                    ' would be rounded to a whole number.
                    ret = JyRepository.IsNimsReportCompleted(jyR.Saup, jyR.Ymd, CLng(jyR.Auto))
                    If ret Then
                        .Cells(row, 0, row, .ColumnCount - 1).ForeColor = System.Drawing.Color.Olive
                        .Cells(row, 0).Value = False
                        .Rows(row).Locked = True
                    End If
                    Return ret
                End If
            End If

            Return ret
        End With
    End Function
    ''' <summary>
    ''' Builds a two-column code/name dropdown for the cell and opens it. The items offered depend
    ''' on Yuhyung, Weibgu and how late Eymd is.
    ''' </summary>
    Public Sub guComboAdd(ByVal Row As Integer, ByVal Col As Integer)
        Dim g As GrapeCity.Win.Spread.InputMan.CellType.GcComboBoxCellType

        g = New GrapeCity.Win.Spread.InputMan.CellType.GcComboBoxCellType
        With g
            .ListColumns.Add("코드")
            .ListColumns.Add("명칭")
            .ListColumns.Item(0).Width = 40
            .ListColumns.Item(1).Width = 120
            .DropDown.Width = 160
            .DropDownMaxHeight = 600
            ' Text and value both come from the code column, so the cell keeps only the
            ' one-character code that spreadToStructure reads with Left(…, 1).
            .TextSubItemIndex = 0
            .ValueSubItemIndex = 0
        End With

        ' The cell type is assigned before its items are added. The later Items.Add calls fill
        ' this same object.
        sprCode.Sheets(0).Cells(Row, Col).CellType = g

        With g
            .Items.Add(New GrapeCity.Win.Spread.InputMan.CellType.ListItemInfo("0", "급여"))
            .Items.Add(New GrapeCity.Win.Spread.InputMan.CellType.ListItemInfo("1", "보험100%"))
            .Items.Add(New GrapeCity.Win.Spread.InputMan.CellType.ListItemInfo("2", "비급여"))
            .Items.Add(New GrapeCity.Win.Spread.InputMan.CellType.ListItemInfo("3", "100/100"))
            .Items.Add(New GrapeCity.Win.Spread.InputMan.CellType.ListItemInfo("5", "삭제"))
            .Items.Add(New GrapeCity.Win.Spread.InputMan.CellType.ListItemInfo("6", "삭제(공상제외)"))

            ' Yuhyung "04"/"05" gets code 8, with a label that depends on Weibgu, plus 9 and the
            ' date-dependent codes. "07" adds 7, 8 and 9. Every other type gets 8 and 9.
            Select Case Trim(Yuhyung)
                Case "04", "05"
                    If Trim(Weibgu) = "1" Then
                        .Items.Add(New GrapeCity.Win.Spread.InputMan.CellType.ListItemInfo("8", "Self(지원실미전송)"))
                    Else
                        .Items.Add(New GrapeCity.Win.Spread.InputMan.CellType.ListItemInfo("8", "Refuse(지원실미전송)"))
                    End If
                    .Items.Add(New GrapeCity.Win.Spread.InputMan.CellType.ListItemInfo("9", "Free"))

                    ' This is a yyyyMMdd text comparison. Reaching the first cutoff adds A and B,
                    ' and reaching the second adds D and E. These four letters are exactly the
                    ' extra codes spreadToStructure accepts.
                    If Trim(Eymd) >= "20140401" Then        '금액삭감 관련 코드추가
                        .Items.Add(New GrapeCity.Win.Spread.InputMan.CellType.ListItemInfo("A", "100/50"))
                        .Items.Add(New GrapeCity.Win.Spread.InputMan.CellType.ListItemInfo("B", "100/80"))
                        If Trim(Eymd) >= "20180401" Then '2018년 4월부터 금액삭감추가
                            .Items.Add(New GrapeCity.Win.Spread.InputMan.CellType.ListItemInfo("D", "100/30"))
                            .Items.Add(New GrapeCity.Win.Spread.InputMan.CellType.ListItemInfo("E", "100/90"))
                        End If
                    End If
                Case "07"
                    .Items.Add(New GrapeCity.Win.Spread.InputMan.CellType.ListItemInfo("7", "자보환자납부액"))
                    .Items.Add(New GrapeCity.Win.Spread.InputMan.CellType.ListItemInfo("8", "Self(지원실미전송)"))
                    .Items.Add(New GrapeCity.Win.Spread.InputMan.CellType.ListItemInfo("9", "Free"))
                Case Else
                    .Items.Add(New GrapeCity.Win.Spread.InputMan.CellType.ListItemInfo("8", "Self(지원실미전송)"))
                    .Items.Add(New GrapeCity.Win.Spread.InputMan.CellType.ListItemInfo("9", "Free"))

            End Select
        End With

        ' Alt+Down is sent to the focused control, so the new list opens without a second click.
        System.Windows.Forms.SendKeys.Send("%{Down}")

    End Sub
    ''' <summary>
    ''' When the list closes, the column 3 cell becomes a plain text cell again. The combo exists
    ''' only while a code is being picked.
    ''' </summary>
    Private Sub sprCode_ComboCloseUp(sender As Object, e As EditorNotifyEventArgs) Handles sprCode.ComboCloseUp
        Dim sheetView As SheetView

        sheetView = sprCode.Sheets(0)
        Select Case e.Column
            Case 3
                sheetView.Cells(e.Row, e.Column).CellType = New FarPoint.Win.Spread.CellType.TextCellType
        End Select

        sheetView = Nothing
    End Sub
    ''' <summary>
    ''' Enter moves editing forward. Columns 0–2 go to 3, columns 3–5 step right, column 6 jumps
    ''' over 7 to 8, and 8 or later goes to column 3 of the next row.
    ''' </summary>
    Private Sub sprCode_DialogKey(sender As Object, e As DialogKeyEventArgs) Handles sprCode.DialogKey
        Dim Row As Integer = 0
        Dim Col As Integer = 0

        With sprCode.ActiveSheet
            Row = .ActiveRowIndex
            Col = .ActiveColumnIndex

            Select Case e.KeyCode
                Case Keys.Enter
                    Select Case Col
                        Case 0, 1, 2
                            .SetActiveCell(Row, 3)
                        Case 3, 4, 5
                            .SetActiveCell(Row, Col + 1)
                        Case 6
                            .SetActiveCell(Row, Col + 2)
                        Case 8
                            .SetActiveCell(Row + 1, 3)
                        Case Else
                            .SetActiveCell(Row + 1, 3)
                    End Select
                    Return
            End Select
            ' Typing a letter or digit while the G cell still holds the dropdown replaces it with
            ' a text cell holding that character. This lets the code be typed directly instead of
            ' chosen.
            If Col = .Columns("G").Index Then
                Select Case e.KeyCode
                    Case Keys.A To Keys.Z, Keys.D0 To Keys.D9, Keys.NumPad0 To Keys.NumPad9
                        If (TypeOf .Cells(Row, Col).CellType Is GrapeCity.Win.Spread.InputMan.CellType.GcComboBoxCellType) Then
                            ' Letter and top-row digit key codes already equal their ASCII codes.
                            ' Keypad digit codes are 48 higher, so NumPad5 (101) becomes 53, which
                            ' Chr turns into "5".
                            Dim nKeyCode As Integer = (If(e.KeyCode >= Keys.NumPad0, e.KeyCode - 48, e.KeyCode))
                            e.Handled = True
                            .Cells(Row, Col).CellType = New FarPoint.Win.Spread.CellType.TextCellType
                            .Cells(Row, Col).Value = Chr(nKeyCode)
                        End If
                End Select
            End If
        End With
    End Sub
    ''' <summary>
    ''' On Enter, columns 3–6 and 8 are left alone here; DialogKey already moved them. This handler
    ''' covers columns 0–2, column 7 and anything past 8.
    ''' </summary>
    Private Sub sprCode_KeyDown(sender As Object, e As KeyEventArgs) Handles sprCode.KeyDown
        Dim iRow As Integer = 0
        Dim iCol As Integer = 0

        With sprCode.ActiveSheet
            iRow = .ActiveRowIndex
            iCol = .ActiveColumnIndex
            Select Case e.KeyCode
                Case Keys.Enter
                    Select Case iCol
                        Case 3
                        Case 4
                        Case 5
                        Case 6
                        Case 8
                        Case 0, 1, 2
                            .SetActiveCell(iRow, 3)
                        Case 7
                            .SetActiveCell(iRow, iCol + 1)

                        Case Else
                            .SetActiveCell(iRow + 1, 3)

                    End Select
            End Select
        End With
    End Sub

    ''' <summary>
    ''' The form closes only after a successful save. If either save returns False, the form stays
    ''' open with the user's edits still in the sheet.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        If isTrust Then
            If trustSave() = False Then Return
        Else
            If jinryoSave() = False Then GoTo Save_Exit
        End If

        Me.Close()

Save_Exit:
    End Sub
    ''' <summary>
    ''' Rebuilds a jyRecord from one sheet row. The header keys come from the form's fields and the
    ''' rest from named columns. The hidden "o" columns carry the values as loaded, so the two sets
    ''' can be compared. Always returns True.
    ''' </summary>
    Private Function spreadToStructure(ByVal Row As Integer, ByRef jyR As jyRecord) As Boolean
        jyR.Saup = Saup
        jyR.Weibgu = Weibgu
        jyR.Chart = Chart
        jyR.Yuhyung = Yuhyung
        jyR.ysCode = ysCode
        jyR.Myung = ysMyung

        With sprCode.ActiveSheet

            jyR.DC = "0"
            ' A ticked C column marks the row for cancellation. The save routines then call the
            ' delete path instead of the update path.
            If .Cells(Row, .Columns("C").Index).Value Then jyR.DC = "1"

            ' Strips the dashes that spreadInsert added for display, giving back the yyyyMMdd key
            ' used in every WHERE clause.
            jyR.Ymd = Replace(.Cells(Row, .Columns("진료일자").Index).Text, "-", "")
            ' The cell shows "code name", so its first two characters give back the room code.
            jyR.Jinchal = Strings.Left(.Cells(Row, .Columns("진료실").Index).Value, 2)
            jyR.Gu = Strings.Left(.Cells(Row, .Columns("G").Index).Text, 1)
            jyR.Wecode = Strings.Left(.Cells(Row, .Columns("예").Index).Value, 2)
            jyR.Ilto = 0 '진료일자 공백라인 추가시 processing중단방지.
            If IsNumeric(.Cells(Row, .Columns("일투").Index).Value) Then jyR.Ilto = CDbl(.Cells(Row, .Columns("일투").Index).Value)
            jyR.Haesu = 0 '진료일자 공백라인 추가시 processing중단방지.
            If IsNumeric(.Cells(Row, .Columns("D").Index).Value) Then jyR.Haesu = CInt(.Cells(Row, .Columns("D").Index).Value)
            jyR.Chongto = 0 '진료일자 공백라인 추가시 processing중단방지.
            If IsNumeric(.Cells(Row, .Columns("총투").Index).Value) Then jyR.Chongto = CInt(.Cells(Row, .Columns("총투").Index).Value)
            jyR.Yongbup = .Cells(Row, .Columns("용법").Index).Value
            jyR.gsChk = "N"
            If .Cells(Row, .Columns("검").Index).Value = True Then jyR.gsChk = "Y"
            jyR.mIlto = 0 '진료일자 공백라인 추가시 processing중단방지.
            If IsNumeric(.Cells(Row, .Columns("Dup").Index).Value) Then jyR.mIlto = CInt(.Cells(Row, .Columns("Dup").Index).Value)
            jyR.hCode = Trim(.Cells(Row, .Columns("항").Index).Value)
            jyR.mCode = Trim(.Cells(Row, .Columns("목").Index).Value)
            jyR.Send = Trim(.Cells(Row, .Columns("전송").Index).Value)
            jyR.bCode = Trim(.Cells(Row, .Columns("부서").Index).Value)
            jyR.jCode = Trim(.Cells(Row, .Columns("세부").Index).Value)

            jyR.jrAuto = 0 '진료일자 공백라인 추가시 processing중단방지.
            If IsNumeric(.Cells(Row, .Columns("jrAuto").Index).Value) Then jyR.jrAuto = CDbl(.Cells(Row, .Columns("jrAuto").Index).Value)
            jyR.Auto = 0 '진료일자 공백라인 추가시 processing중단방지.
            If IsNumeric(.Cells(Row, .Columns("jyAuto").Index).Value) Then jyR.Auto = CDbl(.Cells(Row, .Columns("jyAuto").Index).Value)
            jyR.oGu = Strings.Left(.Cells(Row, .Columns("oGu").Index).Value, 1)
            jyR.oWecode = Strings.Left(.Cells(Row, .Columns("oWecode").Index).Value, 2)
            jyR.oIlto = 0 '진료일자 공백라인 추가시 processing중단방지.
            If IsNumeric(.Cells(Row, .Columns("oIlto").Index).Value) Then jyR.oIlto = CDbl(.Cells(Row, .Columns("oIlto").Index).Value)
            jyR.oHaesu = 0 '진료일자 공백라인 추가시 processing중단방지.
            If IsNumeric(.Cells(Row, .Columns("oHaesu").Index).Value) Then jyR.oHaesu = CInt(.Cells(Row, .Columns("oHaesu").Index).Value)
            jyR.oYongbup = .Cells(Row, .Columns("oYongbup").Index).Value

        End With

        ' Any code outside this list becomes empty, including "0" from the dropdown. For example,
        ' choosing "0" (급여) is saved as an empty Gu.
        Select Case UCase(jyR.Gu)
            Case "1", "2", "3", "5", "6", "7", "8", "9", "A", "B", "D", "E"
            Case Else
                jyR.Gu = ""
        End Select

        ' The original value is normalised the same way, so a row loaded with an unlisted code
        ' does not count as changed.
        Select Case UCase(jyR.oGu)
            Case "1", "2", "3", "5", "6", "7", "8", "9", "A", "B", "D", "E"
            Case Else
                jyR.oGu = ""
        End Select
        Return True

    End Function
    ''' <summary>
    ''' Decides whether a row needs writing. Trust rows compare only Gu, Ilto and Haesu; other rows
    ''' also compare Wecode and Yongbup, both trimmed. For example, Ilto 3 against oIlto 2 returns
    ''' True.
    ''' </summary>
    Private Function codeChangeCheck(ByVal jyR As jyRecord) As Boolean
        If isTrust Then
            If (UCase(jyR.Gu) <> UCase(jyR.oGu) Or jyR.Ilto <> jyR.oIlto _
          Or jyR.Haesu <> jyR.oHaesu) Then
                Return True

            End If
        Else
            If (UCase(jyR.Gu) <> UCase(jyR.oGu) Or Trim(jyR.Wecode) <> Trim(jyR.oWecode) _
            Or jyR.Ilto <> jyR.oIlto Or jyR.Haesu <> jyR.oHaesu Or Trim(jyR.Yongbup) <> Trim(jyR.oYongbup)) Then
                Return True

            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Walks the sheet from top to bottom, cancelling ticked rows and updating changed ones. Table
    ''' names are rebuilt whenever the row's month changes. It stops with False on an empty code, an
    ''' empty sheet, or a raised dose on an already dispensed item, and rows above that point have
    ''' already been written.
    ''' </summary>
    Private Function jinryoSave() As Boolean
        Dim myCnt As Integer = 0
        Dim jyR As New jyRecord
        Dim sTbl As String = ""

        Dim jyTbl, jiTbl, syTbl, chTbl, laTbl As String
        Dim Ymd As String

        jyTbl = "" : jiTbl = "" : syTbl = "" : chTbl = "" : laTbl = ""
        Ymd = ""

        If Trim(ysCode) = "" Then Return False

        ' This table name is passed to the save routines as ddTbl; it holds the per-chart detail
        ' rows that are updated or deleted by their visit keys.
        sTbl = HistoryTableNameSeek(Chart, tHanbang)

        With sprCode.ActiveSheet
            If .GetLastNonEmptyRow(NonEmptyItemFlag.Data) < 0 Then Return False

            Dim lastRow = .GetLastNonEmptyRow(NonEmptyItemFlag.Data)

            For myCnt = 0 To lastRow
                Application.DoEvents()
                ' Each row starts from a cleared record, so fields the sheet does not supply (such
                ' as oChamgo) never carry over from the previous row.
                jyR.Initialize()

                ' Rows with a completed report are skipped entirely, and this call also locks them
                ' on screen.
                If IsNimsReportCompleted(myCnt) Then Continue For


                If spreadToStructure(myCnt, jyR) = False Then GoTo Continue1
                ' The names are rebuilt only on the first row and when the month changes. Ymd is
                ' recorded only after the table checks pass, so a row whose month has no table is
                ' skipped and the next row tries again.
                If Trim(Ymd) <> Strings.Left(jyR.Ymd, 6) Then

                    jyTbl = "jy" & Strings.Left(jyR.Ymd, 6)
                    jiTbl = "ji" & Strings.Left(jyR.Ymd, 6)
                    syTbl = "sy" & Strings.Left(jyR.Ymd, 6)
                    chTbl = "ch" & Strings.Left(jyR.Ymd, 6)
                    If tHanbang Then
                        chTbl = "hch" & Strings.Left(jyR.Ymd, 6)
                    End If
                    laTbl = "la" & Strings.Left(jyR.Ymd, 6)

                    If TableExist(myCon, jinryoGu, dbName, jyTbl) = False Then GoTo Continue1
                    ' Only this case needs the ji table, because only this case writes to it.
                    If Trim(Weibgu) = "1" And UCase(WSREC.Setup204) = "Y" Then         '지원실 미전송은 자보만....
                        If TableExist(myCon, jinryoGu, dbName, jiTbl) = False Then GoTo Continue1
                    End If
                    If TableExist(myCon, jinryoGu, dbName, jiTbl, False) Then

                    End If

                    If TableExist(myCon, supportGu, WSREC.DBDir, chTbl) Then
                    End If

                    If TableExist(myCon, supportGu, WSREC.DBDir, laTbl, False) Then
                    End If

                    Ymd = Strings.Left(jyR.Ymd, 6)
                End If

                If Trim(jyR.DC) = "1" Then
                    ' From here on, a failing call in the cancel block does not stop the loop;
                    ' execution moves on to the next statement.
                    On Error Resume Next
                    ' For the alternate variant, an entry that ChunalistRepository reports as
                    ' submitted is left uncancelled.
                    If tHanbang AndAlso ChunalistRepository.IsSubmit(jyR.jrAuto, jyR.Auto, jyR.Saup, jyR.Ymd) Then
                        On Error GoTo 0
                        GoTo Continue1
                    End If
                    Call deletedUpdate(jyR, jyTbl, jiTbl, syTbl, chTbl, laTbl, sTbl)
                    Call jrInfoAdd(dbName, "jr" & Strings.Left(jyR.Ymd, 6), jyTbl, jyR.Saup, jyR.Weibgu, jyR.Chart, jyR.Yuhyung, jyR.Jinchal, jyR.Ymd)
                    ' When clsPA.jyExistExceptDCFROMjrauto returns False for this visit, jr_etc3
                    ' and jr_etc4 on the visit row are set to '2'.
                    If clsPA.jyExistExceptDCFROMjrauto(jyTbl, jyR.jrAuto, dbName) = False Then
                        Dim mJrTbl As String = "jr" & Strings.Left(jyR.Ymd, 6)
                        Dim mSql As String = "UPDATE " & mJrTbl & " SET "
                        mSql &= " jr_etc3 = '2', "
                        mSql &= " jr_etc4 = '2' "
                        mSql &= String.Format(" WHERE jr_auto = {0} ", jyR.jrAuto)
                        My_EXECUTE(myCon, mSql, dbName)
                    End If

                    On Error GoTo 0
                Else
                    ' Applies only to hCode "03" rows with a Wecode on the main side. If JojeChk
                    ' reports the item dispensed, raising Ilto ends the whole save with a message
                    ' naming the 1-based line.
                    If Trim(jyR.hCode) = "03" And Trim(jyR.Wecode) <> "" Then
                        If tHanbang = False Then
                            If clsJiwon.YakGuk.JojeChk(ysCode, jyR.jrAuto, jyR.Auto, jyR.Chart, jyR.Ymd, True) Then
                                If jyR.Ilto > jyR.oIlto Then
                                    Msg(myCnt + 1 & "번줄은 이미 조제완료된 건입니다. 값을 증가할 수 없습니다.!!")
                                    Return False
                                End If
                            End If
                        End If
                    End If


                    ' Unchanged rows cost no database writes.
                    If codeChangeCheck(jyR) = False Then GoTo Continue1
                    Call changeUpdate(jyR, jyTbl, jiTbl, syTbl, chTbl, laTbl, sTbl)
                End If
Continue1:
            Next

        End With

        Return True
    End Function
    ''' <summary>
    ''' Writes one edited row. Under the Setup204 rule it updates only the ji table. Otherwise it
    ''' updates the support row, the jy row and, for Weibgu "1", the md/hmd row. Both paths then
    ''' refresh the jyreduce record and the detail row.
    ''' </summary>
    Private Sub changeUpdate(ByVal jyR As jyRecord, ByVal jyTbl As String, ByVal jiTbl As String,
                           ByVal syTbl As String, ByVal chTbl As String, ByVal laTbl As String, ByVal ddTbl As String)

        Dim strSql As String
        strSql = ""
        If Trim(Weibgu) = "1" And UCase(WSREC.Setup204) = "Y" Then         '지원실 미전송은 자보만....
            ' Placeholders 4, 8 and 12 do not appear in the text. Those free-text values go in as
            ' the named parameters @oyongbup, @wecode and @yongbup instead.
            strSql = String.Format(" 
UPDATE {0} SET 
  jy_ogu = '{1}' 
, jy_oilto = {2} 
, jy_ohaesu = {3} 
, jy_oyongbup = @oyongbup
, jy_ochamgo = '{5}' 
, jy_upuser = '{6}' 
, jy_gu = '{7}'
, jy_wecode = @wecode
, jy_ilto = {9}
, jy_haesu = {10}
, jy_chongto = {11}
, jy_yongbup = @yongbup
 WHERE jy_jrauto = {13}
 AND jy_auto = {14}
 AND jy_ymd = '{15}' ",
 jiTbl, jyR.oGu, jyR.oIlto, jyR.oHaesu, jyR.oYongbup, GetStr(jyR.oChamgo, 0), nusrR.ID, jyR.Gu,
 jyR.Wecode, jyR.Ilto, jyR.Haesu, jyR.Chongto, jyR.Yongbup, jyR.jrAuto, jyR.Auto, jyR.Ymd)

            ' If(x, "") turns a Nothing string into empty, so every named parameter has a value.
            DpExecute(myCon, strSql, New With {.oyongbup = If(jyR.oYongbup, ""), .wecode = If(jyR.Wecode, ""), .yongbup = If(jyR.Yongbup, "")}, dbName)

        Else

            Dim CaAuto As Integer
            CaAuto = clsJiwon.YakGuk.GetChAutoFromJoje(chTbl, jyR.jrAuto, jyR.Auto, jyR.bCode, tHanbang)
            ' A positive CaAuto together with a changed Ilto or Haesu routes the change through
            ' the outage flag and DCOutageSetting with both new and old values. Otherwise the
            ' support row's quantities are overwritten directly.
            If CaAuto > 0 AndAlso (jyR.Ilto <> jyR.oIlto Or jyR.Haesu <> jyR.oHaesu) Then
                strSql = String.Format("
                    UPDATE {0} SET 
                    ch_outage = 1, 
                    ch_yongbup = @yongbup 
                    WHERE ch_auto = {2}",
                chTbl, jyR.Yongbup, CaAuto)
                DpExecute(myCon, strSql, New With {.yongbup = If(jyR.Yongbup, "")}, WSREC.DBDir)

                clsJiwon.YakGuk.DCOutageSetting(chTbl, CaAuto, "감량", jyR.Ilto, jyR.Haesu, 0, jyR.oIlto, jyR.oHaesu, 0)
            Else

                strSql = " UPDATE " & chTbl & " SET "
                strSql = strSql & vbCrLf & " ch_ilto = " & jyR.Ilto & ", "
                strSql = strSql & vbCrLf & " ch_haesu = " & jyR.Haesu & ", "
                strSql = strSql & vbCrLf & " ch_chongto = " & jyR.Chongto & ", "
                strSql = strSql & vbCrLf & " ch_yongbup = @yongbup "
                strSql = strSql & vbCrLf & " WHERE ch_jrauto = " & jyR.jrAuto & " "
                strSql = strSql & vbCrLf & " AND ch_jyauto = " & jyR.Auto & " "
                ' The support row is matched by visit, entry and department code together.
                strSql = strSql & vbCrLf & " AND ch_gubun = '" & jyR.bCode & "' "

                DpExecute(myCon, strSql, New With {.yongbup = If(jyR.Yongbup, "")}, WSREC.DBDir)
            End If

            strSql = String.Format(" 
UPDATE {0} SET 
  jy_ogu = '{1}' 
, jy_oilto = {2} 
, jy_ohaesu = {3} 
, jy_oyongbup = @oyongbup
, jy_ochamgo = '{5}' 
, jy_upuser = '{6}' 
, jy_gu = '{7}'
, jy_wecode = @wecode
, jy_ilto = {9}
, jy_haesu = {10}
, jy_chongto = {11}
, jy_yongbup = @yongbup
 WHERE jy_jrauto = {13}
 AND jy_auto = {14}
 AND jy_ymd = '{15}' ",
 jyTbl, jyR.oGu, jyR.oIlto, jyR.oHaesu, jyR.oYongbup, GetStr(jyR.oChamgo, 0), nusrR.ID, jyR.Gu,
 jyR.Wecode, jyR.Ilto, jyR.Haesu, jyR.Chongto, jyR.Yongbup, jyR.jrAuto, jyR.Auto, jyR.Ymd)

            DpExecute(myCon, strSql, New With {.oyongbup = If(jyR.oYongbup, ""), .wecode = If(jyR.Wecode, ""), .yongbup = If(jyR.Yongbup, "")}, dbName)

            ' md rows are kept in step only for Weibgu "1". They are matched by entry, chart, date
            ' and code, and only Ilto and Haesu are copied.
            If Trim(Weibgu) = "1" Then
                If tHanbang Then
                    strSql = " UPDATE hmd SET "
                Else
                    strSql = " UPDATE md SET "
                End If
                strSql = strSql & vbCrLf & " md_ilto = " & jyR.Ilto & ", "
                strSql = strSql & vbCrLf & " md_haesu = " & jyR.Haesu & " "
                strSql = strSql & vbCrLf & " WHERE md_jyauto = " & jyR.Auto & " "
                strSql = strSql & vbCrLf & " AND md_chart = '" & jyR.Chart & "' "
                strSql = strSql & vbCrLf & " AND md_ymd = '" & jyR.Ymd & "' "
                strSql = strSql & vbCrLf & " AND md_yscode = '" & jyR.ysCode & "' "

                My_EXECUTE(myCon, strSql, WSREC.DBDir)
            End If
        End If
        ' Runs on both paths. It reads the entry back from the jy table of the row's month, so on
        ' the ji path it sees that table's values.
        jyReduceInsert(jyR.Auto, jyR.Ymd, dbName, nusrR.ID)

        strSql = " UPDATE " & ddTbl & " SET "
        strSql = strSql & vbCrLf & " dd_gupyeo = '" & jyR.Gu & "', "
        strSql = strSql & vbCrLf & " dd_yewe = @yewe, "
        strSql = strSql & vbCrLf & " dd_ilto = " & jyR.Ilto & ", "
        strSql = strSql & vbCrLf & " dd_haesu = " & jyR.Haesu & ", "
        strSql = strSql & vbCrLf & " dd_chongto = " & jyR.Chongto & ", "
        strSql = strSql & vbCrLf & " dd_yongbup = @yongbup "
        strSql = strSql & vbCrLf & " WHERE dd_saup = '" & jyR.Saup & "' "
        strSql = strSql & vbCrLf & " AND dd_weibgu = '" & jyR.Weibgu & "' "
        strSql = strSql & vbCrLf & " AND dd_chart = '" & jyR.Chart & "' "
        strSql = strSql & vbCrLf & " AND dd_yuhyung = '" & jyR.Yuhyung & "' "
        strSql = strSql & vbCrLf & " AND dd_jinchal = '" & jyR.Jinchal & "' "
        strSql = strSql & vbCrLf & " AND dd_ymd = '" & jyR.Ymd & "' "
        strSql = strSql & vbCrLf & " AND dd_gubun = 'B' "  '지원실 진료 
        strSql = strSql & vbCrLf & " AND dd_code = '" & jyR.ysCode & "' "
        ' mIlto comes from the Dup column, which holds the sequence that separates repeated
        ' entries of the same code on one visit.
        strSql = strSql & vbCrLf & " AND dd_seq = " & jyR.mIlto & " "

        DpExecute(myCon, strSql, New With {.yewe = If(jyR.Wecode, ""), .yongbup = If(jyR.Yongbup, "")}, WSREC.DBDir)


    End Sub
    ''' <summary>
    ''' Keeps jyreduce in step with an hCode "03" entry's dose change. A lowered Ilto is upserted
    ''' with old and new values, a raised Ilto deletes the record, and an unchanged Ilto writes
    ''' nothing.
    ''' </summary>
    Sub jyReduceInsert(ByVal jyAuto As Double, ByVal Ymd As String, ByVal DbName As String, ByVal DocId As String)
        Dim mSql As String
        mSql = String.Format(" SELECT jy_auto, jy_jrauto, jy_ymd, jy_ilto, jy_haesu, jy_yongbup,
             jy_oilto, jy_ohaesu, jy_oyongbup, jy_docuser FROM jy{0}
             WHERE jy_auto = @jyauto AND jy_hcode = '03' ", Strings.Left(Ymd, 6))
        Dim dao As IEnumerable(Of pelnodexModels.Jinryo.Jy) = DpQuery(Of pelnodexModels.Jinryo.Jy)(myCon, mSql, New With {.jyauto = jyAuto}, DbName)
        Dim res As pelnodexModels.Jinryo.Jy
        For Each res In dao
            ' A negative difference means the dose went up. For example, Oilto 2 and Ilto 3 give
            ' -1, so any earlier reduction record for this entry is removed.
            If res.Oilto - res.Ilto < 0 Then
                mSql = String.Format(" DELETE FROM jyreduce
                 WHERE jyr_jrauto = {0}
                 AND jyr_jyauto = {1} ", res.Jrauto, jyAuto)
                DpExecute(myCon, mSql, Nothing, DbName)
                Continue For
            End If
            ' Exit Sub ends the whole method, not just this iteration, so any later rows returned
            ' by the query are not processed.
            If res.Oilto - res.Ilto = 0 Then Exit Sub
            ' When no ordering user is recorded, the current user is saved as jyr_user.
            If res.Docuser = "" Then res.Docuser = DocId
            ' jyr_auto is inserted as NULL so the server assigns it. ON DUPLICATE KEY UPDATE turns
            ' a clash on a unique key into an update of the existing record. For example, Oilto 3
            ' and Ilto 2 store 3 as jyr_oilto and 2 as jyr_ilto.
            mSql = String.Format(" INSERT INTO jyreduce (
               jyr_auto, jyr_jrauto, jyr_jyauto, jyr_ymd, jyr_ilto, jyr_haesu, jyr_yongbup,
               jyr_oilto, jyr_ohaesu, jyr_oyongbup, jyr_user, jyr_date) VALUES (
               NULL, {0}, {1}, '{2}', {3}, {4}, @yongbup,
               {6}, {7}, @oyongbup, @docuser, DATE_FORMAT(now(),'%Y%m%d%H%i%s'))
               ON DUPLICATE KEY UPDATE
               jyr_jrauto = VALUES(jyr_jrauto),
               jyr_jyauto = VALUES(jyr_jyauto),
               jyr_ymd = VALUES(jyr_ymd), 
               jyr_ilto = VALUES(jyr_ilto), 
               jyr_haesu = VALUES(jyr_haesu), 
               jyr_yongbup = VALUES(jyr_yongbup),
               jyr_oilto = VALUES(jyr_oilto), 
               jyr_ohaesu = VALUES(jyr_ohaesu), 
               jyr_oyongbup = VALUES(jyr_oyongbup), 
               jyr_user = VALUES(jyr_user), 
               jyr_date = VALUES(jyr_date) ",
                res.Jrauto, jyAuto, res.Ymd, res.Ilto, res.Haesu, res.Yongbup,
                res.Oilto, res.Ohaesu, res.Oyongbup, res.Docuser)
            DpExecute(myCon, mSql, New With {.yongbup = If(res.Yongbup, ""), .oyongbup = If(res.Oyongbup, ""), .docuser = If(res.Docuser, "")}, DbName)
        Next
    End Sub
    ''' <summary>
    ''' Cancels one row everywhere it was copied. Every statement is attempted even if an earlier
    ''' one fails, because errors are ignored until the final On Error GoTo 0.
    ''' </summary>
    Private Sub deletedUpdate(ByVal jyR As jyRecord, ByVal jyTbl As String, ByVal jiTbl As String,
                            ByVal syTbl As String, ByVal chTbl As String, ByVal laTbl As String, ByVal ddTbl As String)
        Dim strSql, dcPickup As String

        On Error Resume Next
        If Trim(Weibgu) = "1" And UCase(WSREC.Setup204) = "Y" Then         '지원실 미전송은 자보만....
            strSql = " UPDATE " & jiTbl & " SET "
            strSql = strSql & vbCrLf & " jy_dc = '1', "
            strSql = strSql & vbCrLf & " jy_dcdate = DATE_FORMAT(now(),'%Y%m%d%H%i%s'), "
            strSql = strSql & vbCrLf & " jy_dcuser = '" & nusrR.ID & "' "
            strSql = strSql & vbCrLf & " WHERE jy_jrauto = " & jyR.jrAuto & " "
            strSql = strSql & vbCrLf & " AND jy_auto = " & jyR.Auto & " "
            strSql = strSql & vbCrLf & " AND jy_dc <> '1' "

            My_EXECUTE(myCon, strSql, dbName)

        Else
            ' Stays 0 unless the row is bCode "01" or "04" on the main side. The ptlist and
            ' ptprogress updates below match on it.
            Dim CaAuto As Integer = 0

            If tHanbang = False Then
                Select Case Trim(jyR.bCode)
                    Case "01"
                        CaAuto = clsJiwon.YakGuk.GetChAutoFromJoje(chTbl, jyR.jrAuto, jyR.Auto, jyR.bCode, tHanbang)
                        If CaAuto > 0 Then
                            ' A pharmacy row linked to a support entry gets a "DC" outage using
                            ' the original Ilto and Haesu and the current Chongto.
                            clsJiwon.YakGuk.DCOutageSetting(chTbl, CaAuto, "DC", jyR.oIlto, jyR.oHaesu, jyR.Chongto)

                        End If
                    Case "04"
                        '치료실...
                        CaAuto = clsJiwon.GetChAuto(chTbl, jyR.jrAuto, jyR.Auto, jyR.bCode, tHanbang)

                End Select
            End If

            strSql = " UPDATE " & chTbl & " SET "
            strSql = strSql & vbCrLf & " ch_dc = '1' "
            strSql = strSql & vbCrLf & " WHERE ch_jrauto = " & jyR.jrAuto & " "
            strSql = strSql & vbCrLf & " AND ch_jyauto = " & jyR.Auto & " "
            strSql = strSql & vbCrLf & " AND ch_gubun = '" & jyR.bCode & "' "

            My_EXECUTE(myCon, strSql, WSREC.DBDir)

            If tHanbang = False Then
                Select Case Trim(jyR.bCode)
                    Case "03"
                        strSql = " UPDATE " & laTbl & " SET "
                        strSql = strSql & vbCrLf & " la_dc = '1' "
                        strSql = strSql & vbCrLf & " WHERE la_jyauto = " & jyR.Auto & " "
                        ' Chart and date are matched by position inside la_key: eight characters
                        ' from position 6, and eight from position 21.
                        strSql = strSql & vbCrLf & " AND MID(la_key, 6, 8) = '" & jyR.Chart & "' "
                        strSql = strSql & vbCrLf & " AND MID(la_key, 21, 8) = '" & jyR.Ymd & "' "

                        My_EXECUTE(myCon, strSql, WSREC.DBDir)

                    Case "04"
                        '치료실...
                        strSql = " UPDATE ptlist SET "
                        strSql = strSql & vbCrLf & " pl_dc = '1' "
                        strSql = strSql & vbCrLf & " WHERE pl_chauto = " & CaAuto & " "
                        strSql = strSql & vbCrLf & " AND pl_ymd = '" & jyR.Ymd & "' "

                        My_EXECUTE(myCon, strSql, WSREC.DBDir)

                        strSql = " UPDATE ptprogress SET "
                        strSql = strSql & vbCrLf & " pp_dc = '1', "
                        strSql = strSql & vbCrLf & " pp_dcdate = DATE_FORMAT(now(),'%Y%m%d%H%i%s'), "
                        strSql = strSql & vbCrLf & " pp_dcuser = '" & nusrR.ID & "' "
                        strSql = strSql & vbCrLf & " WHERE pp_chauto = " & CaAuto & " "
                        strSql = strSql & vbCrLf & " AND pp_ymd = '" & jyR.Ymd & "' "

                        My_EXECUTE(myCon, strSql, WSREC.DBDir)

                    Case "05", "09"
                        strSql = " UPDATE breport SET "
                        strSql = strSql & vbCrLf & " bre_dc = '1' "
                        strSql = strSql & vbCrLf & " WHERE bre_jrauto = " & jyR.jrAuto & " "
                        strSql = strSql & vbCrLf & " AND bre_ymd = '" & jyR.Ymd & "' "
                        strSql = strSql & vbCrLf & " AND bre_jyauto = " & jyR.Auto

                        My_EXECUTE(myCon, strSql, WSREC.DBDir)


                End Select
            End If

            ' Detail rows in fd are deleted, not flagged, for hCode "02" with an mCode starting
            ' "9".
            If Trim(jyR.hCode) = "02" And Strings.Left(jyR.mCode, 1) = "9" Then
                strSql = " DELETE FROM fd "
                strSql = strSql & vbCrLf & " WHERE fd_jyauto = " & jyR.Auto & " "
                strSql = strSql & vbCrLf & " AND fd_chart = '" & jyR.Chart & "' "
                strSql = strSql & vbCrLf & " AND fd_ymd = '" & jyR.Ymd & "' "

                My_EXECUTE(myCon, strSql, WSREC.DBDir)

            End If
            ' bloodout rows are flagged only for hCode "08" with mCode 30, 31 or 32. The date is
            ' matched inside bo_key the same way as la_key.
            If Trim(jyR.hCode) = "08" And (Trim(jyR.mCode) = "30" Or Trim(jyR.mCode) = "31" Or Trim(jyR.mCode) = "32") Then
                strSql = " UPDATE bloodout SET "
                strSql = strSql & vbCrLf & " bo_dc = '1' "
                strSql = strSql & vbCrLf & " WHERE bo_jrauto = " & jyR.jrAuto & " "
                strSql = strSql & vbCrLf & " AND MID(bo_key, 21, 8) = '" & jyR.Ymd & "' "
                strSql = strSql & vbCrLf & " AND bo_jyauto = " & jyR.Auto & " "

                My_EXECUTE(myCon, strSql, WSREC.DBDir)
            End If

            ' The sy row is stamped with deletion time and user rather than removed. DATE_FORMAT
            ' gives a yyyyMMddHHmmss string.
            strSql = " UPDATE " & syTbl & " SET "
            strSql = strSql & vbCrLf & " sy_deletetime = DATE_FORMAT(now(),'%Y%m%d%H%i%s'), "
            strSql = strSql & vbCrLf & " sy_deleteuser = '" & nusrR.ID & "' "
            strSql = strSql & vbCrLf & " WHERE sy_jyauto = " & jyR.Auto & " "

            My_EXECUTE(myCon, strSql, dbName)

            strSql = " UPDATE " & jyTbl & " SET "
            strSql = strSql & vbCrLf & " jy_dc = '1', "
            strSql = strSql & vbCrLf & " jy_dcdate = DATE_FORMAT(now(),'%Y%m%d%H%i%s'), "
            strSql = strSql & vbCrLf & " jy_dcuser = '" & nusrR.ID & "' "
            strSql = strSql & vbCrLf & " WHERE jy_jrauto = " & jyR.jrAuto & " "
            strSql = strSql & vbCrLf & " AND jy_auto = " & jyR.Auto & " "
            ' The jy_dc <> '1' guard keeps a second cancel from overwriting the first cancel's
            ' time and user.
            strSql = strSql & vbCrLf & " AND jy_dc <> '1' "

            My_EXECUTE(myCon, strSql, dbName)

            If Trim(Weibgu) = "1" Then
                strSql = " UPDATE " & If(tHanbang, "hmd", "md") & " SET "
                strSql = strSql & vbCrLf & " md_dc = '1' "
                ' The md update is limited to saup codes 01 through 04.
                strSql = strSql & vbCrLf & " WHERE md_saup IN ( '01', '02', '03', '04' ) "
                strSql = strSql & vbCrLf & " AND md_jyauto = " & jyR.Auto & " "
                strSql = strSql & vbCrLf & " AND md_chart = '" & jyR.Chart & "' "
                strSql = strSql & vbCrLf & " AND md_ymd = '" & jyR.Ymd & "' "
                strSql = strSql & vbCrLf & " AND md_yscode = '" & jyR.ysCode & "' "

                My_EXECUTE(myCon, strSql, WSREC.DBDir)

            End If


        End If

        ' On both paths the detail row is deleted, using the same keys that changeUpdate uses to
        ' update it.
        strSql = " DELETE FROM " & ddTbl & " "
        strSql = strSql & vbCrLf & " WHERE dd_saup = '" & jyR.Saup & "' "
        strSql = strSql & vbCrLf & " AND dd_weibgu = '" & jyR.Weibgu & "' "
        strSql = strSql & vbCrLf & " AND dd_chart = '" & jyR.Chart & "' "
        strSql = strSql & vbCrLf & " AND dd_yuhyung = '" & jyR.Yuhyung & "' "
        strSql = strSql & vbCrLf & " AND dd_jinchal = '" & jyR.Jinchal & "' "
        strSql = strSql & vbCrLf & " AND dd_ymd = '" & jyR.Ymd & "' "
        strSql = strSql & vbCrLf & " AND dd_gubun = 'B' "
        strSql = strSql & vbCrLf & " AND dd_code = '" & jyR.ysCode & "' "
        strSql = strSql & vbCrLf & " AND dd_seq = " & jyR.mIlto & " "

        My_EXECUTE(myCon, strSql, WSREC.DBDir)

        ' A non-empty result from jrDCPickupedSeek is saved back to the visit row of the same
        ' month's jr table.
        dcPickup = clsPA.jrDCPickupedSeek(tHanbang, dbName, jyR.jrAuto, jyR.Ymd)
        If dcPickup <> "" Then clsPA.JrDCPickUpSave(jyR.jrAuto, dcPickup, "jr" & Strings.Left(jyR.Ymd, 6), dbName)

        On Error GoTo 0

    End Sub
    ''' <summary>
    ''' Checks a just-finished Ilto or D edit. If a dispensed pharmacy row was raised, the user is
    ''' told and the cell is reset to the value it was loaded with. The check is skipped for the
    ''' alternate variant and under the Setup204 rule.
    ''' </summary>
    Private Sub sprCode_EditModeOff(sender As Object, e As EventArgs) Handles sprCode.EditModeOff
        If tHanbang Then Exit Sub

        '지원실 미전송은 엑스선의 경우 중간에서 변경할 수 없도록 한다.
        If Trim(Weibgu) = "1" And UCase(WSREC.Setup204) = "Y" Then Exit Sub         '지원실 미전송은 자보만....

        With sprCode.ActiveSheet

            Dim iRow As Integer = .ActiveRowIndex
            Dim iCol As Integer = .ActiveColumnIndex


            If iCol <> .Columns("일투").Index And iCol <> .Columns("D").Index Then Exit Sub
            Dim jyR As New jyRecord

            spreadToStructure(iRow, jyR)

            ' Only department "01" rows go through the JojeChk check.
            If jyR.bCode <> "01" Then Exit Sub

            ' Lowering the value is always allowed; only an increase on a dispensed item is
            ' reverted.
            If clsJiwon.YakGuk.JojeChk(jyR.ysCode, jyR.jrAuto, jyR.Auto, jyR.Chart, jyR.Ymd, False, "01", 0, 0, False) Then
                If iCol = .Columns("일투").Index AndAlso jyR.oIlto < jyR.Ilto Then
                    Msg("이미 조제완료된 건입니다. 값을 증가할 수 없습니다.!!", MessageBoxButtons.OK, 1, "")
                    .Cells(iRow, .Columns("일투").Index).Value = jyR.oIlto
                ElseIf iCol = .Columns("D").Index AndAlso jyR.oHaesu < jyR.Haesu Then
                    Msg("이미 조제완료된 건입니다. 값을 증가할 수 없습니다.!!", MessageBoxButtons.OK, 1, "")
                    .Cells(iRow, .Columns("D").Index).Value = jyR.oHaesu
                End If
            End If

        End With
    End Sub
    ''' <summary>
    ''' When the cancel box is ticked on a pharmacy row, the tick is undone if NimsExists finds a
    ''' completed report.
    ''' </summary>
    Private Sub sprCode_ButtonClicked(sender As Object, e As EditorNotifyEventArgs) Handles sprCode.ButtonClicked
        If tHanbang Then Exit Sub
        '지원실 미전송은 엑스선의 경우 중간에서 변경할 수 없도록 한다.
        If Trim(Weibgu) = "1" And UCase(WSREC.Setup204) = "Y" Then Exit Sub         '지원실 미전송은 자보만....

        With sprCode.ActiveSheet
            If e.Column <> .Columns("C").Index Then Exit Sub

            ' An unticked box needs no check, so only a tick goes on to the lookup.
            Select Case .Cells(e.Row, e.Column).Value
                Case False
                    Exit Sub

                Case Else
                    Dim jyR As New jyRecord

                    spreadToStructure(e.Row, jyR)

                    If jyR.bCode <> "01" Then Exit Sub

                    If NimsExists(jyR) Then
                        .Cells(e.Row, e.Column).Value = False
                        Exit Sub
                    End If


            End Select
        End With

    End Sub

    ''' <summary>
    ''' Returns True, after a message, when nimsEndExist finds the entry. It builds its own database
    ''' name from the row's Saup instead of using the form's dbName.
    ''' </summary>
    Private Function NimsExists(ByVal jyR As jyRecord) As Boolean
        Dim DbName As String = WSREC.JinryoDir & jyR.Saup
        Dim jyTbl As String = "jy" & Strings.Left(jyR.Ymd, 6)

        NimsExists = False

        If clsJiwon.YakGuk.nimsEndExist(DbName, jyTbl, "", "", "", "", "", "", False, jyR.Auto) Then
            Msg("마약류통합관리시스템 투약보고된 데이터입니다. 삭제가 불가능합니다.", MessageBoxButtons.OK, 1, "")
            Return True
        End If

    End Function
    ''' <summary>
    ''' Writes one record into a sheet row. It stores the record in column 0's Tag for allChecked
    ''' and CellClick. The hidden "o" columns get the same values as the visible ones, so the row
    ''' counts as unchanged until the user edits it.
    ''' </summary>
    Private Sub spreadInsert(ByVal Row As Integer, ByVal jyR As jyRecord)
        With sprCode.ActiveSheet
            CellX(sprCode.ActiveSheet, Row, 0).Tag = jyR
            ' Ymd is converted to a number and formatted as "0000-00-00", so an eight-digit key
            ' shows with dashes.
            CellX(sprCode.ActiveSheet, Row, "진료일자").Value = Format(myVal(jyR.Ymd), "0000-00-00")
            ' The cell text is the room code, a space, then the name from doctorNameSeek;
            ' spreadToStructure reads back the first two characters.
            CellX(sprCode.ActiveSheet, Row, "진료실").Value = Trim(jyR.Jinchal) & " " & doctorNameSeek(jyR.Jinchal, jyR.Ymd)
            CellX(sprCode.ActiveSheet, Row, "G").Value = Trim(jyR.Gu)
            CellX(sprCode.ActiveSheet, Row, "예").Value = Trim(jyR.Wecode)
            CellX(sprCode.ActiveSheet, Row, "일투").Value = jyR.Ilto
            CellX(sprCode.ActiveSheet, Row, "D").Value = jyR.Haesu
            CellX(sprCode.ActiveSheet, Row, "총투").Value = jyR.Chongto
            CellX(sprCode.ActiveSheet, Row, "용법").Value = jyR.Yongbup

            ' The 검 cell is set only to True. Rows come from a freshly cleared sheet, so rows that
            ' are not "Y" keep the empty default.
            If Trim(jyR.gsChk) = "Y" Then CellX(sprCode.ActiveSheet, Row, "검").Value = True

            CellX(sprCode.ActiveSheet, Row, "Dup").Value = jyR.mIlto
            CellX(sprCode.ActiveSheet, Row, "항").Value = Trim(jyR.hCode)
            CellX(sprCode.ActiveSheet, Row, "목").Value = Trim(jyR.mCode)
            CellX(sprCode.ActiveSheet, Row, "전송").Value = Trim(jyR.Send)
            CellX(sprCode.ActiveSheet, Row, "부서").Value = Trim(jyR.bCode)
            CellX(sprCode.ActiveSheet, Row, "세부").Value = Trim(jyR.jCode)
            CellX(sprCode.ActiveSheet, Row, "jrAuto").Value = jyR.jrAuto
            CellX(sprCode.ActiveSheet, Row, "jyAuto").Value = jyR.Auto
            CellX(sprCode.ActiveSheet, Row, "oGu").Value = Trim(jyR.Gu)
            CellX(sprCode.ActiveSheet, Row, "oWecode").Value = Trim(jyR.Wecode)
            CellX(sprCode.ActiveSheet, Row, "oIlto").Value = jyR.Ilto
            CellX(sprCode.ActiveSheet, Row, "oHaesu").Value = jyR.Haesu
            CellX(sprCode.ActiveSheet, Row, "oYongbup").Value = jyR.Yongbup


            ' An Etc18 value of "1" locks the row with the same olive colour used for completed
            ' reports.
            If Trim(jyR.Etc18) = "1" Then
                CellX(sprCode.ActiveSheet, Row, 0, Row, .ColumnCount - 1).ForeColor = Color.Olive
                CellX(sprCode.ActiveSheet, Row, 0, Row, .ColumnCount - 1).Locked = True
            End If
        End With

    End Sub
    ''' <summary>
    ''' Loads trust rows for the chart and code in one query over the whole range. Each trust entry
    ''' is joined to its ys row and to the jk row with the latest jk_ymd on or before the treatment
    ''' date. Returns False when nothing matches, so firstSetting fails.
    ''' </summary>
    Private Function ysTrustList() As Boolean
        Dim tTbl As DataTable
        Dim strSql As String

        Dim jyStruct As jyRecord
        Dim sprRow As Integer = -1


        sprCode.ActiveSheet.RowCount = 0

        strSql = " SELECT * 
      FROM trustlist
      INNER JOIN trusttreatment ON ( tl_auto = tt_tlauto AND tl_ymd = tt_ymd )
      LEFT JOIN ys ON ( tt_yscode = ys_code )
      LEFT JOIN jk ON ( ys_code = jk_code AND jk_ymd = ( SELECT jk_ymd FROM jk WHERE jk_code = tt_yscode AND jk_ymd <= tt_ymd ORDER BY jk_ymd DESC LIMIT 1 ) )
      WHERE tl_saup = '" & Saup & "' 
      AND tl_chart = '" & Chart & "' 
      And tl_yuhyung = '" & Yuhyung & "'
      AND tt_yscode = '" & ysCode & "'
      And tl_ymd >= '" & Symd & "'
      AND tl_ymd <= '" & Eymd & "'
      And tl_dc <> '1' 
      AND tt_dc <> '1' 
      ORDER BY tt_dup ASC "

        ' The query runs against the current dbName, which this path does not set.
        tTbl = My_SELECT(myCon, strSql, dbName)

        If tTbl.Rows.Count < 1 Then
            tTbl.Dispose()
            tTbl = Nothing
            Return False
        End If

        ' The row count is set exactly once, since all rows arrive together.
        sprCode.ActiveSheet.RowCount = tTbl.Rows.Count
        For Each dR As DataRow In tTbl.Rows
            jyStruct = jyRecordSettingFromTrust(dR)

            sprRow += 1
            Call spreadInsert(sprRow, jyStruct)
        Next

        tTbl.Dispose()
        tTbl = Nothing

        Return True

    End Function
    ''' <summary>
    ''' Maps a joined trust row to a jyRecord. tt_auto and tl_auto go into Auto and jrAuto, and the
    ''' trust save uses them as tt_auto and tt_tlauto keys.
    ''' </summary>
    Private Function jyRecordSettingFromTrust(ByVal dR As DataRow) As jyRecord
        Dim jyR As New jyRecord

        With jyR
            .Initialize()

            .isTrust = True
            .Auto = dR("tt_auto")
            .jrAuto = dR("tl_auto")

            .Saup = Trim(Saup)
            .Weibgu = "1"
            .Chart = Trim(Chart)
            .Yuhyung = Trim(Yuhyung)
            .Jinchal = Trim(dR("tl_jinchal") & "")
            .Ymd = Trim(dR("tl_ymd") & "")
            .Dup = dR("tt_dup")
            .ysCode = Trim(dR("tt_yscode") & "")
            .yCode = Trim(dR("jk_ycode") & "")

            ' Trust rows have no Wecode of their own; "*" is stored for every row, and the trust
            ' check in codeChangeCheck does not compare it.
            .Wecode = "*"
            .Gu = Trim(dR("tt_gu") & "")
            Select Case UCase(.Gu)
                Case "1", "2", "3", "5", "6", "7", "8", "9", "A", "B", "D", "E"
                Case Else
                    .Gu = ""
            End Select

            .Danga = dR("tt_danga")
            ' Codes 8 and 9 carry no unit price, so Danga is zeroed after the Gu list check.
            Select Case UCase(.Gu)
                Case "8", "9"
                    .Danga = 0
            End Select

            .Ilto = dR("tt_ilto")
            .Haesu = dR("tt_haesu")
            .Htoyak = dR("tt_htoyak")
            .Chongto = dR("tt_chongto")
            .hCode = Trim(dR("tt_hcode") & "")
            .mCode = Trim(dR("tt_mcode") & "")


            ' tt_dup also goes into mIlto, matching what the Dup column shows for entries from the
            ' monthly tables.
            .mIlto = dR("tt_dup")

        End With

        Return jyR

    End Function
    ''' <summary>
    ''' Trust counterpart of jinryoSave. Ticked rows are cancelled in trusttreatment and changed
    ''' rows are updated there. Once the sheet has rows, it always returns True.
    ''' </summary>
    Private Function trustSave() As Boolean
        Dim myCnt As Integer = 0

        Dim jyR As New jyRecord

        If Trim(ysCode) = "" Then Return False

        With sprCode.ActiveSheet
            If .GetLastNonEmptyRow(NonEmptyItemFlag.Data) < 0 Then Return False

            Dim lastRow = .GetLastNonEmptyRow(NonEmptyItemFlag.Data)

            For myCnt = 0 To lastRow
                Application.DoEvents()
                jyR.Initialize()

                ' spreadToStructure always returns True, so every row up to the last non-empty one
                ' is processed.
                If spreadToStructure(myCnt, jyR) = False Then Continue For

                If Trim(jyR.DC) = "1" Then
                    deletedUpdateTrust(jyR)

                Else

                    If codeChangeCheck(jyR) Then
                        Call changeUpdateTrust(jyR)
                    End If
                End If

            Next
        End With
        Return True
    End Function
    ''' <summary>
    ''' Flags the trust entry as cancelled with time and user. The tt_dc guard keeps an earlier
    ''' cancel's stamp, and any error is ignored.
    ''' </summary>
    Private Sub deletedUpdateTrust(ByVal jyR As jyRecord)
        Dim strSql As String

        On Error Resume Next

        strSql = " UPDATE trusttreatment SET "
        strSql = strSql & vbCrLf & " tt_dc = '1', "
        strSql = strSql & vbCrLf & " tt_dcdate = DATE_FORMAT(now(),'%Y%m%d%H%i%s'), "
        strSql = strSql & vbCrLf & " tt_dcuser = '" & nusrR.ID & "' "
        strSql = strSql & vbCrLf & " WHERE tt_tlauto = " & jyR.jrAuto & " "
        strSql = strSql & vbCrLf & " AND tt_auto = " & jyR.Auto & " "
        strSql = strSql & vbCrLf & " AND tt_dc <> '1' "

        My_EXECUTE(myCon, strSql, dbName)

        On Error GoTo 0

    End Sub
    ''' <summary>
    ''' Updates only Gu, Ilto, Haesu and Chongto. The entry is matched by list key, entry key and
    ''' date.
    ''' </summary>
    Private Sub changeUpdateTrust(ByVal jyR As jyRecord)
        Dim strSql As String

        strSql = " UPDATE trusttreatment SET "
        strSql = strSql & vbCrLf & " tt_gu = '" & jyR.Gu & "', "
        strSql = strSql & vbCrLf & " tt_ilto = " & jyR.Ilto & ", "
        strSql = strSql & vbCrLf & " tt_haesu = " & jyR.Haesu & ", "
        strSql = strSql & vbCrLf & " tt_chongto = " & jyR.Chongto & " "
        strSql = strSql & vbCrLf & " WHERE tt_tlauto = " & jyR.jrAuto & " "
        strSql = strSql & vbCrLf & " AND tt_auto = " & jyR.Auto & " "
        strSql = strSql & vbCrLf & " AND tt_ymd = '" & jyR.Ymd & "' "

        My_EXECUTE(myCon, strSql, dbName)

    End Sub
End Class
