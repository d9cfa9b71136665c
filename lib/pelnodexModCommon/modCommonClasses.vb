Namespace pelnodexModCommon

    ' 환자 마스터(wj): 필드 이름 = 컬럼 이름에서 wj_ 를 뗀 것
    Public Class WjData
        ''' <summary>
        ''' Every field starts as "", so a chart with no row, or a column left out of the select,
        ''' leaves empty strings rather than Nothing.
        ''' </summary>
        Public Chart As String = "", Suname As String = "", Jumin As String = "", Birthday As String = "", Sex As String = ""
        Public Jongbl As String = "", SaupKiho As String = ""

        Public Shared Function GetModel(chart As String, columns As String, where As String, p4 As Boolean) As WjData
            Dim m As New WjData
            ' Only chart is a parameter. columns and where are pasted into the SQL, so where must
            ' fit after the chart condition (for example starting with AND).
            Dim dt As DataTable = PrmSelect("SELECT " & columns & " FROM wj WHERE wj_chart = @p0 " & where, WSREC.DBDir, chart)
            ' Only the first returned row is copied into the model.
            If dt.Rows.Count > 0 Then
                For Each c As DataColumn In dt.Columns
                    ' Mid from position 4 drops the three-character prefix, so wj_suname sets
                    ' Suname through late binding. A column with no matching field makes
                    ' CallByName fail.
                    CallByName(m, Mid(c.ColumnName, 4), CallType.Let, Trim(dt.Rows(0)(c) & ""))
                Next
            End If
            Return m
        End Function
    End Class

    ' 사이트 옵션 목록: (그룹, 항목) 행이 있으면 사용
    Public Class clsBaseList
        Public Shared Function Exists(group As String, item As String) As Boolean
            ' Any matching row makes the value non-empty. The item value itself is never read.
            Return PrmValue("SELECT 1 FROM baselist WHERE bl_group = @p0 AND bl_item = @p1", WSREC.DBDir, group, item) <> ""
        End Function
    End Class

    Public Class programLoadProcedure
        Public Shared Sub programLogTableInsert(kind As String, userId As String, userName As String, title As String, p5 As String, chart As String,
                                                p7 As String, notes As String, p9 As String, p10 As String, p11 As String, p12 As String, p13 As String)
            ' Only kind, user ID, user name, title, chart and notes are stored, with a 14-digit
            ' stamp. p5, p7 and p9 to p13 are not written.
            PrmExecute("INSERT INTO programlog (prg_kind, prg_userid, prg_username, prg_title, prg_chart, prg_notes, prg_date) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)",
                       WSREC.DBDir, kind, Trim(userId & ""), Trim(userName & ""), title, chart, notes, Format(Now, "yyyyMMddHHmmss"))
        End Sub
    End Class

    ' 열람 권한: userauth.ua_level >= 요청 수준
    Public Class cls열람
        Public Enum Auth
            조회 = 1
        End Enum

        Public Shared Function AuthCheck(userId As String, menu As String, level As Auth) As Boolean
            ' The level is compared as a number. A missing row gives Val 0, which fails even 조회
            ' (1), while ua_level 1 passes it.
            Return Val(PrmValue("SELECT ua_level FROM userauth WHERE ua_id = @p0 AND ua_program = @p1", WSREC.DBDir, Trim(userId & ""), menu)) >= level
        End Function
    End Class

    Public Class clsCalcModule
        ' 재입원: mode "1" = 같은 환자의 다른 입원이 ymd 에 퇴원, mode "2" = 다른 입원이 ymd 에 입원 → "1"
        Public Shared Function reIbwonCheck(chart As String, ibymd As String, ymd As String, mode As String) As String
            ' Mode "1" compares discharge dates. Any other mode, including "", compares admission
            ' dates.
            Dim col As String = If(Trim(mode) = "1", "it_teymd", "it_ibymd")
            ' it_ibymd <> ibymd leaves out the stay being checked. With stays admitted A and B,
            ' checking A in mode "2" with ymd equal to B's admission date returns "1".
            Return If(PrmValue("SELECT 1 FROM it WHERE it_chart = @p0 AND it_ibymd <> @p1 AND " & col & " = @p2 LIMIT 1",
                               WSREC.DBDir, chart, ibymd, ymd) <> "", "1", "0")
        End Function
    End Class

    ' 마약류(NIMS) 투약보고: 진료 DB 의 nimsreport 에 그 달 jy_auto 행이 있으면 보고완료
    Public Class JyRepository
        Public Shared Function IsNimsReportCompleted(saup As String, ymd As String, jyAuto As Long) As Boolean
            ' The database name is JinryoDir joined directly with saup, and only the yyyyMM prefix
            ' of ymd is passed on.
            Return NimsExist(WSREC.JinryoDir & saup, Strings.Left(ymd, 6), jyAuto)
        End Function

        Friend Shared Function NimsExist(dbName As String, ym As String, jyAuto As Double) As Boolean
            ' LIKE ym% matches any nr_ymd in that month, and one row is enough.
            Return PrmValue("SELECT 1 FROM nimsreport WHERE nr_jyauto = @p0 AND nr_ymd LIKE @p1 LIMIT 1", dbName, jyAuto, ym & "%") <> ""
        End Function
    End Class

    Public Class ChunalistRepository
        Public Shared Function IsSubmit(jrAuto As Double, jyAuto As Double, saup As String, ymd As String) As Boolean
            ' The row is looked up in the MisDir-plus-saup database, and it counts only when
            ' cl_submit is exactly '1'.
            Return PrmValue("SELECT 1 FROM chunalist WHERE cl_jrauto = @p0 AND cl_jyauto = @p1 AND cl_ymd = @p2 AND cl_submit = '1' LIMIT 1",
                            WSREC.MisDir & saup, jrAuto, jyAuto, ymd) <> ""
        End Function
    End Class

    Public Class clsPA
        Public Shared Function jyExistExceptDCFROMjrauto(jyTable As String, jrAuto As Double, dbName As String) As Boolean
            ' The table name is pasted into the SQL. Any jy_dc value other than '1', including an
            ' empty one, counts as a live row.
            Return PrmValue("SELECT 1 FROM " & jyTable & " WHERE jy_jrauto = @p0 AND jy_dc <> '1' LIMIT 1", dbName, jrAuto) <> ""
        End Function

        ' 접수의 취소된 jy 중 마지막 취소시각 (없으면 "")
        Public Shared Function jrDCPickupedSeek(hanbang As Boolean, dbName As String, jrAuto As Double, ymd As String) As String
            ' The month table is jy plus the first six characters of ymd.
            Return PrmValue("SELECT MAX(jy_dcdate) FROM jy" & Strings.Left(ymd, 6) & " WHERE jy_jrauto = @p0 AND jy_dc = '1'", dbName, jrAuto)
        End Function

        Public Shared Sub JrDCPickUpSave(jrAuto As Double, value As String, jrTable As String, dbName As String)
            ' This overwrites jr_dcpickup on the one row whose jr_auto matches, in the given table
            ' and database.
            PrmExecute("UPDATE " & jrTable & " SET jr_dcpickup = @p0 WHERE jr_auto = @p1", dbName, value, jrAuto)
        End Sub
    End Class

    ' 지원실(ch/hch 월 테이블, 주 DB)
    Public Class clsJiwon
        Private Shared Function ChAutoSeek(chTable As String, jrAuto As Double, jyAuto As Double, bCode As String, hanbang As Boolean, doneOnly As Boolean) As Integer
            ' Checking that the table exists first makes a missing month table give 0 instead of a
            ' SQL error. The schema checked is hsupport or support, by hanbang.
            If Not TableExist(myCon, If(hanbang, "hsupport", "support"), WSREC.DBDir, chTable, False) Then Return 0
            ' This takes the newest non-DC row by highest ch_auto. Val turns an empty result into
            ' 0, so 0 means no row was found.
            Return Val(PrmValue("SELECT ch_auto FROM " & chTable & " WHERE ch_jrauto = @p0 AND ch_jyauto = @p1 AND ch_gubun = @p2 AND ch_dc <> '1'" &
                                If(doneOnly, " AND ch_chk = '1'", "") & " ORDER BY ch_auto DESC LIMIT 1", WSREC.DBDir, jrAuto, jyAuto, bCode))
        End Function

        Public Shared Function GetChAuto(chTable As String, jrAuto As Double, jyAuto As Double, bCode As String, hanbang As Boolean) As Integer
            Return ChAutoSeek(chTable, jrAuto, jyAuto, bCode, hanbang, False)
        End Function

        Public Class YakGuk
            ' 약국(ch_gubun 01)에서 조제완료(ch_chk = '1')된 줄인가
            Public Shared Function JojeChk(ysCode As String, jrAuto As Double, jyAuto As Double, chart As String, ymd As String, p6 As Boolean,
                                           Optional bCode As String = "01", Optional p8 As Integer = 0, Optional p9 As Integer = 0, Optional p10 As Boolean = False) As Boolean
                ' The table is ch plus the yyyyMM prefix of ymd, read with hanbang False. The
                ' result is True only when a completed row (ch_chk '1') exists.
                Return ChAutoSeek("ch" & Strings.Left(ymd, 6), jrAuto, jyAuto, bCode, False, True) > 0
            End Function

            Public Shared Function GetChAutoFromJoje(chTable As String, jrAuto As Double, jyAuto As Double, bCode As String, hanbang As Boolean) As Integer
                ' This is the same lookup as GetChAuto but limited to rows with ch_chk '1', so it
                ' returns 0 when the line exists but is not yet done.
                Return ChAutoSeek(chTable, jrAuto, jyAuto, bCode, hanbang, True)
            End Function

            ' 조제된 약의 반납("DC") / 감량("감량") 기록
            Public Shared Sub DCOutageSetting(chTable As String, chAuto As Integer, kind As String, ilto As Double, haesu As Double, chongto As Double,
                                              Optional oIlto As Double = 0, Optional oHaesu As Double = 0, Optional oChongto As Double = 0)
                ' Both the new dose values and the o-prefixed values are stored, together with
                ' USERNAME and a 14-digit stamp.
                PrmExecute("INSERT INTO dcoutage (do_chtable, do_chauto, do_kind, do_ilto, do_haesu, do_chongto, do_oilto, do_ohaesu, do_ochongto, do_user, do_date) " &
                           "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10)", WSREC.DBDir,
                           chTable, chAuto, kind, ilto, haesu, chongto, oIlto, oHaesu, oChongto, USERNAME & "", Format(Now, "yyyyMMddHHmmss"))
            End Sub

            Public Shared Function nimsEndExist(dbName As String, jyTable As String, s3 As String, s4 As String, s5 As String, s6 As String, s7 As String,
                                                s8 As String, p9 As Boolean, jyAuto As Double) As Boolean
                ' Right(jyTable, 6) takes the trailing yyyyMM of the month table name as the month
                ' prefix. dbName is used as given, unlike IsNimsReportCompleted, which builds it
                ' from JinryoDir.
                Return JyRepository.NimsExist(dbName, Strings.Right(jyTable, 6), jyAuto)
            End Function
        End Class
    End Class
End Namespace
