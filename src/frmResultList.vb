Imports MySql.Data.MySqlClient

' The result lists embedded in frmAccountDetail's tabs 1-10: one read-only grid each, filled from the main database.
Public Class frmResultList
    Inherits Form

    ''' <summary>
    ''' Bound by listFill to a DataTable, so the grid builds one column per SQL alias and the
    ''' aliases become the headers. It is read-only with no add or delete rows, and a click selects
    ''' the whole row.
    ''' </summary>
    Protected grdList As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
        .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
        .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}

    Public Sub New()
        ' Each derived list inherits this grid, docked to fill its form.
        Me.Controls.Add(grdList)
    End Sub

    Public Sub firstSetting(Optional ByVal embedded As Boolean = False)
        ' Unbinds the grid so the previous chart's rows disappear until the next listFill binds a
        ' new table.
        grdList.DataSource = Nothing
    End Sub

    ' Parameters @chart, @symd, @eymd, @saup; an empty date leaves that end open. Returns the row count.
    Protected Function listFill(ByVal sSql As String, ByVal chart As String, ByVal symd As String, ByVal eymd As String, Optional ByVal saup As String = "") As Integer
        ' When sSql is empty, this empty table is still bound. The grid is then cleared and the
        ' result is 0.
        Dim dt As New DataTable
        If sSql <> "" Then
            ' Remembers the connection's current schema so the shared myCon can be switched back
            ' after the query.
            Dim oldDb As String = myCon.Database
            ' The queries name their tables without a schema, so they resolve against WSREC.DBDir.
            myCon.ChangeDatabase(WSREC.DBDir)
            Try
                Using cmd As New MySqlCommand(sSql, myCon)
                    cmd.Parameters.AddWithValue("@chart", chart)
                    ' The ymd columns hold fixed-width yyyyMMdd strings, so BETWEEN compares them
                    ' as text. An empty start becomes "00000000" and an empty end "99999999",
                    ' which lets every date pass on that side.
                    cmd.Parameters.AddWithValue("@symd", If(symd = "", "00000000", symd))
                    cmd.Parameters.AddWithValue("@eymd", If(eymd = "", "99999999", eymd))
                    ' Always added, even to queries that never mention @saup. Those queries are
                    ' unaffected by it.
                    cmd.Parameters.AddWithValue("@saup", saup)
                    Call New MySqlDataAdapter(cmd).Fill(dt)
                End Using
            Finally
                ' Runs even when the query throws, so myCon does not stay on WSREC.DBDir. It is
                ' skipped when no schema was selected before the switch.
                If oldDb <> "" Then myCon.ChangeDatabase(oldDb)
            End Try
        End If
        grdList.DataSource = dt
        ' Returns the row count; frmPtResultList reads it to set ptResultChk.
        Return dt.Rows.Count
    End Function
End Class

Public Class frmLabResultList
    Inherits frmResultList

    Public Sub labResultList(ByVal chart As String, ByVal symd As String, ByVal eymd As String)
        Dim sSql As String = ""
        ' Lab rows are split into one table per month, named la plus yyyyMM. symd must begin with
        ' a yyyyMM month, since ParseExact throws on anything else.
        Dim d As Date = DateTime.ParseExact(Strings.Left(symd, 6), "yyyyMM", Nothing)
        ' Fixed-width yyyyMM strings order like the months themselves. A range from a November to
        ' the following January visits three month tables in turn.
        Do While Format(d, "yyyyMM") <= Strings.Left(eymd, 6)
            Dim laTbl As String = "la" & Format(d, "yyyyMM")
            ' Months without a table are skipped, so gaps in the monthly tables do not break the
            ' union.
            If TableExist(myCon, "support", WSREC.DBDir, laTbl, False) Then
                If sSql <> "" Then sSql = sSql & " UNION ALL "
                ' The chart sits at characters 6 to 13 of la_key and the date at 21 to 28 (MID
                ' counts from 1). Every SELECT in the union must keep these same four columns.
                sSql = sSql & "SELECT MID(la_key, 21, 8) AS 일자, la_name AS 검사명, la_result AS 결과, la_unit AS 단위 FROM " & laTbl &
                    " WHERE MID(la_key, 6, 8) = @chart AND MID(la_key, 21, 8) BETWEEN @symd AND @eymd AND la_dc <> '1'"
            End If
            d = d.AddMonths(1)
        Loop
        ' Placed after the last SELECT, the ORDER BY sorts the combined union rather than a single
        ' month.
        If sSql <> "" Then sSql = sSql & " ORDER BY 일자"
        ' If no month table exists, sSql stays empty and listFill only clears the grid.
        listFill(sSql, chart, symd, eymd)
    End Sub
End Class

Public Class frmXrayResultList
    Inherits frmResultList

    Public Sub xrayResultList(ByVal chart As String, ByVal symd As String, ByVal eymd As String)
        listFill("SELECT xl_ymd AS 일자, xl_name AS 촬영명, xl_result AS 결과 FROM xraylist" &
            " WHERE xl_chart = @chart AND xl_ymd BETWEEN @symd AND @eymd ORDER BY xl_ymd", chart, symd, eymd)
    End Sub
End Class

Public Class frmPandokResultList
    Inherits frmResultList

    Public Sub readingResultList(ByVal chart As String, ByVal symd As String, ByVal eymd As String)
        listFill("SELECT bre_ymd AS 일자, bre_name AS 검사명, bre_report AS 판독소견, bre_doctor AS 판독의 FROM breport" &
            " WHERE bre_chart = @chart AND bre_ymd BETWEEN @symd AND @eymd AND bre_dc <> '1' ORDER BY bre_ymd", chart, symd, eymd)
    End Sub
End Class

Public Class frmPtResultList
    Inherits frmResultList

    ''' <summary>
    ''' True after ptResultList when at least one treatment row was found.
    ''' </summary>
    Public ptResultChk As Boolean

    Public Sub ptResultList(ByVal chart As String, ByVal symd As String, ByVal eymd As String)
        ' The LEFT JOIN keeps treatments that have no progress note, and their 경과 column is then
        ' empty. A treatment with several matching notes shows once per note.
        ptResultChk = listFill("SELECT pl_ymd AS 일자, pl_name AS 치료명, pl_user AS 치료사, pp_memo AS 경과 FROM ptlist" &
            " LEFT JOIN ptprogress ON pp_chauto = pl_chauto AND pp_ymd = pl_ymd AND pp_dc <> '1'" &
            " WHERE pl_chart = @chart AND pl_ymd BETWEEN @symd AND @eymd AND pl_dc <> '1' ORDER BY pl_ymd", chart, symd, eymd) > 0
    End Sub
