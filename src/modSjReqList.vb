' Shows a claim request (a header record plus a 1-based array of line items) on a two-sheet
' spread, saves it to the sjreqlist and sjreqcodelist tables, exports the spread to an xlsx file,
' cancels saved requests, checks for overlapping active requests, and maps source codes to the
' codes the request uses. sjReqTableInsert is the only place here that sets osrlR.Number, so the
' display and the export show a number only after that call has run. Line items with a zero Danga
' or Kumak are skipped in the same way when displaying and when saving, so the spread and the
' stored lines match. Child rows are tied to their header through srlAuto, which is copied from
' osrlR.Auto after the header insert.
Imports cspModCommon.modCommon
Imports cspModComSpread.modComSpread

Module modSjReqList
    ''' <summary>
    ''' Fills both sheets of the spread: sheet 0 gets the header values and sheet 1 gets the line
    ''' items.
    ''' </summary>
    Public Sub sjReqSpreadDisplay(ByVal sprSjExport As FarPoint.Win.Spread.FpSpread, ByVal osrlR As cspCalculateStructure.clsCalculateStructure.sjReqListRecord)
        sjReqHeaderSpreadDisplay(sprSjExport, osrlR)
        sjReqCodeSpreadDisplay(sprSjExport, osrlR)
    End Sub

    ''' <summary>
    ''' Sheet 0 holds a single data row. CellX is given the sheet, a row index and a column label,
    ''' and row 2 is the last of the three rows kept.
    ''' </summary>
    Private Sub sjReqHeaderSpreadDisplay(ByVal sprSjExport As FarPoint.Win.Spread.FpSpread, ByVal osrlR As cspCalculateStructure.clsCalculateStructure.sjReqListRecord)
        With sprSjExport.Sheets(0)
            .RowCount = 3
            CellX(sprSjExport.Sheets(0), 2, "시작일자").Value = osrlR.Symd
            CellX(sprSjExport.Sheets(0), 2, "종료일자").Value = osrlR.Eymd
            CellX(sprSjExport.Sheets(0), 2, "진료구분").Value = osrlR.Weibgu
            CellX(sprSjExport.Sheets(0), 2, "환자구분").Value = osrlR.sjYuhyung
            CellX(sprSjExport.Sheets(0), 2, "진료과목").Value = osrlR.Kwamok
            CellX(sprSjExport.Sheets(0), 2, "영수증번호").Value = osrlR.Number
        End With
    End Sub

    ''' <summary>
    ''' N starts at 3, and it is incremented before each write, so the first kept item lands on row
    ''' 4, below the four fixed rows 0 to 3.
    ''' </summary>
    Private Sub sjReqCodeSpreadDisplay(ByVal sprSjExport As FarPoint.Win.Spread.FpSpread, ByVal osrlR As cspCalculateStructure.clsCalculateStructure.sjReqListRecord)
        Dim N As Integer = 3
        With sprSjExport.Sheets(1)
            ' Resetting to 4 and then adding UBound leaves one row for every item from index 1 to
            ' UBound. Element 0 is never read.
            .RowCount = 4
            .RowCount += UBound(osrlR.srclR)
            For ix As Integer = 1 To UBound(osrlR.srclR)
                ' Items with a zero unit amount or a zero total are left out. sjReqTableInsert
                ' applies the same two tests, so the rows shown here are exactly the rows it
                ' saves.
                If osrlR.srclR(ix).Danga = 0 Then Continue For
                If osrlR.srclR(ix).Kumak = 0 Then Continue For
                N += 1
                CellX(sprSjExport.Sheets(1), N, "항목").Value = osrlR.srclR(ix).hmCode
                ' Shows yCode when it is filled and falls back to ysCode when yCode is empty.
                CellX(sprSjExport.Sheets(1), N, "코드").Value = IIf(osrlR.srclR(ix).yCode = "", osrlR.srclR(ix).ysCode, osrlR.srclR(ix).yCode)
                CellX(sprSjExport.Sheets(1), N, "코드명").Value = osrlR.srclR(ix).ysName
                CellX(sprSjExport.Sheets(1), N, "시작일자").Value = osrlR.srclR(ix).Symd
                CellX(sprSjExport.Sheets(1), N, "종료일자").Value = osrlR.srclR(ix).Eymd
                CellX(sprSjExport.Sheets(1), N, "금액").Value = osrlR.srclR(ix).Danga
                CellX(sprSjExport.Sheets(1), N, "횟수").Value = osrlR.srclR(ix).Ilto
                CellX(sprSjExport.Sheets(1), N, "일수").Value = osrlR.srclR(ix).Chongto
                CellX(sprSjExport.Sheets(1), N, "총액").Value = osrlR.srclR(ix).Kumak
                CellX(sprSjExport.Sheets(1), N, "본인부담금").Value = osrlR.srclR(ix).bonKumak
                CellX(sprSjExport.Sheets(1), N, "공단부담금").Value = osrlR.srclR(ix).chungKumak
                CellX(sprSjExport.Sheets(1), N, "전액본인부담금").Value = osrlR.srclR(ix).allKumak
                CellX(sprSjExport.Sheets(1), N, "비급여").Value = osrlR.srclR(ix).bigupKumak
                CellX(sprSjExport.Sheets(1), N, "본인부담총액").Value = osrlR.srclR(ix).bonTotal
            Next
            ' Trims the rows left unused by skipped items. For example, UBound 5 with two items
            ' skipped gives 9 rows, data on rows 4 to 6, and a final count of 7. Because rows 0 to
            ' 3 are included in the search, the count can drop below 4 when nothing is written and
            ' those rows hold no data.
            .RowCount = .GetLastNonEmptyRow(FarPoint.Win.Spread.NonEmptyItemFlag.Data) + 1
        End With
    End Sub
    ''' <summary>
    ''' The file name is one of two fixed prefixes, chosen by whether the trimmed Gubun equals "1",
    ''' followed by "_" and the request number. The number is empty unless sjReqTableInsert has
    ''' already run.
    ''' </summary>
    Public Sub sjReqFileMaking(ByVal sprSjExport As FarPoint.Win.Spread.FpSpread, ByRef osrlR As cspCalculateStructure.clsCalculateStructure.sjReqListRecord)
        Dim sFileName As String = IIf(Trim(osrlR.Gubun) = "1", "근로복지공단비급여치료비청구", "근로복지공단본인부담치료비청구") & "_" & osrlR.Number
        SaveExcelXlsx(sFileName, sprSjExport, False, False, True, True, True)
    End Sub
    ''' <summary>
    ''' Returns the next request number for a site and a date. A number is the 8-character Ymd
    ''' followed by a 4-digit serial. It takes the highest stored number whose first 8 characters
    ''' match Ymd and adds one to it as a number.
    ''' </summary>
    Private Function srlNumberSeek(ByVal Saup As String, ByVal Ymd As String) As String
        ' Because of IFNULL, the aggregate still yields one row with 0 when nothing matches, so
        ' the zero branch below is the one that handles a first request for that date.
        Dim SQL As String = " SELECT IFNULL(MAX(srl_number), 0) AS maxnumber FROM sjreqlist
            WHERE srl_saup = '" & SqlStr(Saup, 0) & "'
            AND LEFT(srl_number, 8) = '" & SqlStr(Ymd, 0) & "' "
        Dim rTable As DataTable = My_SELECT(myCon, SQL, WSREC.DBDir)
        If rTable.Rows.Count < 1 Then
            srlNumberSeek = Ymd & "0001"
        Else
            ' The maximum is read through Val as a Double. For example, a stored maximum of Ymd &
            ' "0007" becomes Ymd & "0008" after the implicit conversion back to text.
            Dim ltempNumber As Double = Val(Trim(rTable.Rows(0).Item("maxnumber") & ""))
            If ltempNumber = 0 Then
                srlNumberSeek = Ymd & "0001"
            Else
                srlNumberSeek = ltempNumber + 1
            End If
        End If
        rTable.Dispose()
        rTable = Nothing
    End Function

    Public Sub sjReqTableInsert(ByRef osrlR As cspCalculateStructure.clsCalculateStructure.sjReqListRecord, ByVal uID As String)
        ' The number prefix comes from the request's end date (Eymd), not its start date.
        osrlR.Number = srlNumberSeek(osrlR.Saup, osrlR.Eymd)
        sjReqListTableInsert(osrlR, uID)
        For ix As Integer = 1 To UBound(osrlR.srclR)
            If osrlR.srclR(ix).Danga = 0 Then Continue For
            If osrlR.srclR(ix).Kumak = 0 Then Continue For
            ' Every saved line is linked to the header through osrlR.Auto. That value is read
            ' after sjReqListTableInsert has passed it to My_EXECUTE, and the header row itself is
            ' inserted with a NULL srl_auto.
            osrlR.srclR(ix).srlAuto = osrlR.Auto
            sjReqCodeListTableInsert(osrlR.srclR(ix), uID)
        Next
    End Sub
    Public Sub sjReqListTableInsert(ByRef osrlR As cspCalculateStructure.clsCalculateStructure.sjReqListRecord, ByVal uID As String)
        Dim SQL As String
        ' srl_dc starts at '0' and the cancel fields start empty, which is the state
        ' sjReqListTableUpdate later changes. srl_indate is stored as 14 digits, year down to
        ' seconds, using the MySQL DATE_FORMAT and now() functions.
        SQL = " REPLACE INTO sjreqlist
              ( srl_auto, srl_number, srl_saup, srl_weibgu, srl_chart, srl_yuhyung, srl_jongbl, srl_symd, srl_eymd, srl_gubun, srl_suname, srl_birthday, srl_sex, 
                srl_sjyuhyung, srl_kwamok, srl_dc, srl_inuser, srl_dcuser, srl_indate, srl_dcdate, srl_etc1, srl_etc2, srl_etc3, srl_etc4, srl_etc5 )
              VALUES
              ( NULL, '" & SqlStr(osrlR.Number, 0) & "', '" & SqlStr(osrlR.Saup, 0) & "', '" & SqlStr(osrlR.Weibgu, 0) & "', '" & SqlStr(osrlR.Chart, 0) & "', '" & SqlStr(osrlR.Yuhyung, 0) & "', '" & SqlStr(osrlR.Jongbl, 0) & "', '" & SqlStr(osrlR.Symd, 0) & "', '" & SqlStr(osrlR.Eymd, 0) & "', 
                '" & SqlStr(osrlR.Gubun, 0) & "', '" & SqlStr(osrlR.Suname, 0) & "', '" & SqlStr(osrlR.birthDay, 0) & "', '" & SqlStr(osrlR.Sex, 0) & "', '" & SqlStr(osrlR.sjYuhyung, 0) & "', '" & SqlStr(osrlR.Kwamok, 0) & "', '0', '" & SqlStr(uID, 0) & "', '', 
                DATE_FORMAT(now(),'%Y%m%d%H%i%s'), '', '', '', '', '', '' ) "
        My_EXECUTE(myCon, SQL, WSREC.DBDir, osrlR.Auto)
    End Sub
    ''' <summary>
    ''' Cancels a request by setting srl_dc to '1' and stamping the cancelling user and time. It
    ''' does not delete anything. srlExist ignores cancelled rows, so a cancelled period no longer
    ''' blocks a new request.
    ''' </summary>
    Public Sub sjReqListTableUpdate(ByVal srlAuto As Double, ByVal uID As String)
        Dim SQL As String = " UPDATE sjreqlist SET 
            srl_dc = '1',
            srl_dcuser = '" & SqlStr(uID, 0) & "', 
            srl_dcdate = DATE_FORMAT(now(),'%Y%m%d%H%i%s')
            WHERE srl_auto = " & srlAuto & " "
        My_EXECUTE(myCon, SQL, WSREC.DBDir)
    End Sub
    ''' <summary>
    ''' Text fields go through SqlStr and are quoted. Numeric fields, including the header link
    ''' srlAuto and Seq, are concatenated unquoted. Each line starts active (srcl_dc '0'), stamped
    ''' with the inserting user and time.
    ''' </summary>
    Public Sub sjReqCodeListTableInsert(ByRef osrclR As cspCalculateStructure.clsCalculateStructure.sjReqCodeListRecord, ByVal uID As String)
        Dim SQL As String
        SQL = " REPLACE INTO sjreqcodelist
              ( srcl_srlauto, srcl_seq, srcl_hmcode, srcl_yscode, srcl_ycode, srcl_ysname, srcl_symd, srcl_eymd, srcl_gu, srcl_danga, srcl_ilto, srcl_haesu, srcl_chongto, 
                srcl_kumak, srcl_bonkumak, srcl_chungkumak, srcl_allkumak, srcl_bigupkumak, srcl_bontotal, srcl_hanbang, srcl_dc, srcl_inuser, srcl_dcuser, srcl_indate, srcl_dcdate, 
                srcl_etc1, srcl_etc2, srcl_etc3, srcl_etc4, srcl_etc5 )
              VALUES
              ( " & osrclR.srlAuto & ", " & osrclR.Seq & ", '" & SqlStr(osrclR.hmCode, 0) & "', '" & SqlStr(osrclR.ysCode, 0) & "', '" & SqlStr(osrclR.yCode, 0) & "', '" & SqlStr(osrclR.ysName, 0) & "', '" & SqlStr(osrclR.Symd, 0) & "', '" & SqlStr(osrclR.Eymd, 0) & "', '" & SqlStr(osrclR.Gu, 0) & "', 
                " & osrclR.Danga & ", " & osrclR.Ilto & ", " & osrclR.Haesu & ", " & osrclR.Chongto & ", " & osrclR.Kumak & ", " & osrclR.bonKumak & ", " & osrclR.chungKumak & ", " & osrclR.allKumak & ", " & osrclR.bigupKumak & ", 
                " & osrclR.bonTotal & ", '" & SqlStr(osrclR.Hanbang, 0) & "', '0', '" & SqlStr(uID, 0) & "', '', DATE_FORMAT(now(),'%Y%m%d%H%i%s'), '', '', '', '', '', '' ) "
        My_EXECUTE(myCon, SQL, WSREC.DBDir)
    End Sub
    ''' <summary>
    ''' Returns True when any active (not cancelled) request exists for the same site, visit type,
    ''' chart and Gubun whose period overlaps Symd to Eymd.
    ''' </summary>
    Public Function srlExist(ByVal Saup As String,
                             ByVal Weibgu As String,
                             ByVal Chart As String,
                             ByVal Symd As String,
                             ByVal Eymd As String,
                             ByVal Gubun As String) As Boolean
        Dim SQL As String = " SELECT * FROM sjreqlist
            WHERE srl_saup = '" & SqlStr(Saup, 0) & "'
            AND srl_weibgu = '" & SqlStr(Weibgu, 0) & "'
            AND srl_chart = '" & SqlStr(Chart, 0) & "'
            AND srl_symd <= '" & SqlStr(Eymd, 0) & "'
            AND srl_eymd >= '" & SqlStr(Symd, 0) & "'
            AND srl_gubun = '" & SqlStr(Gubun, 0) & "'
            AND srl_dc <> '1' "
        Dim rTable As DataTable = My_SELECT(myCon, SQL, WSREC.DBDir)
        If rTable.Rows.Count < 1 Then
            srlExist = False
        Else
            srlExist = True
        End If
        rTable.Dispose()
    End Function

    ''' <summary>
    ''' Maps a major code (ohCode) and a minor code (omCode) to an item code. Both are trimmed, and
    ''' the range cases compare strings, so they behave like numeric ranges only for two-digit
    ''' codes. The first matching Case wins, and most unmatched input falls back to "9901". isSutak
    ''' is consulted only for major code "09".
    ''' </summary>
    Public Function sjHmCodeSeek(ByVal ohCode As String, ByVal omCode As String, ByVal Yakgu As String, ByVal isSutak As Boolean) As String
        Select Case Trim(ohCode)
            Case "01"
                Select Case Trim(omCode)
                    Case "10" To "19"
                        sjHmCodeSeek = "0101"
                    Case "20" To "29"
                        sjHmCodeSeek = "0102"
                    ' "31" is pulled out of the 30 to 49 span so that it gets its own code. The
                    ' next case lists "30" and "32" To "49" to cover the rest of that span.
                    Case "31"
                        sjHmCodeSeek = "0103"
                    Case "30", "32" To "49"
                        sjHmCodeSeek = "0104"
                    Case "50" To "59"
                        sjHmCodeSeek = "0105"
                    Case "60" To "79"
                        sjHmCodeSeek = "0106"
                    Case Else
                        sjHmCodeSeek = "9901"
                End Select
            Case "02"
                Select Case Trim(omCode)
                    ' "13" is tested before the "10" To "19" range, so it gets 0205 instead of
                    ' 0201.
                    Case "13"
                        sjHmCodeSeek = "0205"
                    Case "10" To "19"
                        sjHmCodeSeek = "0201"
                    Case "20" To "29"
                        sjHmCodeSeek = "0202"
                    Case "30" To "39"
                        sjHmCodeSeek = "0203"
                    Case "40" To "49"
                        sjHmCodeSeek = "0204"
                    Case "90" To "93"
                        sjHmCodeSeek = "0207"
                    Case "95"
                        sjHmCodeSeek = "0208"
                    ' Under major code "02", any unmatched minor code maps to 0206, not 9901.
                    Case Else
                        sjHmCodeSeek = "0206"
                End Select
            Case "03"
                Select Case Trim(omCode)
                    Case "10" To "19"
                        sjHmCodeSeek = "0301"
                    Case "20" To "29"
                        sjHmCodeSeek = "0302"
                    Case "30" To "39"
                        sjHmCodeSeek = "0303"
                    Case Else
                        sjHmCodeSeek = "9901"
                End Select
            Case "04"
                Select Case Trim(omCode)
                    Case "10" To "19"
                        sjHmCodeSeek = "0401"
                    Case "20" To "29"
                        sjHmCodeSeek = "0402"
                    Case "30", "31", "32", "35"
                        sjHmCodeSeek = "0403"
                    Case "40" To "50"
                        sjHmCodeSeek = "0404"
                    Case "60"
                        sjHmCodeSeek = "0405"
                    Case Else
                        sjHmCodeSeek = "9901"
                End Select
            Case "05"
                sjHmCodeSeek = "0501"
            Case "06"
                sjHmCodeSeek = "0601"
            Case "07"
                sjHmCodeSeek = "0701"
            Case "08"
                Select Case Trim(omCode)
                    Case "10" To "29", "51"
                        sjHmCodeSeek = "0801"
                    ' These minor codes under major code "08" map to a code from the "04" family.
                    Case "30", "31", "32"
                        sjHmCodeSeek = "0406"
                    Case "40", "41"
                        sjHmCodeSeek = "0802"
                    Case Else
                        sjHmCodeSeek = "9901"
                End Select
            Case "09"
                If isSutak = True Then
                    sjHmCodeSeek = "0903"
                Else
                    sjHmCodeSeek = "0901"
                End If
            Case "10"
                Select Case Trim(omCode)
                    Case "10" To "14"
                        sjHmCodeSeek = "1001"
                    Case "20" To "22"
                        sjHmCodeSeek = "1002"
                    Case Else
                        sjHmCodeSeek = "9901"
                End Select
            Case "11"
                sjHmCodeSeek = "S01"
            Case "12"
                Select Case Trim(omCode)
                    Case "10" To "14"
                        sjHmCodeSeek = "S02"
                    Case "20" To "23"
                        sjHmCodeSeek = "S03"
                    Case Else
                        sjHmCodeSeek = "9901"
                End Select
            Case "14"
                sjHmCodeSeek = "L01"
            Case "15" '치과 사용안됨
                Select Case Trim(omCode)
                    Case "81"
                        sjHmCodeSeek = "5101"
                    Case "60"
                        sjHmCodeSeek = "5301"
                    Case "20"
                        sjHmCodeSeek = "5401"
                    Case "22"
                        sjHmCodeSeek = "5402"
                    Case "82"
                        sjHmCodeSeek = "5501"
                    Case "40"
                        sjHmCodeSeek = "5701"
                    Case "30"
                        sjHmCodeSeek = "5801"
                    Case "21"
                        sjHmCodeSeek = "5901"
                    Case Else
                        sjHmCodeSeek = "9901"
                End Select
            Case Else
                sjHmCodeSeek = "9901"
        End Select
    End Function

    ''' <summary>
    ''' A separate mapping table with its own codes. The rules are the same as sjHmCodeSeek: trimmed
    ''' string ranges, first match wins, and no isSutak flag.
    ''' </summary>
    Public Function sjHmCodeSeekH(ByVal ohCode As String, ByVal omCode As String, ByVal Yakgu As String) As String '본인부담만


        Select Case Trim(ohCode)
            Case "01"
                Select Case Trim(omCode)
                    ' "40" is checked before the "30" To "49" range, so it maps to 5801 instead of
                    ' 0103.
                    Case "40"
                        sjHmCodeSeekH = "5801"
                    Case "10" To "19"
                        sjHmCodeSeekH = "0101"
                    Case "20" To "29"
                        sjHmCodeSeekH = "0102"
                    Case "30" To "49", "60" To "79"
                        sjHmCodeSeekH = "0103"
                    Case "50" To "59"
                        sjHmCodeSeekH = "0104"
                    Case Else
                        sjHmCodeSeekH = "9901"
                End Select
            Case "02"
                Select Case Trim(omCode)
                    Case "13"
                        sjHmCodeSeekH = "0204"
                    Case "10" To "19"
                        sjHmCodeSeekH = "0201"
                    Case "20" To "29"
                        sjHmCodeSeekH = "0202"
                    Case "30" To "39"
                        sjHmCodeSeekH = "0203"
                    Case "40" To "59"
                        sjHmCodeSeekH = "0205"
                    ' 90 to 93 and any unmatched minor code under "02" both map to 0206.
                    Case "90" To "93"
                        sjHmCodeSeekH = "0206"
                    Case "95"
                        sjHmCodeSeekH = "0207"
                    Case Else
                        sjHmCodeSeekH = "0206"
                End Select
            Case "03"
                Select Case Trim(omCode)
                    ' "15" already falls in the range on the next case and gets the same 0302, so
                    ' the separate case does not change the result.
                    Case "15"
                        sjHmCodeSeekH = "0302"
                    Case "10" To "19", "20" To "29"
                        sjHmCodeSeekH = "0302"
                    Case "40"
                        sjHmCodeSeekH = "6001"
                    Case Else
                        sjHmCodeSeekH = "9901"
                End Select
            Case "04"
                Select Case Trim(omCode)
                    Case "10" To "19"
                        sjHmCodeSeekH = "0401"
                    Case "20" To "29"
                        sjHmCodeSeekH = "0402"
                    Case "30" To "39"
                        sjHmCodeSeekH = "0403"
                    Case "40" To "49"
                        sjHmCodeSeekH = "0404"
                    Case "50" To "59"
                        sjHmCodeSeekH = "0405"
                    Case Else
                        sjHmCodeSeekH = "9901"
                End Select
            Case "05"
                Select Case Trim(omCode)
                    Case "10" To "19"
                        sjHmCodeSeekH = "0501"
                    Case "20" To "29"
                        sjHmCodeSeekH = "0502"
                    Case "30" To "39"
                        sjHmCodeSeekH = "0503"
                    Case "40" To "49"
                        sjHmCodeSeekH = "0504"
                    Case Else
                        sjHmCodeSeekH = "9901"
                End Select
            Case "06"
                sjHmCodeSeekH = "0601"
            Case "15" '치과 사용안됨
                Select Case Trim(omCode)
                    Case "81"
                        sjHmCodeSeekH = "5101"
                    Case "83"
                        sjHmCodeSeekH = "5201"
                    Case "40"
                        sjHmCodeSeekH = "5701"
                    Case "84"
                        sjHmCodeSeekH = "6001"
                    Case "85"
                        sjHmCodeSeekH = "6002"
                    Case Else
                        sjHmCodeSeekH = "9901"
                End Select
            Case Else
                sjHmCodeSeekH = "9901"
        End Select

    End Function


    ''' <summary>
    ''' Derives a one-character patient type. "04" gives 1, "07" gives 5 and "08" gives 6. "05"
    ''' gives 2 when Jongbl is "1" or "4" and 3 otherwise. Anything else, including an empty value,
    ''' gives 4.
    ''' </summary>
    Public Function sjYuhyungSeek(ByVal Yuhyung As String, ByVal Jongbl As String) As String
        Select Case Trim(Yuhyung)
            Case "04" '보건기관 
                sjYuhyungSeek = "1"
            Case "05"
                Select Case Trim(Jongbl)
                    Case "1", "4"
                        sjYuhyungSeek = "2"
                    Case Else
                        sjYuhyungSeek = "3"
                End Select
            Case "07"
                sjYuhyungSeek = "5"
            Case "08"
                sjYuhyungSeek = "6"
            Case Else
                sjYuhyungSeek = "4"
        End Select
    End Function
    ''' <summary>
    ''' Ranges compare trimmed strings. For example, "5" falls between "49" and "61" and becomes
    ''' "50", and "1" falls between "01" and "26". In the pass-through case the untrimmed Kwamok is
    ''' returned, so surrounding spaces are kept. Unmatched values give "99".
    ''' </summary>
    Public Function sjKwamokSeek(ByVal Kwamok As String) As String
        Select Case Trim(Kwamok)
            Case "01" To "26"
                sjKwamokSeek = Kwamok
            Case "49" To "61"
                sjKwamokSeek = "50"
            Case "80" To "88"
                sjKwamokSeek = "80"
            Case Else
                sjKwamokSeek = "99"
        End Select
    End Function


End Module
