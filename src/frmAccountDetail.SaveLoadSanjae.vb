' Saves the code and diagnosis rows of a detail record, reloads a detail record for display,
' handles the delete, viewer and setup controls, builds a claim request from the loaded record,
' and counts print pages. _accountDetailRecords(0) is shared state: detailLoading fills it, while
' srlRecordSetting and printPagesCount read it, so a record must be loaded before an export or a
' page count. The record arrays are 1-based and element 0 is never read. An export runs
' mnuSanjaeExport_Click, then sanjaeRequest, then srlRecordSetting (which calls srclRecordSetting
' for each code row), then the table insert, spread display and file making in that order.
Imports cspModCommon
Imports cspModCommon.csCombo
Imports cspModCommon.modCommon
Imports cspCalculateStructure.clsCalculateStructure

Imports GrapeCity.Win.PluginInputMan
Imports FarPoint.Win.Spread

Partial Public Class frmAccountDetail
    Inherits DevComponents.DotNetBar.OfficeForm

#Region " detailLoading 위한 자료 저장 "

    ''' <summary>
    ''' Makes a value fit inside a single-quoted SQL literal by doubling backslashes and single
    ''' quotes, so a\b'c becomes a\\b''c; Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Writes one REPLACE INTO statement per code row, so a row that collides on a unique key is
    ''' overwritten rather than duplicated. Each element is also updated in place with the parent
    ''' Auto and a sequence number.
    ''' </summary>
    Private Function detailCodeListSave(ByVal dlR As detailListRecord, ByVal odclR() As detailCodeListRecord) As Boolean
        Dim sSql As String = ""
        Dim j As Integer
        Dim nSeq As Integer = 0

        ' An array with only element 0 has no items, so nothing is written and False is returned.
        If UBound(odclR) < 1 Then Return False

        For j = 1 To UBound(odclR)
            nSeq += 1
            With odclR(j)
                .dlAuto = dlR.Auto
                ' Sequence numbers run 1..n in array order, so nSeq always equals j.
                .Seq = nSeq

                sSql = " REPLACE INTO detailcodelist "
                sSql &= vbLf & " ( dcl_dlauto, dcl_seq, dcl_yscode, dcl_ycode, dcl_ysmyung, dcl_yakgu, dcl_hcode, dcl_mcode, dcl_gasan, dcl_ysgu, dcl_gu, dcl_wecode, dcl_ilto, dcl_haesu, dcl_chongto, "
                sSql &= vbLf & " dcl_htoyak, dcl_danga, dcl_kumak, dcl_mdanga, dcl_cdanga, dcl_drugmargin, dcl_addcode, dcl_bonkumak, dcl_chungkumak, dcl_allkumak, dcl_selectkumak, dcl_bigupkumak, "
                sSql &= vbLf & " dcl_fymd, dcl_lymd, dcl_dpgubun, dcl_dpcode, dcl_dpyoyangkiho, dcl_ohcode, dcl_omcode, dcl_saup, dcl_hanbang ) "
                sSql &= vbLf & " VALUES ( "
                ' dlAuto and the text fields are quoted and escaped, while Seq and the amount and
                ' quantity fields are concatenated as bare numbers.
                sSql &= vbLf & " '" & .dlAuto & "', " & .Seq & ", '" & SqlText(.ysCode) & "', '" & SqlText(.yCode) & "', '" & SqlText(.ysMyung) & "', '" & SqlText(.Yakgu) & "', '" & SqlText(.hCode) & "', '" & SqlText(.mCode) & "', '" & SqlText(.Gasan) & "',  "
                sSql &= vbLf & " '" & SqlText(.ysGu) & "', '" & SqlText(.Gu) & "', '" & SqlText(.Wecode) & "', " & .Ilto & ", " & .Haesu & ", " & .Chongto & ", " & .hToyak & ", " & .Danga & ", " & .Kumak & ", " & .mDanga & ", "
                sSql &= vbLf & " " & .cDanga & ", " & .drugMargin & ", '" & SqlText(.addCode) & "', " & .bonKumak & ", " & .chungKumak & ", " & .allKumak & ", " & .selectKumak & ", " & .bigupKumak & ", "
                sSql &= vbLf & " '" & SqlText(.Fymd) & "', '" & SqlText(.Lymd) & "', '" & SqlText(.dpGubun) & "', '" & SqlText(.dpCode) & "', '" & SqlText(.dpYoyangkiho) & "', '" & SqlText(.ohCode) & "', '" & SqlText(.omCode) & "', '" & SqlText(.Saup) & "', '" & SqlText(.Hanbang) & "' ) "

                My_EXECUTE(myCon, sSql, WSREC.DBDir)

            End With
        Next
        ' True is returned once every row has been sent; the results of My_EXECUTE are not
        ' checked.
        Return True

    End Function

    ''' <summary>
    ''' Does the same as detailCodeListSave for diagnosis rows: it returns False when there are no
    ''' items, stamps the parent Auto and sequence numbers 1..n, and writes one REPLACE per row.
    ''' </summary>
    Private Function detailDiseaseListSave(ByVal dlR As detailListRecord, ByVal oddlR() As detailDiseaseListRecord) As Boolean
        Dim sSql As String = ""
        Dim j As Integer
        Dim nSeq As Integer = 0

        If UBound(oddlR) < 1 Then Return False

        For j = 1 To UBound(oddlR)
            nSeq += 1
            With oddlR(j)
                .dlAuto = dlR.Auto
                .Seq = nSeq

                sSql = " REPLACE INTO detaildiseaselist "
                sSql &= vbLf & " ( ddl_dlauto, ddl_seq, ddl_skcode, ddl_skmyung, ddl_part, ddl_kwamok, ddl_symd, ddl_result, ddl_sanghae, ddl_specialcode, ddl_dockind, ddl_docmeonheo ) "
                sSql &= vbLf & " VALUES ( "
                sSql &= vbLf & " '" & .dlAuto & "', " & .Seq & ", '" & SqlText(.skCode) & "', '" & SqlText(.skMyung) & "', '" & SqlText(.Part) & "', '" & SqlText(.Kwamok) & "', '" & SqlText(.Symd) & "', '" & SqlText(.Result) & "',  "
                sSql &= vbLf & " '" & SqlText(.Sanghae) & "', '" & SqlText(.specialCode) & "', '" & SqlText(.docKind) & "', '" & SqlText(.docMeonheo) & "' ) "

                My_EXECUTE(myCon, sSql, WSREC.DBDir)

            End With
        Next
        Return True

    End Function

