' Builds itemised treatment-cost records for one chart over a date range, split into billing
' units. accountCalculate first loads the patient row (wj). For inpatients (Weibgu "1") it uses
' IbwonListRead to turn the range into insurance periods; for outpatients it groups reception rows
' (jr) into units that end where changeDayCheck returns True. Each unit's lines come from monthly
' jy tables, plus trust tables for inpatients, and go to unitAdd. unitAdd prices each line with
' linePricing, totals them with amountSum and sntItemAdd, and fills the patient, disease and
' licence fields. The `counted` string lives for one accountCalculate call, so visit days and
' prior-billed amounts are each counted once across units.
Imports cspCalculateStructure.clsCalculateStructure
Imports cspModCommon
Imports MySql.Data.MySqlClient
Module modAccountCalculate
    ''' <summary>
    ''' Read by jinryoDbSeek: True makes gubun end in "chung", False in "jinryo", and gubun is what
    ''' monthFill passes to TableExist.
    ''' </summary>
    Friend MOVINGDATA As Boolean = False
    Friend LOADINGSTATUS As Boolean = True
    Friend NONMSGBOX As Boolean = False '월말결산에 따른 메시지 발생유무
    ''' <summary>
    ''' SQL 문자열 값 이스케이프
    ''' </summary>
    Private Function SqlText(value As String) As String
        ' Nothing and "" are returned unchanged; VB's & turns Nothing into "", so the quoted
        ' literal built by the caller stays well formed.
        If String.IsNullOrEmpty(value) Then Return value
        ' Escapes quotes and backslashes so the value can sit inside the single-quoted literals
        ' that prevKumakSeek and IbwonListRead build by concatenation.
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

        ' Period and identity fields come from the unit (clR); person fields come from the wj
        ' record that accountCalculate loaded once for the chart.
        apiR.Saup = clR.Saup
        apiR.Weibgu = clR.Weibgu
        apiR.Chart = clR.Chart
        apiR.Yuhyung = clR.Yuhyung
        apiR.Jinchal = clR.Jinchal
        apiR.Suname = owjR.Suname
        apiR.Sex = owjR.Sex
        ' Age is computed at the unit's start date; Val reads only the leading digits of the first
        ' three characters of the NaiGaesan result.
        apiR.Age = Val(Left(modCommon.NaiGaesan(clR.Symd, owjR.Jumin), 3))
        apiR.birthDay = owjR.BirthDay
        apiR.Jumin = owjR.Jumin
        apiR.Symd = clR.Symd
        apiR.Eymd = clR.Eymd

        apiR.Jongbl = owjR.Jongbl
        apiR.saupKiho = owjR.SaupKiho
        ' For outpatient units clR.Ibymd is empty, so this call receives an empty admission date
        ' together with the unit's end date.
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

        ' True means the outpatient unit ends after row Inx; accountCalculate's inner loop stops
        ' on it.
        changeDayCheck = False

        '외래이고 사업장 입원일수 미포함인 경우만 처리
        If UCase(Trim(WSREC.Local)) = "M" Or UCase(Trim(WKSREC(Saup).kSetup28)) = "Y" Then
            ' The last row always closes the unit, so the caller's loop cannot read past the
            ' table.
            If dT.Rows.Count - 1 = Inx Then
                changeDayCheck = True
            Else
                oDr = dT.Rows(Inx + 1)
                ' A change of date between row Inx and row Inx+1 ends the unit.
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
        ' Reads the already-billed amount for one admission (chart + admission date) and returns
        ' its kind through sangGubun; only the first matching row is used.
        Dim oDT As DataTable
        Dim SQL As String
        SQL = "SELECT it_sangkumak, it_sanggubun"
        SQL = SQL & ControlChars.Lf & "FROM it "
        SQL = SQL & ControlChars.Lf & "WHERE it_chart = '" & SqlText(Chart) & "' "
        SQL = SQL & ControlChars.Lf & "AND it_ibymd = '" & SqlText(Ibymd) & "' "
        oDT = modCommon.My_SELECT(modCommon.myCon, SQL, WSREC.DBDir)

        ' No admission row gives amount 0 and kind "0".
        If oDT.Rows.Count < 1 Then
            prevKumakSeek = 0
            sangGubun = "0"
            Exit Function
        End If

        ' A NULL amount counts as 0, while sangGubun is still read from the row.
        If IsDBNull(oDT.Rows(0).Item("it_sangkumak")) Then
            prevKumakSeek = 0
        Else
            prevKumakSeek = CDbl(oDT.Rows(0).Item("it_sangkumak"))
        End If
        sangGubun = Trim(oDT.Rows(0).Item("it_sanggubun") & "")
        ' Val gives 0 for empty or non-numeric text, so any such kind, as well as a zero, is
        ' normalised to "0".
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
            ' New periods are appended after the current upper bound; accountCalculate passes
            ' clR(0), so the first period lands at index 1.
            uBnd = UBound(clR)
            SQL = " SELECT ch_itauto, ch_auto, ch_saup, ch_ibymd, ch_startymd, ch_endymd, ch_jabo, ch_kwamok, ch_etc7, ch_etc5 FROM ich "
            SQL = SQL & " WHERE ch_chart = '" & SqlText(Chart) & "' "
            If Trim(sIbymd) <> "" Then SQL = SQL & " AND ch_ibymd = '" & SqlText(sIbymd) & "' "
            SQL = SQL & " AND ch_yuhyung = '" & SqlText(Yuhyung) & "' "
            ' A period is kept when it overlaps Symd~Eymd: it starts by Eymd and is either still
            ' open (empty end) or ends on or after Symd. These are string comparisons, which
            ' follow date order for fixed-width date text.
            SQL = SQL & " AND ( ( ch_startymd <= '" & SqlText(Eymd) & "' AND ch_endymd = '' ) "
            SQL = SQL & " OR ( ch_startymd <= '" & SqlText(Eymd) & "' AND ch_endymd >= '" & SqlText(Symd) & "' )) "
            If Trim(sKwamok) <> "" Then
                SQL = SQL & " AND ch_kwamok = '" & SqlText(sKwamok) & "' "
            End If
            ' hanCheck 1 keeps kwamok below "80" and 2 keeps "80" and above (string order); 0 adds
            ' no filter.
            Select Case hanCheck
                Case 1
                    SQL = SQL & " AND ch_kwamok < '80' "
                Case 2
                    SQL = SQL & " AND ch_kwamok >= '80' "
            End Select
            If Trim(coronaIndex) = "1" Then
                SQL = SQL & " AND ch_etc7 IN ( 'Z002', 'Z007', 'Z009' ) "
            End If
            SQL = SQL & " ORDER BY ch_startymd ASC "

            oDT = My_SELECT(myCon, SQL, WSREC.DBDir)
            ' With no period found, one placeholder covering the whole request is appended, with
            ' zero autos and an empty Ibymd. The function then returns False, but accountCalculate
            ' ignores that and still processes the placeholder.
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
                oRec.FIbymd = firstIbymdSeek(Chart, oRec.Ibymd, oRec.Teymd)
                oRec.Jabo = Trim(oDR.Item("ch_jabo") & "")
                oRec.itVCode = Trim(oDR.Item("ch_etc7") & "")
                oRec.Kwamok = Trim(oDR.Item("ch_kwamok") & "")
                oRec.Symd = Trim(oDR.Item("ch_startymd") & "")
                ' The period start is clipped up to the requested Symd.
                If Trim(oRec.Symd) < Trim(Symd) Then oRec.Symd = Trim(Symd)

                oRec.Eymd = Trim(oDR.Item("ch_endymd") & "")
                ' An open or later period end is clipped down to Eymd. For example, a period that
                ' starts before Symd and has an empty end becomes exactly Symd~Eymd.
                If Trim(oRec.Eymd) = "" Or Trim(oRec.Eymd) > Trim(Eymd) Then oRec.Eymd = Trim(Eymd)
                ' Startymd keeps the requested start unclipped, unlike Symd.
                oRec.Startymd = Symd
                ' prevKumakSeek runs once per period, but unitAdd applies the amount only once per
                ' admission.
                oRec.prevBonKumak = prevKumakSeek(oRec.Chart, oRec.Ibymd, oRec.sangGubun) '기 청구금액
                If Trim(oRec.Jabo) = "3" Then
                    oRec.itSanghae = Trim((oDR.Item("ch_etc5") & ""))
                End If
                ' The empty Then branch skips the re-admission checks when the admission and teymd
                ' dates match, or when the caller fixed one admission through sIbymd.
                If Trim(oRec.Ibymd) = Trim(oRec.Teymd) Or Trim(sIbymd) <> "" Then
                Else
                    ' A period whose admission date is the last requested day is dropped when
                    ' reIbwonCheck with mode "1" returns "1".
                    If Trim(oRec.Ibymd) = Trim(Eymd) Then
                        If clsCalcModule.reIbwonCheck(Chart, oRec.Ibymd, Eymd, "1") = "1" Then
                            GoTo end2
                        End If
                    End If

                    ' A period whose teymd is the first requested day is dropped when reIbwonCheck
                    ' with mode "2" returns "1".
                    If Trim(oRec.Teymd) = Trim(Symd) Then
                        If clsCalcModule.reIbwonCheck(Chart, oRec.Ibymd, Symd, "2") = "1" Then
                            GoTo end2
                        End If
                    End If
                End If

                uBnd = uBnd + 1
                ReDim Preserve clR(uBnd)
                clR(uBnd) = oRec
' Jump target for dropped periods: it skips the append and moves on to the next row.
end2:
            Next

            oDT = Nothing
            IbwonListRead = True

        Catch ex As Exception
            ' On an error the message is logged and False is returned; periods appended before the
            ' error stay in clR.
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
        ' Returns it_fymd for the admission and sets Teymd from it_teymd; if no it row exists,
        ' both come back empty.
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

            ' Only the first matching row is used.
            oDR = oDT.Select()(0)
            Teymd = Trim(oDR.Item("it_teymd") & "")
            firstIbymdSeek = Trim(oDR.Item("it_fymd") & "")

            oDT = Nothing

        Catch ex As Exception
            ErrLog2(ex.Message, True)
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
        ' The record is reset before the list record is attached, so nothing from an earlier unit
        ' carries over.
        oacR.Initialize()
        oacR.clR = oclR
    End Sub
    ''' <summary>
    ''' 진료비 세부내역 계산(계산 버튼). 입원은 보험기간(IbwonListRead)마다, 외래는 접수(jr)를
    ''' changeDayCheck 가 끊는 곳까지 한 진료분으로 하여 한 건씩 만든다.
    ''' 결과는 1번부터(0번은 빈 칸), 내역이 없으면 UBound = 0.
    ''' </summary>
    Public Function accountCalculate(Saup As String, Weibgu As String, Chart As String, Yuhyung As String,
                                     Symd As String, Eymd As String, Kwamok As String, hanCheck As Integer,
                                     dataIndex As String, coronaIndex As String, Ibymd As String) As accountCalculateRecord()
        ' Index 0 of both arrays stays empty, because results are appended from index 1.
        Dim acRs(0) As accountCalculateRecord
        Dim clR(0) As calculateListRecord
        Dim oclR As New calculateListRecord
        Dim owjR As New wjtRecord
        Dim oDT, lines As DataTable
        Dim dbName As String, gubun As String = "", counted As String = ""
        Dim i As Integer

        owjR.Initialize()
        ' If the chart has no wj row, owjR keeps its initialised values and the units still get
        ' built.
        oDT = paramSelect("SELECT wj_suname, wj_sex, wj_jumin, wj_birthday, wj_jongbl, wj_saupkiho FROM wj WHERE wj_chart = @chart", "@chart", Chart)
        If oDT.Rows.Count > 0 Then
            With oDT.Rows(0)
                owjR.Suname = Trim(.Item("wj_suname") & "") : owjR.Sex = Trim(.Item("wj_sex") & "")
                owjR.Jumin = Trim(.Item("wj_jumin") & "") : owjR.BirthDay = Trim(.Item("wj_birthday") & "")
                owjR.Jongbl = Trim(.Item("wj_jongbl") & "") : owjR.SaupKiho = Trim(.Item("wj_saupkiho") & "")
            End With
        End If

        If Trim(Weibgu) = "1" Then
            IbwonListRead(clR, Saup, Chart, Yuhyung, Symd, Eymd, Kwamok, hanCheck, coronaIndex, Ibymd)
            For i = 1 To UBound(clR)
                clR(i).dataIndex = dataIndex
                ' The doctor (Jinchal) of each period is taken from its admission's it row; the
                ' placeholder period queries with an empty admission date.
                oDT = paramSelect("SELECT it_jinchal FROM it WHERE it_chart = @chart AND it_ibymd = @ibymd", "@chart", Chart, "@ibymd", clR(i).Ibymd)
                If oDT.Rows.Count > 0 Then clR(i).Jinchal = Trim(oDT.Rows(0).Item("it_jinchal") & "")
                ' The database is chosen per period from its own site and kwamok; a gubun that
                ' starts with "h" marks hanbang lines.
                dbName = jinryoDbSeek(clR(i).Saup, hanCheck, clR(i).Kwamok, gubun)
                lines = New DataTable
                ' dataIndex "1" skips jy lines and "2" skips trust lines; any other value loads
                ' both into the same table.
                If dataIndex <> "1" Then jyLinesFill(lines, clR(i), dbName, gubun, 0)
                If dataIndex <> "2" Then trustLinesFill(lines, clR(i))
                unitAdd(acRs, clR(i), owjR, lines, Left(gubun, 1) = "h", counted)
            Next
        Else
            ' Outpatients pass an empty kwamok, so hanbang is selected only when hanCheck is 2.
            dbName = jinryoDbSeek(Saup, hanCheck, "", gubun)
            oDT = New DataTable
            ' monthFill appends month by month, so rows are ordered by month first and then by
            ' date, kwamok and auto within each month. Cancelled receptions (jr_dc '1') are
            ' excluded.
            monthFill(oDT, "jr", dbName, gubun, Symd, Eymd, "SELECT jr_auto, jr_ymd, jr_kwamok, jr_jinchal FROM {0} " &
                      "WHERE jr_weibgu = '2' AND jr_chart = @chart AND jr_yuhyung = @yuhyung AND jr_ymd >= @symd AND jr_ymd <= @eymd " &
                      "AND jr_dc <> '1' ORDER BY jr_ymd, jr_kwamok, jr_auto", "@chart", Chart, "@yuhyung", Yuhyung, "@symd", Symd, "@eymd", Eymd)
            ' i walks the jr rows; the inner Do consumes rows until changeDayCheck reports the end
            ' of a unit.
            i = 0
            Do While i < oDT.Rows.Count
                oclR.Initialize()
                oclR.Saup = Saup : oclR.Weibgu = "2" : oclR.Chart = Chart : oclR.Yuhyung = Yuhyung : oclR.Startymd = Symd
                oclR.dataIndex = dataIndex : oclR.coronaIndex = coronaIndex
                oclR.Jinchal = Trim(oDT.Rows(i).Item("jr_jinchal") & "") : oclR.Kwamok = Trim(oDT.Rows(i).Item("jr_kwamok") & "")
                oclR.Symd = Trim(oDT.Rows(i).Item("jr_ymd") & "")
                lines = New DataTable
                Do
                    oclR.Eymd = Trim(oDT.Rows(i).Item("jr_ymd") & "")
                    ' A positive jr_auto limits the jy lines to that reception; the lines of every
                    ' consumed row accumulate in the same table.
                    jyLinesFill(lines, oclR, dbName, gubun, CDbl(oDT.Rows(i).Item("jr_auto")))
                    i += 1
                Loop Until changeDayCheck(oDT, i - 1, Saup, "2", Yuhyung, oclR.Eymd, Trim(oDT.Rows(i - 1).Item("jr_kwamok") & ""))
                unitAdd(acRs, oclR, owjR, lines, Left(gubun, 1) = "h", counted)
            Loop
        End If
        Return acRs
    End Function
    ''' <summary>
    ''' 진료분 한 건: 줄마다 값을 매기고 합계, 환자, 상병, 면허번호, (외래) 일자별 1건을 채운다.
    ''' 줄이 없는 진료분은 넣지 않는다. counted 는 이미 센 진료일(D)과 기 청구금액을 넣은 입원(I).
    ''' </summary>
    Private Sub unitAdd(ByRef acRs() As accountCalculateRecord, oclR As calculateListRecord, owjR As wjtRecord,
                        lines As DataTable, hanbang As Boolean, ByRef counted As String)
        Dim acR As New accountCalculateRecord
        Dim tR As New treatmentRecord
        Dim n As Integer = 0

        ' Each unit starts from a fresh record that holds a copy of its list record.
        baseAdRecordSetting(acR, oclR)
        For Each oDr As DataRow In lines.Rows
            tR.Initialize()
            tR.ysCode = Trim(oDr.Item("jy_yscode") & "") : tR.yCode = Trim(oDr.Item("jy_ycode") & "")
            tR.ysMyung = Trim(oDr.Item("jy_myung") & "")
            tR.hCode = Trim(oDr.Item("jy_hcode") & "") : tR.mCode = Trim(oDr.Item("jy_mcode") & "")
            tR.ohCode = tR.hCode : tR.omCode = tR.mCode
            tR.Gu = UCase(Trim(oDr.Item("jy_gu") & "")) : tR.Wecode = Trim(oDr.Item("jy_wecode") & "")
            tR.Danga = CDbl(oDr.Item("jy_danga")) : tR.Ilto = CDbl(oDr.Item("jy_ilto"))
            tR.Haesu = CInt(oDr.Item("jy_haesu")) : tR.Chongto = CInt(oDr.Item("jy_chongto")) : tR.hToyak = CDbl(oDr.Item("jy_htoyak"))
            tR.Ymd = Trim(oDr.Item("jy_ymd") & "") : tR.Fymd = tR.Ymd : tR.Lymd = tR.Ymd
            tR.Saup = oclR.Saup : tR.Hanbang = If(hanbang, "Y", "")
            ' Only trust lines carry jy_trust = "1". When both sources fill one table, jy rows
            ' have NULL there, and NULL & "" gives "", so they read as False.
            tR.isTrust = lines.Columns.Contains("jy_trust") AndAlso oDr.Item("jy_trust") & "" = "1"
            ' Composite key made of site, code, Gu, unit price, count, hanbang flag and a trust
            ' marker.
            tR.Key = tR.Saup & "|" & tR.ysCode & "|" & tR.Gu & "|" & tR.Danga & "|" & tR.Haesu & "|" & tR.Hanbang & If(tR.isTrust, "|T", "")
            ' Deleted lines (Gu 5/6) are neither stored nor counted as visit days.
            If Not linePricing(tR, oclR.Weibgu) Then Continue For
            n += 1
            ReDim Preserve acR.trR(n)
            acR.trR(n) = tR
            ' "D" + date is added to counted once per call, so a date that appears in several
            ' units adds to jinryoIlsu only in the first one.
            If InStr(counted, "D" & tR.Ymd) = 0 Then
                counted &= "D" & tR.Ymd
                acR.jinryoIlsu += 1
            End If
        Next
        ' A unit with no priced lines is not appended to acRs.
        If n = 0 Then Exit Sub

        apiRecordSetting(acR.apiR, owjR, oclR, "")
        acR.itR.Ibymd = oclR.Ibymd : acR.itR.Jaboyn = oclR.Jabo
        amountSum(acR.trR, acR.totR, acR.sntR)
        ' prevKumakSeek(IbwonListRead)의 기 청구금액은 입원 한 번에 한 번만
        If oclR.Ibymd <> "" And InStr(counted, "I" & oclR.Ibymd) = 0 Then
            counted &= "I" & oclR.Ibymd
            acR.totR.sangKumak = oclR.prevBonKumak : acR.sntR.sangKumak = oclR.prevBonKumak
        End If
        acR.dsR = diseaseRead(oclR.Chart, oclR.Symd, oclR.Eymd)
        modCommon.doctorKwamokSeek(acR.apiR.Jinchal, oclR.Symd, acR.Meonheo)
        ' Only outpatient units get the single per-day entry; it shares the unit's totals, lines
        ' and diseases.
        If oclR.Weibgu = "2" Then
            ' changeDayCheck 는 날짜가 바뀌면 진료분을 끊으므로 외래 진료분은 하루치: 일자별 출력용 1건
            ReDim acR.adsR(1)
            With acR.adsR(1)
                .Initialize()
                .jrR.Saup = acR.apiR.Saup : .jrR.Weibgu = "2" : .jrR.Chart = acR.apiR.Chart : .jrR.Yuhyung = acR.apiR.Yuhyung
                .jrR.Jinchal = acR.apiR.Jinchal : .jrR.Ymd = oclR.Symd : .jrR.Suname = acR.apiR.Suname : .jrR.Sex = acR.apiR.Sex
                .jrR.Age = acR.apiR.Age : .jrR.Jongbl = acR.apiR.Jongbl : .jrR.SaupKiho = acR.apiR.saupKiho : .jrR.Gongsang = acR.apiR.Gongsang
                .totR = acR.totR : .sntR = acR.sntR : .trR = acR.trR : .dsR = acR.dsR
            End With
        End If
        ' The unit is appended after the current last index, which keeps slot 0 empty.
        ReDim Preserve acRs(UBound(acRs) + 1)
        acRs(UBound(acRs)) = acR
    End Sub
    ''' <summary>
    ''' 줄 금액과 부담 나누기(Gu). False 면 삭제 줄(5, 6)이라 내역에서 뺀다.
    ''' </summary>
    Private Function linePricing(ByRef tR As treatmentRecord, Weibgu As String) As Boolean
        ' -1 means no insured split; only the cases that set a rate fill bonKumak and chungKumak.
        Dim bonRate As Double = -1
        ' 금액 = 단가 × 일투 × 총투 (× 횟수, 0보다 클 때), 원 미만 절사
        tR.Kumak = wonCut(tR.Danga * tR.Ilto * tR.Chongto * If(tR.Haesu > 0, tR.Haesu, 1), 1)
        Select Case tR.Gu
            ' Returning False makes unitAdd drop the line.
            Case "5", "6" : Return False                      ' 삭제
            ' With Gu "A", 3703 splits into bon wonCut(1851.5) = 1851 and chung 1852.
            Case "A" : bonRate = 0.5                           ' 선별급여 본인 50 %
            Case "B" : bonRate = 0.8                           ' 선별급여 본인 80 %
            Case "D" : bonRate = 0.3                           ' 선별급여 본인 30 %
            Case "E" : bonRate = 0.9                           ' 선별급여 본인 90 %
            Case "3", "7" : tR.allKumak = tR.Kumak             ' 100/100, 자보환자납부: 전액본인부담
            Case "1", "2" : tR.bigupKumak = tR.Kumak           ' 비급여
            ' The amount is computed first and then zeroed, so free lines add nothing to any
            ' total.
            Case "8", "9" : tR.Kumak = 0                       ' 무료
            ' This branch also takes "", "0" and any code not listed. For example, an outpatient
            ' 10000 gives bon 3000 and chung 7000.
            Case Else : bonRate = If(Weibgu = "1", 0.2, 0.3)   ' 급여(""/"0"): 본인 입원 20 %, 외래 30 %
        End Select
        If bonRate >= 0 Then
            ' 줄 본인부담은 원 미만 절사, 공단은 나머지
            tR.bonKumak = wonCut(tR.Kumak * bonRate, 1)
            tR.chungKumak = tR.Kumak - tR.bonKumak
        End If
        Return True
    End Function
    ''' <summary>
    ''' 진료분 합계. 계(줄 합)와 합계의 차이는 끝수처리뿐: 본인부담 총액만 10원 미만 절사하고
    ''' 공단부담 = 급여총액 - 본인부담. 그 밖의 금액(장애기금, 임신바우처, DRG, 코로나 지원 …)은 0.
    ''' </summary>
    Private Sub amountSum(trR() As treatmentRecord, ByRef totR As totalRecord, ByRef sntR As snTotalRecord)
        ' Line patient shares are summed unrounded; the 10-won cut is applied only to the total.
        Dim bon As Double = 0
        For i As Integer = 1 To UBound(trR)
            ' chongKumak holds only the insured part: full-self (3/7) and non-covered (1/2) lines
            ' add 0 here.
            totR.chongKumak += trR(i).Kumak - trR(i).allKumak - trR(i).bigupKumak
            bon += trR(i).bonKumak
            totR.Kumak3 += trR(i).allKumak
            totR.bigupKumak += trR(i).bigupKumak
            sntItemAdd(sntR, trR(i))
        Next
        ' Example: line shares 1851 + 3000 = 4851 give bonKumak 4850. With chongKumak 13703,
        ' chungKumak is 8853, so the cut-off remainder goes to the insurer's share.
        totR.bonKumak = wonCut(bon, 10)
        totR.chungKumak = totR.chongKumak - totR.bonKumak
        totR.allChongKumak = totR.chongKumak + totR.Kumak3 + totR.bigupKumak
        totR.sChong = totR.allChongKumak
        ' The patient's total also includes all full-self and non-covered amounts.
        totR.sBonKumak = totR.bonKumak + totR.Kumak3 + totR.bigupKumak
        sntR.chongKumak = totR.chongKumak : sntR.bonKumak = totR.bonKumak : sntR.chungKumak = totR.chungKumak
        sntR.allKumak = totR.Kumak3 : sntR.bigupKumak = totR.bigupKumak
        sntR.AllChongKumak = totR.allChongKumak : sntR.sChong = totR.sChong
    End Sub
    ''' <summary>
    ''' 항목별 합계(sntR) 분류는 여기 한 곳: hCode 로 나누고, 투약·주사는 mCode "01" 이 행위료(1),
    ''' 그 밖은 약품비(2). 한방 줄의 04-07 은 이름이 달라 한방 항목으로.
    ''' </summary>
    Private Sub sntItemAdd(ByRef sntR As snTotalRecord, tR As treatmentRecord)
        Dim h As String = tR.hCode
        ' Hanbang lines coded 04-07 get an "H" prefix, so 04 goes to hSisul, 05 to Lab, 06 to
        ' hMulri and 07 to Kita instead of the regular items.
        If tR.Hanbang = "Y" And h >= "04" And h <= "07" Then h = "H" & h
        Select Case h
            Case "01" : subAdd(sntR.Jin, tR)
            Case "02" : subAdd(sntR.Ib, tR)
            Case "03" : If tR.mCode = "01" Then subAdd(sntR.Toyak1, tR) Else subAdd(sntR.Toyak2, tR)
            Case "04" : If tR.mCode = "01" Then subAdd(sntR.Jusa1, tR) Else subAdd(sntR.Jusa2, tR)
            Case "05" : subAdd(sntR.Machi, tR)
            Case "06" : subAdd(sntR.Ihak, tR)
            Case "07" : subAdd(sntR.Jong, tR)
            Case "08" : subAdd(sntR.Susul, tR)
            Case "09", "H05" : subAdd(sntR.Lab, tR)
            Case "10" : subAdd(sntR.Xray, tR)
            Case "11" : subAdd(sntR.CT, tR)
            Case "12" : subAdd(sntR.MRI, tR)
            Case "16" : subAdd(sntR.Diet, tR)
            Case "H04" : subAdd(sntR.hSisul, tR)               ' 한방 시술 및 처치
            Case "H06" : subAdd(sntR.hMulri, tR)               ' 한방 물리치료
            Case Else : subAdd(sntR.Kita, tR)                  ' 13 예방접종, 14 정액, 15 기타, 17, 18, 한방 요법, 미등록
        End Select
        ' Every line is also added to Total, so Total equals the sum of all item buckets.
        subAdd(sntR.Total, tR)
    End Sub
    Private Sub subAdd(ByRef sR As snTotalSubRecord, tR As treatmentRecord)
        ' Unlike totR.chongKumak, item chongKumak adds the full line amount, including full-self
        ' and non-covered amounts.
        sR.chongKumak += tR.Kumak : sR.bonKumak += tR.bonKumak : sR.chungKumak += tR.chungKumak
        sR.allKumak += tR.allKumak : sR.bigupKumak += tR.bigupKumak
    End Sub
    ''' <summary>
    ''' unit 원 미만 절사(0 쪽으로). 부동소수 오차(2899.9999…)는 먼저 없앤다.
    ''' </summary>
    Private Function wonCut(value As Double, unit As Double) As Double
        ' Rounding to six decimals first turns 2899.9999999 into 2900 before Fix. Example with
        ' unit 10: 4851 / 10 = 485.1, Fix gives 485, result 4850. Fix truncates toward zero, so
        ' negative values move up (-15 with unit 10 gives -10).
        Return Fix(Math.Round(value / unit, 6)) * unit
    End Function
    ''' <summary>
    ''' 진료분의 상병: 차트의 상병 중 진료분 기간에 걸치는 것(취소 제외).
    ''' </summary>
    Private Function diseaseRead(Chart As String, Symd As String, Eymd As String) As diseaseRecord()
        ' Keeps diseases that overlap the unit's period, with an open end counting as ongoing,
        ' excluding ds_dc '1', ordered by part and then start.
        Dim dsR(0) As diseaseRecord
        Dim oDT As DataTable
        oDT = paramSelect("SELECT * FROM disease WHERE ds_chart = @chart AND ds_symd <= @eymd AND (ds_eymd = '' OR ds_eymd >= @symd) " &
                          "AND ds_dc <> '1' ORDER BY ds_part, ds_symd", "@chart", Chart, "@symd", Symd, "@eymd", Eymd)
        ' The array is sized to the row count, so entries are 1..Count and slot 0 stays empty;
        ' with no rows only slot 0 exists.
        ReDim dsR(oDT.Rows.Count)
        For i As Integer = 1 To oDT.Rows.Count
            With oDT.Rows(i - 1)
                dsR(i).skCode = Trim(.Item("ds_code") & "") : dsR(i).skMyung = Trim(.Item("ds_myung") & "")
                dsR(i).Part = Trim(.Item("ds_part") & "") : dsR(i).Kwamok = Trim(.Item("ds_kwamok") & "")
                dsR(i).Symd = Trim(.Item("ds_symd") & "") : dsR(i).Result = Trim(.Item("ds_result") & "")
                dsR(i).Sanghae = Trim(.Item("ds_sanghae") & "") : dsR(i).specialCode = Trim(.Item("ds_specialcode") & "")
                dsR(i).docKind = Trim(.Item("ds_dockind") & "") : dsR(i).docMeonheo = Trim(.Item("ds_docmeonheo") & "")
            End With
        Next
        Return dsR
    End Function
    ''' <summary>
    ''' 진료분의 진료 DB 이름과 TableExist 구분. 한방(한방 선택, 또는 전체에서 과목 80 이상)은 MisDir.
    ''' </summary>
    Private Function jinryoDbSeek(Saup As String, hanCheck As Integer, Kwamok As String, ByRef gubun As String) As String
        ' Example: hanCheck 0 with kwamok "81" counts as hanbang, giving gubun "hjinryo" (when
        ' MOVINGDATA is False) and database WSREC.MisDir & Saup.
        Dim hanbang As Boolean = hanCheck = 2 Or (hanCheck = 0 And Trim(Kwamok) >= "80")
        gubun = If(hanbang, "h", "") & If(MOVINGDATA, "chung", "jinryo")
        Return If(hanbang, WSREC.MisDir, WSREC.JinryoDir) & Saup
    End Function
    ''' <summary>
    ''' 진료분의 처방 줄(jy): 취소 제외, 진료분 기간 안, 외래는 그 접수(jrAuto)의 줄만.
    ''' </summary>
    Private Sub jyLinesFill(lines As DataTable, oclR As calculateListRecord, dbName As String, gubun As String, jrAuto As Double)
        ' jrAuto 0 means the whole period (inpatient); @jrauto is always passed but only used when
        ' positive. IFNULL turns NULL numbers into 0, so the CDbl/CInt calls in unitAdd do not
        ' meet DBNull.
        monthFill(lines, "jy", dbName, gubun, oclR.Symd, oclR.Eymd,
                  "SELECT jy_ymd, jy_yscode, jy_ycode, jy_myung, jy_hcode, jy_mcode, jy_gu, jy_wecode, IFNULL(jy_danga, 0) jy_danga, " &
                  "IFNULL(jy_ilto, 0) jy_ilto, IFNULL(jy_haesu, 0) jy_haesu, IFNULL(jy_chongto, 0) jy_chongto, IFNULL(jy_htoyak, 0) jy_htoyak " &
                  "FROM {0} WHERE jy_saup = @saup AND jy_weibgu = @weibgu AND jy_chart = @chart AND jy_yuhyung = @yuhyung " &
                  "AND jy_ymd >= @symd AND jy_ymd <= @eymd AND jy_dc <> '1'" & If(jrAuto > 0, " AND jy_jrauto = @jrauto", "") &
                  " ORDER BY jy_ymd, jy_auto", "@saup", oclR.Saup, "@weibgu", oclR.Weibgu, "@chart", oclR.Chart,
                  "@yuhyung", oclR.Yuhyung, "@symd", oclR.Symd, "@eymd", oclR.Eymd, "@jrauto", jrAuto)
    End Sub
    ''' <summary>
    ''' 입원 진료분의 위탁진료 줄(주 DB trustlist/trusttreatment, 취소 제외)을 jy 줄의 이름으로, jy_trust = '1'.
    ''' </summary>
    Private Sub trustLinesFill(lines As DataTable, oclR As calculateListRecord)
        ' Trust lines are read from the main database (DBDir), not from the monthly tables, with
        ' the name backquoted.
        Dim db As String = "`" & WSREC.DBDir & "`."
        ' Aliases map the trust columns onto jy names so unitAdd reads both sources alike. The jk
        ' join takes the latest jk row dated on or before the line's date, to supply jy_ycode (''
        ' if none); jy_myung is always empty here.
        paramFill(lines, "SELECT tl_ymd jy_ymd, tt_yscode jy_yscode, IFNULL(jk_ycode, '') jy_ycode, '' jy_myung, tt_hcode jy_hcode, tt_mcode jy_mcode, tt_gu jy_gu, " &
                  "'*' jy_wecode, tt_danga jy_danga, tt_ilto jy_ilto, tt_haesu jy_haesu, tt_chongto jy_chongto, tt_htoyak jy_htoyak, '1' jy_trust " &
                  "FROM " & db & "trustlist INNER JOIN " & db & "trusttreatment ON tl_auto = tt_tlauto AND tl_ymd = tt_ymd " &
                  "LEFT JOIN " & db & "jk ON jk_code = tt_yscode AND jk_ymd = (SELECT MAX(jk_ymd) FROM " & db & "jk WHERE jk_code = tt_yscode AND jk_ymd <= tt_ymd) " &
                  "WHERE tl_saup = @saup AND tl_chart = @chart AND tl_yuhyung = @yuhyung AND tl_ymd >= @symd AND tl_ymd <= @eymd " &
                  "AND tl_dc <> '1' AND tt_dc <> '1' ORDER BY tl_ymd, tt_dup", "@saup", oclR.Saup, "@chart", oclR.Chart,
                  "@yuhyung", oclR.Yuhyung, "@symd", oclR.Symd, "@eymd", oclR.Eymd)
    End Sub
    ''' <summary>
    ''' 월 테이블(family & yyyyMM)에서 Symd~Eymd 의 달마다, 있는 테이블만 읽어 oDT 에 덧붙인다.
    ''' sSql 의 {0} 은 DB 이름을 붙인 테이블 이름.
    ''' </summary>
    Private Sub monthFill(oDT As DataTable, family As String, dbName As String, gubun As String, Symd As String, Eymd As String,
                          sSql As String, ParamArray prm() As Object)
        ' ym is the yyyyMM part of Symd; the loop covers every month up to Eymd's month inclusive,
        ' compared as strings.
        Dim ym As String = Left(Symd, 6)
        Do While ym <= Left(Eymd, 6)
            ' Months whose table TableExist does not report are skipped silently, so a range with
            ' no tables leaves oDT empty.
            If TableExist(myCon, gubun, dbName, family & ym, False) Then paramFill(oDT, String.Format(sSql, "`" & dbName & "`." & family & ym), prm)
            ' DateSerial rolls month 13 over to month 1 of the next year, so the loop crosses year
            ' ends.
            ym = Format(DateSerial(CInt(Left(ym, 4)), CInt(Mid(ym, 5, 2)) + 1, 1), "yyyyMM")
        Loop
    End Sub
    ''' <summary>
    ''' 매개변수(이름, 값 쌍) SELECT 결과를 oDT 에 덧붙인다.
    ''' </summary>
    Private Sub paramFill(oDT As DataTable, sSql As String, ParamArray prm() As Object)
        ' The command runs on the shared myCon.
        Using cmd As New MySqlCommand(sSql, myCon)
            ' prm holds name, value pairs; Step 2 up to UBound-1 reads each pair, and an odd
            ' trailing item is ignored.
            For i As Integer = 0 To UBound(prm) - 1 Step 2
                cmd.Parameters.AddWithValue(CStr(prm(i)), prm(i + 1))
            Next
            Using da As New MySqlDataAdapter(cmd)
                ' Fill appends rows to oDT and adds any columns not yet in its schema; this is how
                ' trust lines gain jy_trust alongside jy lines.
                da.Fill(oDT)
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' A new table per call, so results never mix with an earlier query.
    ''' </summary>
    Private Function paramSelect(sSql As String, ParamArray prm() As Object) As DataTable
        Dim oDT As New DataTable
        paramFill(oDT, sSql, prm)
        Return oDT
    End Function
End Module
