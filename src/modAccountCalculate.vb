Imports cspCalculateStructure.clsCalculateStructure
Imports cspModCommon
Imports MySql.Data.MySqlClient
Module modAccountCalculate
    Friend MOVINGDATA As Boolean = False
    Friend LOADINGSTATUS As Boolean = True
    Friend NONMSGBOX As Boolean = False '월말결산에 따른 메시지 발생유무
    ''' <summary>
    ''' SQL 문자열 값 이스케이프
    ''' </summary>
    Private Function SqlText(value As String) As String
        ' Null or empty values are returned as they are, without escaping.
        If String.IsNullOrEmpty(value) Then Return value
        Return MySqlHelper.EscapeString(value)
    End Function
    ''' <summary>
    ''' 기본환자 정보 구조체
    ''' </summary>
    ''' <param name="apiR"></param>
    ''' <param name="owjR"></param>
    ''' <param name="clR"></param>
    ''' <param name="bsCode"></param>
    Private Sub apiRecordSetting(ByRef apiR As cspCalculateStructure.clsCalculateStructure.accountPatientInfoRecord,
                                 owjR As wjtRecord, clR As calculateListRecord, bsCode As String)

        apiR.Saup = clR.Saup
        apiR.Weibgu = clR.Weibgu
        apiR.Chart = clR.Chart
        apiR.Yuhyung = clR.Yuhyung
        apiR.Jinchal = clR.Jinchal
        apiR.Suname = owjR.Suname
        apiR.Sex = owjR.Sex
        ' Val reads the leading number from at most the first three characters of the computed
        ' age.
        apiR.Age = Val(Left(modCommon.NaiGaesan(clR.Symd, owjR.Jumin), 3))
        apiR.birthDay = owjR.BirthDay
        apiR.Jumin = owjR.Jumin
        apiR.Symd = clR.Symd
        apiR.Eymd = clR.Eymd

        apiR.Jongbl = owjR.Jongbl
        apiR.saupKiho = owjR.SaupKiho
        modCommon.bshJinchalSeek(modCommon.myCon, apiR.Chart, clR.Ibymd, clR.Eymd, apiR.bsCode)
    End Sub
    ''' <summary>
    ''' 바뀐날 체크 후 처리를 위한 자료 다시 읽기
    ''' </summary>
    ''' <param name="dT"></param>
    ''' <param name="Inx"></param>
    ''' <param name="Saup"></param>
    ''' <param name="Weibgu"></param>
    ''' <param name="Yuhyung"></param>
    ''' <param name="Ymd"></param>
    ''' <param name="Kwamok"></param>
    ''' <returns></returns>
    Private Function changeDayCheck(dT As DataTable, Inx As Integer, Saup As String, Weibgu As String,
                                    Yuhyung As String, Ymd As String, Kwamok As String) As Boolean
        Dim oDr As DataRow

        changeDayCheck = False

        '외래이고 사업장 입원일수 미포함인 경우만 처리
        If UCase(Trim(WSREC.Local)) = "M" Or UCase(Trim(WKSREC(Saup).kSetup28)) = "Y" Then
            ' The last row always counts as a change of day, because there is no next row to
            ' compare with.
            If dT.Rows.Count - 1 = Inx Then
                changeDayCheck = True
            Else
                oDr = dT.Rows(Inx + 1)
                ' Only the next row is compared, so the rows must be ordered with the same day's
                ' entries adjacent.
                If Trim(Ymd) <> Trim(oDr.Item("jr_ymd") & "") Then
                    changeDayCheck = True
                ElseIf Trim(Weibgu) = "2" And Trim(Yuhyung) = "05" And Trim(Kwamok) = "03" And
                     Trim(oDr.Item("jr_kwamok") & "") <> "03" Then
                    changeDayCheck = True
                ElseIf Trim(Weibgu) = "2" And Trim(Yuhyung) = "05" And Trim(Kwamok) <> "03" And
                     Trim(oDr.Item("jr_kwamok") & "") = "03" Then
                    changeDayCheck = True
                ElseIf Trim(Weibgu) = "2" Then
                    changeDayCheck = True
                End If
            End If
        Else
            ' Outside the condition above, every row is treated as a change of day.
            changeDayCheck = True
        End If
    End Function
    ''' <summary>
    ''' 기 청구금액 데이터 찾기
    ''' </summary>
    ''' <param name="Chart"></param>
    ''' <param name="Ibymd"></param>
    ''' <returns></returns>
    Private Function prevKumakSeek(Chart As String, Ibymd As String, Optional ByRef sangGubun As String = "") As Double
        Dim oDT As DataTable
        Dim SQL As String
        SQL = "SELECT it_sangkumak, it_sanggubun"
        SQL = SQL & ControlChars.Lf & "FROM it "
        SQL = SQL & ControlChars.Lf & "WHERE it_chart = '" & SqlText(Chart) & "' "
        SQL = SQL & ControlChars.Lf & "AND it_ibymd = '" & SqlText(Ibymd) & "' "
        oDT = modCommon.My_SELECT(modCommon.myCon, SQL, WSREC.DBDir)

        ' Without an it row the prior amount is 0 and sangGubun becomes "0".
        If oDT.Rows.Count < 1 Then
            prevKumakSeek = 0
            sangGubun = "0"
            Exit Function
        End If

        ' A null amount gives 0, but sangGubun is still read from the same row.
        If IsDBNull(oDT.Rows(0).Item("it_sangkumak")) Then
            prevKumakSeek = 0
        Else
            prevKumakSeek = CDbl(oDT.Rows(0).Item("it_sangkumak"))
        End If
        sangGubun = Trim(oDT.Rows(0).Item("it_sanggubun") & "")
        ' A blank, non-numeric or zero code is normalised to "0".
        If Val(sangGubun) = 0 Then sangGubun = 0
        oDT = Nothing
    End Function
    ''' <summary>
    ''' 대상자 이원 내역을 읽어서 배열에 담아준다.
    '''    배열의 첨자는 1번 부터 주어짐.
    '''    즉, 첫번째 첨자는 1번임.
    '''    암묵적인 규약임
    ''' </summary>
    ''' <param name="clR">대상자 이원내역을 담아줄 배열</param>
    ''' <param name="Saup">사업장</param>
    ''' <param name="Chart">차트번호</param>
    ''' <param name="Yuhyung">서비스유형</param>
    ''' <param name="Symd">시작일자</param>
    ''' <param name="Eymd">종료일자</param>
    ''' <param name="sKwamok">^^;;과목</param>
    ''' <param name="hanCheck">^^;;한방체크</param>
    ''' <param name="coronaIndex">코로나19 체크</param>
    ''' <returns></returns>
    Public Function IbwonListRead(ByRef clR() As calculateListRecord, Saup As String, Chart As String,
                     Yuhyung As String, Symd As String, Eymd As String, Optional sKwamok As String = "",
                     Optional hanCheck As Integer = 0, Optional coronaIndex As String = "0",
                     Optional sIbymd As String = "") As Boolean
        Dim oDR As DataRow
        Dim oDT As DataTable
        Dim SQL As String
        Dim uBnd As Integer
        Dim oRec As calculateListRecord

        oRec = New calculateListRecord()

        Try
            ' clR must already be dimensioned, because UBound fails on an unallocated array. New
            ' entries are appended after the existing ones and never replace them.
            uBnd = UBound(clR)
            SQL = " SELECT ch_itauto, ch_auto, ch_saup, ch_ibymd, ch_startymd, ch_endymd, ch_jabo, ch_kwamok, ch_etc7, ch_etc5 FROM ich "
            SQL = SQL & " WHERE ch_chart = '" & SqlText(Chart) & "' "
            If Trim(sIbymd) <> "" Then SQL = SQL & " AND ch_ibymd = '" & SqlText(sIbymd) & "' "
            SQL = SQL & " AND ch_yuhyung = '" & SqlText(Yuhyung) & "' "
            ' Dates are compared as text, so this only works while every date column and argument
            ' uses the same fixed-width format. An open period has an empty end date and is kept
            ' if it starts on or before Eymd. A closed period is kept if it overlaps Symd through
            ' Eymd.
            SQL = SQL & " AND ( ( ch_startymd <= '" & SqlText(Eymd) & "' AND ch_endymd = '' ) "
            SQL = SQL & " OR ( ch_startymd <= '" & SqlText(Eymd) & "' AND ch_endymd >= '" & SqlText(Symd) & "' )) "
            If Trim(sKwamok) <> "" Then
                SQL = SQL & " AND ch_kwamok = '" & SqlText(sKwamok) & "' "
            End If
            Select Case hanCheck
                Case 1
                    ' hanCheck 1 keeps subjects below '80', and 2 keeps '80' and above, both by
                    ' text comparison. Any other value applies no subject filter.
                    SQL = SQL & " AND ch_kwamok < '80' "
                Case 2
                    SQL = SQL & " AND ch_kwamok >= '80' "
            End Select
            If Trim(coronaIndex) = "1" Then
                ' Only coronaIndex "1" narrows the query to these three codes.
                SQL = SQL & " AND ch_etc7 IN ( 'Z002', 'Z007', 'Z009' ) "
            End If
            SQL = SQL & " ORDER BY ch_startymd ASC "

            oDT = My_SELECT(myCon, SQL, WSREC.DBDir)
            ' With no matching period, one default record covering the whole range is still
            ' appended, and the function returns False. Callers therefore always get an entry for
            ' this chart.
            If oDT.Rows.Count < 1 Then

                uBnd = uBnd + 1
                ReDim Preserve clR(uBnd)
                With clR(uBnd)
                    .Initialize()
                    .itAuto = 0
                    .chAuto = 0
                    .Saup = Saup
                    .Weibgu = "1"
                    .Chart = Chart
                    .Yuhyung = Yuhyung
                    .Jinchal = ""
                    .FIbymd = ""
                    .Ibymd = ""
                    .Teymd = ""
                    .Jabo = ""
                    .Kwamok = ""
                    .Symd = Symd
                    .Eymd = Eymd
                    .itVCode = ""
                    .itSanghae = ""
                    .coronaIndex = coronaIndex '코로나19 체크
                End With
                oDT = Nothing
                IbwonListRead = False
                Exit Function
            End If

            IbwonListRead = True

            For Each oDR In oDT.Rows
                oRec.Initialize()
                oRec.itAuto = CDbl(oDR.Item("ch_itauto"))
                oRec.chAuto = CDbl(oDR.Item("ch_auto"))
                oRec.Saup = Trim(oDR.Item("ch_saup") & "")
                oRec.Weibgu = "1"
                oRec.Chart = Chart
                oRec.Yuhyung = Yuhyung
                oRec.Jinchal = ""
                oRec.Ibymd = Trim(oDR.Item("ch_ibymd") & "")
                ' Teymd is filled through the ByRef argument. The readmission checks below depend
                ' on it.
                oRec.FIbymd = firstIbymdSeek(Chart, oRec.Ibymd, oRec.Teymd)
                oRec.Jabo = Trim(oDR.Item("ch_jabo") & "")
                oRec.itVCode = Trim(oDR.Item("ch_etc7") & "")
                oRec.Kwamok = Trim(oDR.Item("ch_kwamok") & "")
                oRec.Symd = Trim(oDR.Item("ch_startymd") & "")
                ' The period is clipped to the requested range. A start before Symd becomes Symd,
                ' and an empty end or one after Eymd becomes Eymd.
                If Trim(oRec.Symd) < Trim(Symd) Then oRec.Symd = Trim(Symd)

                oRec.Eymd = Trim(oDR.Item("ch_endymd") & "")
                If Trim(oRec.Eymd) = "" Or Trim(oRec.Eymd) > Trim(Eymd) Then oRec.Eymd = Trim(Eymd)
                ' Startymd holds the requested start, not the clipped period start.
                oRec.Startymd = Symd
                oRec.prevBonKumak = prevKumakSeek(oRec.Chart, oRec.Ibymd, oRec.sangGubun) '기 청구금액
                If Trim(oRec.Jabo) = "3" Then
                    oRec.itSanghae = Trim((oDR.Item("ch_etc5") & ""))
                End If
                ' The readmission checks are skipped when the admission date equals Teymd, or when
                ' one admission was requested through sIbymd.
                If Trim(oRec.Ibymd) = Trim(oRec.Teymd) Or Trim(sIbymd) <> "" Then
                Else
                    ' A period admitted on the last day of the range is dropped when reIbwonCheck
                    ' in mode "1" returns "1".
                    If Trim(oRec.Ibymd) = Trim(Eymd) Then
                        If clsCalcModule.reIbwonCheck(Chart, oRec.Ibymd, Eymd, "1") = "1" Then
                            GoTo end2
                        End If
                    End If

                    ' A period whose Teymd is the first day of the range is dropped when
                    ' reIbwonCheck in mode "2" returns "1".
                    If Trim(oRec.Teymd) = Trim(Symd) Then
                        If clsCalcModule.reIbwonCheck(Chart, oRec.Ibymd, Symd, "2") = "1" Then
                            GoTo end2
                        End If
                    End If
                End If

                ' Records are appended in ascending start-date order, as the query returns them.
                uBnd = uBnd + 1
                ReDim Preserve clR(uBnd)
                clR(uBnd) = oRec
end2:
            Next

            oDT = Nothing
            IbwonListRead = True

        Catch ex As Exception
            ' Entries appended before the error stay in clR, yet the function returns False.
            ErrLog2(ex.Message, True)
            IbwonListRead = False
        End Try
    End Function
    ''' <summary>
    ''' 실제 내역이 발생된 첫번째 이원내역을 찾는다.
    '''    이유는 전이시 최종이원에서 이전 이원내역을 참조해야 하는 경우 이전 이원내역을 찾을때
    '''    모든 이원내역을 다시 찾게 된다.
    '''    약간의 부하를 줄여기 위해서 만든 함수
    ''' </summary>
    ''' <param name="Chart"></param>
    ''' <param name="Ibymd"></param>
    ''' <param name="Teymd"></param>
    ''' <returns></returns>
    Public Function firstIbymdSeek(Chart As String, Ibymd As String, Optional ByRef Teymd As String = "") As String
        Dim oDR As DataRow
        Dim oDT As DataTable
        Dim SQL As String

        Try
            SQL = " SELECT it_fymd, it_teymd FROM it "
            SQL = SQL & " WHERE it_chart = '" & SqlText(Chart) & "' "
            SQL = SQL & " AND it_ibymd = '" & SqlText(Ibymd) & "' "
            oDT = My_SELECT(myCon, SQL, WSREC.DBDir)

            If oDT.Rows.Count = 0 Then
                Teymd = ""
                firstIbymdSeek = ""
                Exit Function
            End If

            ' Only the first row is used if several match.
            oDR = oDT.Select()(0)
            Teymd = Trim(oDR.Item("it_teymd") & "")
            firstIbymdSeek = Trim(oDR.Item("it_fymd") & "")

            oDT = Nothing

        Catch ex As Exception
            ErrLog2(ex.Message, True)
            ' On error, Teymd keeps any value it was given before the failure.
            firstIbymdSeek = "" '에러가 발생하면 비어있음.
        End Try
    End Function
    ''' <summary>
    ''' 전역 기본이원 정보 설정
    ''' </summary>
    ''' <param name="oacR"></param>
    ''' <param name="oclR"></param>
    ''' <remarks></remarks>
    Public Sub baseAdRecordSetting(ByRef oacR As accountCalculateRecord, oclR As calculateListRecord)
        ' Initialize runs first, so every field other than clR starts from its reset value.
        oacR.Initialize()
        oacR.clR = oclR
    End Sub
End Module