#End Region

#Region " detailLoading "

    ''' <summary>
    ''' Rebuilds _accountDetailRecords as a single element and fills its header, item, code and
    ''' diagnosis parts through the late-bound calculation class, then displays it.
    ''' </summary>
    Private Sub detailLoading(ByVal dlAuto As Double)
        Dim tmpClass As Object = DllReflection("cspCalculate.dll", "clsCalculate")

        _accountDetailRecords = Nothing
        ReDim Preserve _accountDetailRecords(0)
        With _accountDetailRecords(0)
            Call tmpClass.detailListReadFromAuto(dlAuto, .dlR)
            ' Only the item-list read is checked. When it fails, the header is already filled but
            ' nothing is displayed.
            If tmpClass.detailItemListReadFromAuto(dlAuto, .dilR) = False Then
                MsgBox("등록된 데이터가 없습니다.!!", MsgBoxStyle.Information, "예 시 회 사")
                Exit Sub
            End If
            Call tmpClass.detailCodeListReadFromAuto(dlAuto, .dclR)
            Call tmpClass.detailDiseaseListReadFromAuto(dlAuto, .ddlR)
        End With
        tmpClass = Nothing
        ' The last argument is True when the numeric value of Kwamok is 80 or more; Val("80")
        ' gives True, and an empty Kwamok gives 0, which is False.
        Call detailDisplay(_accountDetailRecords(0), _accountDetailRecords(0).dlR.Fymd, _accountDetailRecords(0).dlR.Lymd, Val(_accountDetailRecords(0).dlR.Kwamok) >= 80)

    End Sub

#End Region