End Class

Public Class frmWardNs
    Inherits frmResultList

    Public Sub nsList(ByVal chart As String, ByVal symd As String, ByVal eymd As String)
        ' Rows are ordered by date and then by time within the day, as in the other ward lists.
        listFill("SELECT ns_ymd AS 일자, ns_time AS 시간, ns_memo AS 간호기록, ns_user AS 작성자 FROM wardns" &
            " WHERE ns_chart = @chart AND ns_ymd BETWEEN @symd AND @eymd ORDER BY ns_ymd, ns_time", chart, symd, eymd)
    End Sub
End Class

Public Class frmWardVital
    Inherits frmResultList

    Public Sub vitalList(ByVal chart As String, ByVal symd As String, ByVal eymd As String)
        listFill("SELECT vt_ymd AS 일자, vt_time AS 시간, vt_bp AS 혈압, vt_pulse AS 맥박, vt_temp AS 체온, vt_resp AS 호흡 FROM wardvital" &
            " WHERE vt_chart = @chart AND vt_ymd BETWEEN @symd AND @eymd ORDER BY vt_ymd, vt_time", chart, symd, eymd)
    End Sub
End Class

Public Class frmWardNtp
    Inherits frmResultList

    Public Sub ntpList(ByVal chart As String, ByVal symd As String, ByVal eymd As String)
        listFill("SELECT ntp_ymd AS 일자, ntp_time AS 시간, ntp_memo AS 내용, ntp_user AS 작성자 FROM wardntp" &
            " WHERE ntp_chart = @chart AND ntp_ymd BETWEEN @symd AND @eymd ORDER BY ntp_ymd, ntp_time", chart, symd, eymd)
    End Sub
End Class

Public Class frmWardNtpr
    Inherits frmResultList

    Public Sub ntprList(ByVal chart As String, ByVal symd As String, ByVal eymd As String)
        listFill("SELECT ntpr_ymd AS 일자, ntpr_time AS 시간, ntpr_memo AS 내용, ntpr_user AS 작성자 FROM wardntpr" &
            " WHERE ntpr_chart = @chart AND ntpr_ymd BETWEEN @symd AND @eymd ORDER BY ntpr_ymd, ntpr_time", chart, symd, eymd)
    End Sub
End Class

Public Class frmWardActing
    Inherits frmResultList

    Public Sub actingList(ByVal chart As String, ByVal symd As String, ByVal eymd As String, ByVal saup As String)
        ' Only rows whose wa_saup equals saup exactly are listed, so an empty saup matches only
        ' rows stored with an empty business.
        listFill("SELECT wa_ymd AS 일자, wa_time AS 시간, wa_name AS 처치명, wa_user AS 수행자 FROM wardacting" &
            " WHERE wa_chart = @chart AND wa_saup = @saup AND wa_ymd BETWEEN @symd AND @eymd ORDER BY wa_ymd, wa_time", chart, symd, eymd, saup)
    End Sub
End Class

Public Class frmFoodHistory
    Inherits frmResultList

    ' An empty saup lists every business; user and the last four arguments are not used by the list.
    Public Sub foodList(ByVal chart As String, ByVal symd As String, ByVal eymd As String, ByVal user As userRecord, ByVal saup As String,
                        ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String)
        ' Within a day, meals keep the order of fd_jyauto.
        listFill("SELECT fd_ymd AS 일자, fd_kind AS 끼니, fd_name AS 식이 FROM fd" &
            " WHERE fd_chart = @chart AND (@saup = '' OR fd_saup = @saup) AND fd_ymd BETWEEN @symd AND @eymd ORDER BY fd_ymd, fd_jyauto", chart, symd, eymd, saup)
    End Sub
End Class
