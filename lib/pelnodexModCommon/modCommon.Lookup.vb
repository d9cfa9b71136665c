Imports MySql.Data.MySqlClient

Namespace pelnodexModCommon
    Partial Public Module modCommon

        ' 파라미터(@p0, @p1 …) SQL, dbName 에서 실행 ("" = 연결의 기본 DB)
        Friend Function PrmSelect(sSql As String, dbName As String, ParamArray v() As Object) As DataTable
            ' Always runs on myCon. Parameters are matched by position to @p0, @p1 and so on.
            Return OnDb(myCon, dbName, Function()
                                           Dim dt As New DataTable
                                           Using da As New MySqlDataAdapter(PrmCmd(sSql, v))
                                               da.Fill(dt)
                                           End Using
                                           Return dt
                                       End Function)
        End Function

        Friend Function PrmValue(sSql As String, dbName As String, ParamArray v() As Object) As String
            ' Returns the first column of the first row, trimmed. No rows, or a DBNull value,
            ' gives "".
            Dim dt As DataTable = PrmSelect(sSql, dbName, v)
            If dt.Rows.Count = 0 Then Return ""
            Return Trim(dt.Rows(0)(0) & "")
        End Function

        Friend Function PrmExecute(sSql As String, dbName As String, ParamArray v() As Object) As Long
            Return OnDb(myCon, dbName, Function()
                                           Using cmd As MySqlCommand = PrmCmd(sSql, v)
                                               cmd.ExecuteNonQuery()
                                               Return cmd.LastInsertedId
                                           End Using
                                       End Function)
        End Function

        ''' <summary>
        ''' The command is bound to myCon, so it is meant to run inside OnDb on that connection.
        ''' </summary>
        Private Function PrmCmd(sSql As String, v() As Object) As MySqlCommand
            Dim cmd As New MySqlCommand(sSql, myCon)
            ' v(i) becomes "@p" & i. With no values, UBound is -1 and no parameters are added.
            For i As Integer = 0 To UBound(v)
                cmd.Parameters.AddWithValue("@p" & i, v(i))
            Next
            Return cmd
        End Function

#Region "lookups"
        Public Function CodeMyungSeek(kind As String, code As String, Optional p3 As Boolean = False, Optional p4 As String = "", Optional p5 As Boolean = False) As String
            ' The code is trimmed, and the lookup runs in WSREC.DBDir. When no row is found the
            ' result is "".
            Return PrmValue("SELECT cm_name FROM codemyung WHERE cm_kind = @p0 AND cm_code = @p1", WSREC.DBDir, kind, Trim(code & ""))
        End Function

        Public Function SaupkihoNameSeek(con As MySqlConnection, saupKiho As String, Optional dbName As String = "") As String
            Return PrmValue("SELECT sk_name FROM saupkiho WHERE sk_kiho = @p0", dbName, Trim(saupKiho & ""))
        End Function

        ' 진료실(jinchal)의 ymd 당시 담당의사
        Private Function doctorRow(jinchal As String, ymd As String) As DataRow
            ' Picks the doctor whose period covers ymd: the start is on or before ymd, and the end
            ' is empty or on or after ymd. When several periods match, the latest start wins.
            ' These are string comparisons, so ymd must use the same fixed-width format as the
            ' columns.
            Dim sSql As String = "SELECT doctor_name, doctor_kwamok, doctor_meonheo FROM doctor " &
                " WHERE doctor_jinchal = @p0 AND doctor_symd <= @p1 AND (doctor_eymd = '' OR doctor_eymd >= @p1) " &
                " ORDER BY doctor_symd DESC LIMIT 1"
            Dim dt As DataTable = PrmSelect(sSql, WSREC.DBDir, Trim(jinchal & ""), Trim(ymd & ""))
            ' When no doctor matches, a blank row with the same columns is returned. Callers then
            ' read DBNull, which turns into "", instead of failing.
            If dt.Rows.Count = 0 Then Return dt.NewRow()
            Return dt.Rows(0)
        End Function

        ''' <summary>
        ''' The licence column comes back through ByRef meonheo, and the subject is returned.
        ''' </summary>
        Public Function doctorKwamokSeek(jinchal As String, ymd As String, ByRef meonheo As String) As String
            Dim r As DataRow = doctorRow(jinchal, ymd)
            meonheo = Trim(r("doctor_meonheo") & "")
            Return Trim(r("doctor_kwamok") & "")
        End Function

        Public Function doctorNameSeek(jinchal As String, ymd As String) As String
            Return Trim(doctorRow(jinchal, ymd)("doctor_name") & "")
        End Function

        ''' <summary>
        ''' Name and subject come from the same matched row.
        ''' </summary>
        Public Function jinchalMyungSeek(jinchal As String, ymd As String, ByRef kwamok As String) As String
            Dim r As DataRow = doctorRow(jinchal, ymd)
            kwamok = Trim(r("doctor_kwamok") & "")
            Return Trim(r("doctor_name") & "")
        End Function

        Public Function chojaeNameSeek(p1 As String, chojae As String, ymd As String) As String
            ' Looks up chojae under the fixed code kind "초재진".
            Return CodeMyungSeek("초재진", chojae)
        End Function

        Public Function wjJuminSeek(chart As String) As String
            Return PrmValue("SELECT wj_jumin FROM wj WHERE wj_chart = @p0", WSREC.DBDir, Trim(chart & ""))
        End Function

        ' 입원(chart, ibymd)의 ymd 당시 병실: 병실이동(bsh)이 없으면 it_bscode
        Public Sub bshJinchalSeek(con As MySqlConnection, chart As String, ibymd As String, ymd As String, ByRef bsCode As String)
            ' Takes the latest bsh entry on or before ymd for this admission.
            bsCode = PrmValue("SELECT bsh_bscode FROM bsh WHERE bsh_chart = @p0 AND bsh_ibymd = @p1 AND bsh_ymd <= @p2 ORDER BY bsh_ymd DESC LIMIT 1",
                              WSREC.DBDir, chart, ibymd, ymd)
            ' If there is no bsh entry, or its code is blank, the admission's own it_bscode is
            ' used.
            If bsCode = "" Then bsCode = PrmValue("SELECT it_bscode FROM it WHERE it_chart = @p0 AND it_ibymd = @p1", WSREC.DBDir, chart, ibymd)
        End Sub

        Public Function HistoryTableNameSeek(chart As String, hanbang As Boolean) As String
            ' Only hanbang decides the result: "hdd" when it is set, otherwise "dd".
            Return If(hanbang, "hdd", "dd")
        End Function

        ' 접수(jr)의 살아있는 jy 건수(jr_jycnt)를 다시 계산
        Public Sub jrInfoAdd(dbName As String, jrTable As String, jyTable As String, saup As String, weibgu As String, chart As String,
                             yuhyung As String, jinchal As String, ymd As String)
            ' The table names are pasted into the SQL as given, because identifiers cannot be
            ' parameters. Every jr row that a matching jy row refers to gets a new count of its
            ' linked jy rows whose jy_dc is not '1'.
            Dim sSql As String = "UPDATE " & jrTable & " SET jr_jycnt = (SELECT COUNT(*) FROM " & jyTable & " WHERE jy_jrauto = jr_auto AND jy_dc <> '1') " &
                " WHERE jr_auto IN (SELECT jy_jrauto FROM " & jyTable & " WHERE jy_saup = @p0 AND jy_weibgu = @p1 AND jy_chart = @p2 " &
                " AND jy_yuhyung = @p3 AND jy_jinchal = @p4 AND jy_ymd = @p5)"
            PrmExecute(sSql, dbName, saup, weibgu, chart, yuhyung, jinchal, ymd)
        End Sub
#End Region

#Region "values and dates"
        Public Function myVal(value As Object) As Double
            ' Nothing or DBNull gives 0. Otherwise Val reads the leading number: "12abc" → 12,
            ' "abc" → 0.
            If value Is Nothing OrElse IsDBNull(value) Then Return 0
            Return Val(CStr(value))
        End Function

        Public Function RoundD(value As Double, digits As Integer) As Double
            ' Rounding in Decimal keeps the value as typed: 2.675 to 2 digits gives 2.68, and 2.5
            ' to 0 digits gives 3, not 2.
            Return CDbl(Math.Round(CDec(value), digits, MidpointRounding.AwayFromZero))
        End Function

        ' ymd 당시 만 나이: 년 3자리 + 개월 2자리 (예 "04503")
        Public Function AgeCalculate(ymd As String, birthday As String) As String
            Dim b As String = Trim(birthday & ""), y As String = Trim(ymd & "")
            If Len(b) <> 8 OrElse Len(y) <> 8 OrElse Not IsNumeric(b) OrElse Not IsNumeric(y) Then Return ""
            ' Whole months are the year difference times 12 plus the month difference. For a
            ' birthday in month 7 on day 15, and ymd 45 years later in month 7 on day 10, this
            ' gives 540.
            Dim months As Integer = (Val(Strings.Left(y, 4)) - Val(Strings.Left(b, 4))) * 12 + Val(Mid(y, 5, 2)) - Val(Mid(b, 5, 2))
            ' The last month is not yet complete when ymd's day is earlier than the birth day. In
            ' the example, 540 becomes 539, which formats as "04411".
            If Val(Mid(y, 7, 2)) < Val(Mid(b, 7, 2)) Then months -= 1
            Return Format(months \ 12, "000") & Format(months Mod 12, "00")
        End Function

        ' 주민번호 7번째 자리: 1,2,5,6 = 1900년대, 3,4,7,8 = 2000년대, 9,0 = 1800년대
        Public Function NaiGaesan(ymd As String, jumin As String) As String
            Dim j As String = Replace(Trim(jumin & ""), "-", "")
            If Len(j) < 7 Then Return ""
            Dim century As String
            ' The 7th digit, after hyphens are removed, picks the century that is placed before
            ' the six-digit yymmdd. An unrecognised digit also falls to "18".
            Select Case Mid(j, 7, 1)
                Case "1", "2", "5", "6" : century = "19"
                Case "3", "4", "7", "8" : century = "20"
                Case Else : century = "18"
            End Select
            Return AgeCalculate(ymd, century & Strings.Left(j, 6))
        End Function

        Public Function NalsuGaesan2(year As Integer, month As Integer) As String
            ' Returns the number of days as two digits, for example "29" for February of a leap
            ' year. A month outside 1 to 12 throws ArgumentOutOfRangeException.
            Return Format(Date.DaysInMonth(year, month), "00")
        End Function

        Public Function Dtrim(ymd As String) As String
            Dim s As String = Trim(ymd & "")
            ' Only an 8-digit numeric string becomes yyyy-mm-dd. Anything else is returned trimmed
            ' and otherwise unchanged.
            If Len(s) <> 8 OrElse Not IsNumeric(s) Then Return s
            Return Strings.Left(s, 4) & "-" & Mid(s, 5, 2) & "-" & Mid(s, 7, 2)
        End Function
#End Region

    End Module
End Namespace