#Region " mnuDetailDelete_Click, btnViewer_Click "

    Private Sub mnuDetailDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDetailDelete.Click
        Dim nMaster As Double

        With sprSeek.ActiveSheet
            ' Val returns 0 for an empty or non-numeric Auto cell, and the check that follows
            ' treats 0 as "no row selected".
            nMaster = Val(.Cells(.ActiveRowIndex, .Columns("Auto").Index).Value)
        End With

        If nMaster = 0 Then Exit Sub

        ' DefaultButton2 makes No the default, so pressing Enter cancels the deletion.
        If MsgBox("선택한 자료를 삭제하시겠습니까?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, "예 시 회 사") = MsgBoxResult.No Then Exit Sub

        Call detailDeleteFromAuto(nMaster, True)

        ' Reloads the list so the deleted record disappears from sprSeek.
        Call detailListLoad()

    End Sub

    Private Sub btnViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewer.Click
        Dim sChart As String = txtChart.Text.Trim

        Dim tmpClass As Object = DllReflection("cspEMRManagement.dll", "clsEMRManagement")
        ' Passes the trimmed chart number and leaves the first optional argument out.
        Call tmpClass.EMRViewer(, CurrentUser, sChart)
        tmpClass = Nothing

    End Sub


    Private Sub cmbSetup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSetup.SelectedIndexChanged
        ' The setting is saved on every selection change, not when the form closes.
        detailSetting.양한방설정 = csCombo.SelectedValue(cmbSetup)
        detailSetting.Save()

    End Sub

#End Region

#Region " 심사청구파일 export "

    ''' <summary>
    ''' One handler serves three menu items and dispatches on the Tag of the sender: 본인부담 runs a
    ''' normal request, 비급여 runs a non-covered request, and 리스트 opens the list form. Any other tag
    ''' does nothing.
    ''' </summary>
    Private Sub mnuSanjaeExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSanjaeExport.Click, mnuSanjaeExport2.Click, mnuSanjaeList.Click
        Dim sExportTag As String = Trim(sender.tag)

        Select Case sExportTag
            Case "본인부담"
                Call sanjaeRequest()
            Case "비급여"
                Call sanjaeRequest(True)
            Case "리스트"
                Call sjReqListShow()
            Case Else
        End Select

    End Sub

    Private Sub sjReqListShow()
        Dim frm As New frmSjReqList

        frm.CurrentUser = CurrentUser
        ' The list form is shown only when firstSetting succeeds. Setting the local to Nothing
        ' does not close a form that is already shown.
        If frm.firstSetting() Then
            frm.Show()
        End If
        frm = Nothing

    End Sub

    Private Sub sanjaeRequest(Optional ByVal isBigup As Boolean = False)
        ' A patient must be loaded first, because the record is built from
        ' _accountDetailRecords(0).
        If Trim(txtChart.Text) = "" Then
            MsgBox("환자내역을 조회 후 출력하세요.!!", MsgBoxStyle.Information, "예 시 회 사")
            Exit Sub
        End If

        Dim srlR As sjReqListRecord

        srlR = Nothing

        If srlRecordSetting(srlR, isBigup) = False Then Exit Sub

        ' A request with no code rows can still be saved if the user confirms.
        If UBound(srlR.srclR) < 1 Then

            If MsgBox("상세항목이 없습니다.!!" & vbCr & "그래도, 계속하시겠습니까?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "예 시 회 사") = MsgBoxResult.No Then
                Exit Sub
            End If

        End If

        Call sjReqTableInsert(srlR, CurrentUser.ID)

        Call sjReqSpreadDisplay(sprSjExport, srlR)

        Call sjReqFileMaking(sprSjExport, srlR)

    End Sub

    ''' <summary>
    ''' Fills osrlR from the loaded header, adds the patient's birthday and sex and the mapped type
    ''' and subject codes, and returns False only when the user declines a duplicate period.
    ''' </summary>
    Private Function srlRecordSetting(ByRef osrlR As sjReqListRecord, Optional ByVal isBigup As Boolean = False) As Boolean
        Dim oadtR As accountDetailRecord = Nothing
        Dim osrclR As sjReqCodeListRecord = Nothing

        Dim nRecords As Integer = 0
        Dim i As Integer

        With _accountDetailRecords(0)
            oadtR = _accountDetailRecords(0)

            osrlR.Initialze()

            osrlR.Saup = .dlR.Saup
            osrlR.Weibgu = .dlR.Weibgu
            osrlR.Chart = .dlR.Chart
            osrlR.Yuhyung = .dlR.Yuhyung
            osrlR.Jongbl = .dlR.Jongbl
            osrlR.Symd = .dlR.Fymd
            osrlR.Eymd = .dlR.Lymd
            ' Gubun "1" marks a non-covered request and "0" a normal one. It is also part of the
            ' duplicate check.
            osrlR.Gubun = If(isBigup, "1", "0")

            osrlR.Suname = .dlR.Suname
            With cspModCommon.WjData.GetModel(osrlR.Chart, " wj_birthday, wj_sex ", " AND wj_chart = '" & SqlText(osrlR.Chart) & "' ", False)
                osrlR.birthDay = .birthday
                osrlR.Sex = .sex
            End With

            osrlR.sjYuhyung = sjYuhyungSeek(osrlR.Yuhyung, osrlR.Jongbl)
            osrlR.Kwamok = sjKwamokSeek(.dlR.Kwamok)

            osrlR.Dc = "0"

            If srlExist(osrlR.Saup, osrlR.Weibgu, osrlR.Chart, osrlR.Symd, osrlR.Eymd, osrlR.Gubun) Then
                If MsgBox("해당기간과 중복으로 치료비청구 한 기록이 있습니다.!!" & vbCrLf & vbCrLf & "그래도, 계속하시겠습니까?", MsgBoxStyle.DefaultButton2 _
                    Or MsgBoxStyle.YesNo, "예 시 회 사") = MsgBoxResult.No Then Return False
            End If

            ' Only the code rows accepted by srclRecordSetting are appended, with Seq renumbered.
            ' For example, if rows 2 and 4 of five are rejected, srclR holds rows 1, 3 and 5 as
            ' Seq 1, 2 and 3.
            For i = 1 To UBound(.dclR)

                If srclRecordSetting(osrclR, .dclR(i), isBigup) Then

                    nRecords += 1
                    ReDim Preserve osrlR.srclR(nRecords)

                    osrlR.srclR(nRecords) = osrclR
                    osrlR.srclR(nRecords).Seq = nRecords

                End If

            Next

        End With

        Return True

    End Function

    ''' <summary>
    ''' Returns False for rows that are excluded from the request, and the caller then ignores
    ''' osrclR. In non-covered mode only Gu 1, 2, 8 or 9 passes. In both modes, ohCode 03 with
    ''' omCode 22 or 23 is dropped.
    ''' </summary>
    Private Function srclRecordSetting(ByRef osrclR As sjReqCodeListRecord, ByVal odclR As detailCodeListRecord, Optional ByVal isBigup As Boolean = False) As Boolean
        If isBigup Then
            Select Case UCase(odclR.Gu)
                Case "1", "2", "8", "9"
                Case Else
                    Return False
            End Select
        End If

        osrclR.Initialze()

        With odclR

            osrclR.Hanbang = .Hanbang

            Select Case Trim(.ohCode)

                Case "03"
                    Select Case Trim(.omCode)
                        Case "22", "23"
                            Return False
                    End Select

            End Select


            ' A Hanbang value of Y, in any case, selects the H lookup. Otherwise the flag passed
            ' is True only when dpGubun is 01 and dpCode is non-blank.
            If UCase(osrclR.Hanbang) = "Y" Then
                osrclR.hmCode = sjHmCodeSeekH(.ohCode, .omCode, .Yakgu)
            Else
                osrclR.hmCode = sjHmCodeSeek(.ohCode, .omCode, .Yakgu, (Trim(.dpGubun) = "01" And Trim(.dpCode) <> ""))
            End If

            osrclR.ysCode = .ysCode
            osrclR.yCode = .yCode
            osrclR.ysName = .ysMyung

            osrclR.Symd = .Fymd
            osrclR.Eymd = .Lymd
            osrclR.Gu = .Gu
            osrclR.Danga = .Danga

            osrclR.Ilto = .Ilto
            osrclR.Haesu = .Haesu
            osrclR.Chongto = .Chongto

            osrclR.Kumak = .Kumak
            osrclR.bonKumak = .bonKumak
            osrclR.chungKumak = .chungKumak
            osrclR.allKumak = .allKumak
            osrclR.bigupKumak = .bigupKumak

            ' Adds the patient-borne amounts. For example, bon 1000, all 500 and bigup 2000 give a
            ' bonTotal of 3500.
            osrclR.bonTotal = osrclR.bonKumak + osrclR.allKumak + osrclR.bigupKumak
        End With

        Return True

    End Function

#End Region

#Region " 출력매수 구하기 "

    ''' <summary>
    ''' Each 20 code rows make one sheet, rounded up, multiplied by the copy count from cmbPages
    ''' with a minimum of 1. For example, 45 rows give 2 sheets plus 1 for the remainder, and 2
    ''' copies make 6.
    ''' </summary>
    Private Function printPagesCount() As Integer
        Dim nLines As Integer
        Dim nPages As Integer
        Dim i As Integer

        nPages = CInt(Val(cmbPages.Text))
        If nPages < 1 Then nPages = 1

        With _accountDetailRecords(0)

            ' An outpatient record with per-day printing sums the sheets of every record from
            ' index 1. Index 0 is left out of that sum.
            If Trim(.dlR.Weibgu) = "2" And chkDaysPrint.Checked Then '외래
                For i = 1 To UBound(_accountDetailRecords)
                    nLines += (UBound(_accountDetailRecords(i).dclR) \ 20)
                    If (UBound(_accountDetailRecords(i).dclR) Mod 20) > 0 Then
                        nLines += 1
                    End If
                Next
            Else

                nLines = (UBound(.dclR) \ 20)
                If (UBound(.dclR) Mod 20) > 0 Then
                    nLines += 1
                End If

            End If

        End With

        Return (nLines * nPages)

    End Function

    Private Sub btn매수확인_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn매수확인.Click
        ' Nothing is counted until a patient is loaded, because printPagesCount reads
        ' _accountDetailRecords(0).
        If Trim(txtChart.Text) = "" Then Exit Sub

        Msg("출력매수 : " & printPagesCount(), MessageBoxButtons.OK, 1, "")

    End Sub

#End Region

    Private Structure ycStructure
        Public ysCode As String
        Public ysColor As String
    End Structure

End Class
