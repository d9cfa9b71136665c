' Lets the user look up request records for one business number, one of two option categories and
' a range of end dates, and shows them in a master sheet with each record's code lines in a detail
' sheet. The form's owner calls firstSetting before use, and the search button runs listLoad. Each
' master row keeps its record in the row Tag, and that Tag is the key to the later detail, delete
' and export actions. All data comes from My_SELECT over the shared connection.
Imports pelnodexModCommon.modCommon
Imports pelnodexModCommon.csCombo
Imports pelnodexModComSpread.modComSpread
Imports pelnodexCalculateStructure.clsCalculateStructure

Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread
Imports pelnodexVarSetup.clsVarSetup

Public Class frmSjReqList

#Region "변수선언"
    Friend CurrentUser As userRecord

#End Region
    ''' <summary>
    ''' Returns False when the business combo has no values to offer; the date pickers are set only
    ''' once the combo is filled.
    ''' </summary>
    Public Function firstSetting() As Boolean
        If saupComboSet(cmbSaup) = False Then Return False
        SpreadSetCursor(Me)

        dtpSymd.Value = Format(Now, "yyyy-MM-dd")
        dtpEymd.Value = Format(Now, "yyyy-MM-dd")

        Return True
    End Function
    ''' <summary>
    ''' Each distinct doctor_saup value becomes one item: the raw value is the item value that
    ''' SelectedValue later reads, and the label adds a suffix. The first item is selected by its
    ''' text.
    ''' </summary>
    Private Function saupComboSet(cmbSaup As DevComponents.DotNetBar.Controls.ComboBoxEx) As Boolean
        cmbSaup.Items.Clear()

        Dim sSql As String
        sSql = " SELECT DISTINCT doctor_saup FROM doctor
                ORDER BY doctor_saup ASC "
        Dim rs As DataTable = My_SELECT(myCon, sSql, WSREC.DBDir)

        If rs.Rows.Count < 1 Then
            rs.Dispose()
            rs = Nothing
            Return False
        End If

        For Each r As DataRow In rs.Rows
            Dim sSaup As String = Trim(r!doctor_saup & "")
            ItemsAdd(cmbSaup, sSaup & " 사업자", sSaup)
        Next

        rs.Dispose()
        rs = Nothing

        cmbSaup.Text = (cmbSaup.Items(0).ToString())

        Return True
    End Function
    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub frmSjReqList_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub btnSeek_Click(sender As Object, e As EventArgs) Handles btnSeek.Click
        listLoad()
    End Sub

    ''' <summary>
    ''' A business value whose Val is below 1 (zero or non-numeric) stops the search with no
    ''' message.
    ''' </summary>
    Private Sub listLoad()

        Dim sSaup As String = SelectedValue(cmbSaup)
        If Val(sSaup) < 1 Then Exit Sub

        Dim weibgu As String = "2"
        If optIb.Checked = True Then weibgu = "1"

        ' Dates become yyyyMMdd strings, so comparing them as strings gives the same order as
        ' comparing the dates.
        Dim sSymd As String = Format(dtpSymd.Value, "yyyyMMdd")
        Dim sEymd As String = Format(dtpEymd.Value, "yyyyMMdd")

        If Trim(sSymd) > Trim(sEymd) Then
            Msg("시작일자가 종료일자보다 큽니다.!!")
            Exit Sub
        End If

        ' Both sheets are emptied before the query, so code lines from an earlier pick never stay
        ' on screen beside a new list.
        With sprList.ActiveSheet
            If .RowCount > 0 Then .RemoveRows(0, .RowCount)
            .RowCount = 0
        End With
        srclClear()


        sjReqListLoad(sSaup, weibgu, sSymd, sEymd)

    End Sub
    Private Sub srclClear()
        With sprCodeList.ActiveSheet
            If .RowCount > 0 Then .RemoveRows(0, .RowCount)
            .RowCount = 0
        End With
    End Sub

    ''' <summary>
    ''' Only the end date (srl_eymd) is checked against the range, and rows whose srl_dc is '1' are
    ''' left out. Quotes and backslashes in the business value are doubled before it goes into the
    ''' SQL; the other values come from fixed strings or formatted dates.
    ''' </summary>
    Private Sub sjReqListLoad(Saup As String, Weibgu As String, Symd As String, Eymd As String)
        Dim srlR As New sjReqListRecord

        Dim sSql As String = " SELECT * FROM sjreqlist
            WHERE srl_saup = '" & Replace(Replace(Saup, "\", "\\"), "'", "''") & "' 
            AND srl_weibgu = '" & Weibgu & "' 
            AND srl_eymd >= '" & Symd & "' 
            AND srl_eymd <= '" & Eymd & "' 
            AND srl_dc <> '1'
            ORDER BY srl_eymd ASC, srl_number ASC "
        Dim rs As DataTable = My_SELECT(myCon, sSql, WSREC.DBDir)
        If rs.Rows.Count < 1 Then
            rs.Dispose()
            rs = Nothing
            Exit Sub
        End If

        ' Rows are added up front so that srlSpreadInsert can fill them one after another.
        sprList.ActiveSheet.RowCount = rs.Rows.Count

        For Each r As DataRow In rs.Rows
            srlR.dataReadFromDr(r)
            srlSpreadInsert(srlR)
        Next

        rs.Dispose()
        rs = Nothing
    End Sub


    ''' <summary>
    ''' The target row is the one after the last row holding data, so the first call on an empty
    ''' sheet writes row 0 and each later call writes the next row. The Tag keeps the record for
    ''' srlSpreadToStructure.
    ''' </summary>
    Private Sub srlSpreadInsert(osrlR As sjReqListRecord)
        Dim oSheet As SheetView = sprList.ActiveSheet
        Dim nRow As Integer = oSheet.GetLastNonEmptyRow(NonEmptyItemFlag.Data) + 1
        oSheet.Rows(nRow).Tag = osrlR

        CellX(oSheet, nRow, "일련번호").Value = osrlR.Number
        CellX(oSheet, nRow, "시작일자").Value = Dtrim(osrlR.Symd)
        CellX(oSheet, nRow, "종료일자").Value = Dtrim(osrlR.Eymd)
        CellX(oSheet, nRow, "차트번호").Value = Trim(osrlR.Chart)
        CellX(oSheet, nRow, "유형").Value = Trim(osrlR.Yuhyung)
        CellX(oSheet, nRow, "수진자명").Value = Trim(osrlR.Suname)
        CellX(oSheet, nRow, "성").Value = Trim(osrlR.Sex)
        CellX(oSheet, nRow, "생년월일").Value = Dtrim(osrlR.birthDay)
    End Sub

    Private Sub srclSpreadInsert(osrclR As sjReqCodeListRecord)
        Dim oSheet As SheetView = sprCodeList.ActiveSheet
        Dim nRow As Integer = oSheet.GetLastNonEmptyRow(NonEmptyItemFlag.Data) + 1
        oSheet.Rows(nRow).Tag = osrclR

        CellX(oSheet, nRow, "약수가코드").Value = osrclR.ysCode
        CellX(oSheet, nRow, "전산코드").Value = osrclR.yCode
        CellX(oSheet, nRow, "코드명칭").Value = osrclR.ysName
        CellX(oSheet, nRow, "급여").Value = osrclR.Gu
        ' With the "#,###" pattern a zero amount shows as an empty cell, not "0".
        CellX(oSheet, nRow, "단가").Value = Format(osrclR.Danga, "#,###")
        ' Daily dose shows two to four decimals, e.g. 1.5 gives "1.50" and 0.125 gives ".125".
        CellX(oSheet, nRow, "일투").Value = Format(osrclR.Ilto, "#,###.00##")
        CellX(oSheet, nRow, "총투").Value = Format(osrclR.Chongto, "#,###")
        CellX(oSheet, nRow, "금액").Value = Format(osrclR.Kumak, "#,###")
        CellX(oSheet, nRow, "본인부담금").Value = Format(osrclR.bonKumak, "#,###")
        CellX(oSheet, nRow, "공단부담금").Value = Format(osrclR.chungKumak, "#,###")

        CellX(oSheet, nRow, "전액본인부담").Value = Format(osrclR.allKumak, "#,###")
        CellX(oSheet, nRow, "비급여").Value = Format(osrclR.bigupKumak, "#,###")
        CellX(oSheet, nRow, "본인부담총액").Value = Format(osrclR.bonTotal, "#,###")
        CellX(oSheet, nRow, "시작일자").Value = Dtrim(osrclR.Symd)
        CellX(oSheet, nRow, "종료일자").Value = Dtrim(osrclR.Eymd)
    End Sub


    Private Sub sprList_CellClick(sender As Object, e As CellClickEventArgs) Handles sprList.CellClick
        ' Header clicks are ignored. A right click makes its row active and opens the menu, and
        ' delete and export then act on the sheet's active row.
        If e.ColumnHeader = True Then Exit Sub

        If e.Button = Windows.Forms.MouseButtons.Right Then
            sprList.ActiveSheet.SetActiveCell(e.Row, e.Column)
            ctmsMenu.Show(Windows.Forms.Cursor.Position)
        Else
            ' A left click reads the record from the row Tag and loads its code lines by the
            ' record's Auto key.
            Dim osrlR As New sjReqListRecord
            If srlSpreadToStructure(e.Row, osrlR) = True Then
                srclReadFromAuto(osrlR.Auto)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The detail sheet is cleared first, so a record with no code lines leaves it empty. Rows with
    ''' srcl_dc '1' are skipped and the rest are kept in srcl_seq order.
    ''' </summary>
    Private Sub srclReadFromAuto(srlAuto As Double)
        Dim srclR As New sjReqCodeListRecord
        srclClear()

        Dim sSql As String = " SELECT * FROM sjreqcodelist
            WHERE srcl_srlauto = " & srlAuto & "
            AND srcl_dc <> '1'
            ORDER BY srcl_seq ASC "
        Dim rs As DataTable = My_SELECT(myCon, sSql, WSREC.DBDir)
        If rs.Rows.Count < 1 Then
            rs.Dispose()
            rs = Nothing
            Exit Sub
        End If

        sprCodeList.ActiveSheet.RowCount = rs.Rows.Count

        For Each r As DataRow In rs.Rows
            srclR.dataReadFromDr(r)
            srclSpreadInsert(srclR)
        Next

        rs.Dispose()
        rs = Nothing
    End Sub

#Region "삭제"
    ''' <summary>
    ''' Both menu items share this handler and are told apart by their Tag text, compared in upper
    ''' case. A Tag that matches neither case does nothing.
    ''' </summary>
    Private Sub mnuDelete_Click(sender As Object, e As EventArgs) Handles mnuDelete.Click, mnuExcel.Click
        Select Case UCase(sender.TAG)
            Case "DELETE"
                sjReqDelete()
            Case "EXCEL"
                sjReqExcel()
        End Select
    End Sub

    ''' <summary>
    ''' Returns False for rows whose Tag holds no record, such as blank rows, and for records whose
    ''' Auto key is 0.
    ''' </summary>
    Private Function srlSpreadToStructure(Row As Integer, ByRef osrlR As sjReqListRecord) As Boolean
        With sprList.ActiveSheet
            If TypeOf .Rows(Row).Tag Is sjReqListRecord = False Then Return False
            osrlR = .Rows(Row).Tag
            If osrlR.Auto = 0 Then Return False
        End With

        Return True
    End Function
#End Region

    Private Sub sjReqDelete()
        Dim osrlR As New sjReqListRecord

        If srlSpreadToStructure(sprList.ActiveSheet.ActiveRowIndex, osrlR) = False Then
            Exit Sub
        End If

        ' The confirm box defaults to No, so pressing Enter does not delete.
        If MsgBox("해당 자료를 삭제하시겠습니까?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "한 결 정 보 (주)") = MsgBoxResult.No Then
            Exit Sub
        End If

        ' After the update call the list is reloaded, which also clears the detail sheet.
        modSjReqList.sjReqListTableUpdate(osrlR.Auto, CurrentUser.ID)
        listLoad()
    End Sub


    ''' <summary>
    ''' Index 0 of srclR is left empty and code lines fill indexes 1 to n, so three lines give an
    ''' upper bound of 3. With no lines the array keeps only its empty slot 0 and False is returned.
    ''' </summary>
    Private Function srclReadFromAutoStructure(ByRef osrlR As sjReqListRecord) As Boolean
        Dim osrclR As New sjReqCodeListRecord

        ReDim osrlR.srclR(0)

        Dim sSql As String = " SELECT * FROM sjreqcodelist
            WHERE srcl_srlauto = " & osrlR.Auto & "
            AND srcl_dc <> '1'
            ORDER BY srcl_seq ASC "
        Dim rs As DataTable = My_SELECT(myCon, sSql, WSREC.DBDir)
        If rs.Rows.Count < 1 Then
            rs.Dispose()
            rs = Nothing
            Return False
        End If

        Dim nIndex As Integer = 0

        For Each r As DataRow In rs.Rows
            osrclR.dataReadFromDr(r)
            nIndex += 1
            ReDim Preserve osrlR.srclR(nIndex)
            osrlR.srclR(nIndex) = osrclR
        Next

        rs.Dispose()
        rs = Nothing
        Return True
    End Function

#Region "엑셀"
    Private Sub sjReqExcel()
        Dim osrlR As New sjReqListRecord

        If srlSpreadToStructure(sprList.ActiveSheet.ActiveRowIndex, osrlR) = False Then Exit Sub

        ' The return value is ignored, so a record with no code lines is still exported. The steps
        ' must run in this order: the lines are loaded into the record, the record is drawn on the
        ' export sheet, and then the file is made from that sheet.
        srclReadFromAutoStructure(osrlR)
        modSjReqList.sjReqSpreadDisplay(sprSjExport, osrlR)
        modSjReqList.sjReqFileMaking(sprSjExport, osrlR)
    End Sub
#End Region
End Class
