Imports MySql.Data.MySqlClient
Imports pelnodexModCommon.modCommon
Imports pelnodexVarSetup

'// 수진자 조회: result = 차트(8) + 유형(2) [+ 입원일자(8)], 취소하면 ""
Public Class clsSeek
    ''' <summary>
    ''' Holds the last text typed in the search box. It is kept between calls on the same instance
    ''' and reused when the caller passes blank text.
    ''' </summary>
    Private sKey As String = ""

    '// 외래: 환자(wj)와 최근 보험유형(bh)
    Public Sub InjukSearch(ByVal suRec As clsVarSetup.SuRec, ByVal con As MySqlConnection, ByVal seekGubun As String, ByRef result As String)
        ' result is read as the starting search text, then replaced by the pick or by "". The type
        ' column shows bh_yuhyung from the latest bh_chymd, or '' when none exists. {0} becomes
        ' wj_chart or wj_suname.
        result = Seek(con, suRec.DBDir, seekGubun, result, "수진자 조회", "wj_",
            "SELECT wj_chart AS 차트번호, wj_suname AS 수진자명, IFNULL((SELECT bh_yuhyung FROM bh WHERE bh_chart = wj_chart ORDER BY bh_chymd DESC LIMIT 1), '') AS 유형, " &
            "wj_sex AS 성별, wj_birthday AS 생년월일 FROM wj WHERE {0} LIKE @k ORDER BY wj_suname, wj_chart LIMIT 500")
    End Sub

    '// 입원: mode "2" 재원 중(퇴원일자 없음), "1" 전체 입원. 고르지 않으면 False
    Public Function IbSearch(ByVal suRec As clsVarSetup.SuRec, ByVal kwaSuRecs() As clsVarSetup.KwaSuRec, ByVal con As MySqlConnection,
                             ByVal mode As String, ByVal seekGubun As String, ByRef result As String) As Boolean
        ' Mode "2" adds the empty it_teymd filter; any other value lists every admission. The type
        ' comes from that admission's ich row with the latest ch_startymd.
        result = Seek(con, suRec.DBDir, seekGubun, result, If(mode = "2", "재원환자 조회", "입원환자 조회 (전체)"), "it_",
            "SELECT it_chart AS 차트번호, it_suname AS 수진자명, IFNULL((SELECT ch_yuhyung FROM ich WHERE ch_chart = it_chart AND ch_ibymd = it_ibymd " &
            "ORDER BY ch_startymd DESC LIMIT 1), '') AS 유형, it_ibymd AS 입원일자, IFNULL(it_teymd, '') AS 퇴원일자, it_bscode AS 병실 FROM it " &
            "WHERE {0} LIKE @k" & If(mode = "2", " AND IFNULL(it_teymd, '') = ''", "") & " ORDER BY it_suname, it_ibymd DESC LIMIT 500")
        ' True only when a row was picked; Esc or closing leaves result as "".
        Return result <> ""
    End Function

    Private Function Seek(ByVal con As MySqlConnection, ByVal db As String, ByVal seekGubun As String, ByVal sText As String,
                          ByVal title As String, ByVal sPre As String, ByVal sSql As String) As String
        Using frm As New frmSeek With {.Text = title}
            frm.cboKind.Items.AddRange({"수진자명", "차트번호"})
            ' Any seekGubun other than "차트번호" starts on index 0, which searches by name.
            frm.cboKind.SelectedIndex = If(seekGubun = "차트번호", 1, 0)
            frm.txtKey.Text = If(Trim(sText & "") <> "", sText, sKey)
            frm.Search = Sub()
                             Dim k As String = Trim(frm.txtKey.Text)
                             If frm.cboKind.SelectedIndex = 1 Then
                                 ' A numeric chart key is zero-padded and matched exactly, so
                                 ' "123" becomes "00000123". Other text becomes a prefix match,
                                 ' and an empty key becomes "%", which lists rows up to the LIMIT.
                                 k = If(IsNumeric(k), Format(Val(k), "00000000"), k & "%")
                             Else
                                 ' A name search is a contains match; an empty key gives "%%".
                                 k = "%" & k & "%"
                             End If
                             frm.grd.Rows.Clear()
                             For Each r As IDictionary(Of String, Object) In DpQuery(Of Object)(con, String.Format(sSql, sPre & If(frm.cboKind.SelectedIndex = 1, "chart", "suname")), New With {.k = k}, db)
                                 ' Columns are created only once, from the first row's keys, so
                                 ' the SQL aliases become the names Pick reads. Values are added
                                 ' in the same order as those keys.
                                 If frm.grd.ColumnCount = 0 Then
                                     For Each c In r.Keys : frm.grd.Columns.Add(c, c) : Next
                                 End If
                                 frm.grd.Rows.Add(r.Values.ToArray())
                             Next
                         End Sub
            ' ShowDialog blocks until the form closes; the Shown handler runs the first Search.
            frm.ShowDialog()
            ' The key is saved even on cancel, so the next search starts from it.
            sKey = frm.txtKey.Text
            Return frm.sResult
        End Using
    End Function

    Private Class frmSeek
        Inherits Form
        Friend ReadOnly cboKind As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(8, 8), .Width = 90}
        Friend ReadOnly txtKey As New TextBox With {.Location = New Point(104, 8), .Width = 200}
        Friend ReadOnly grd As New DataGridView With {.Location = New Point(8, 38), .Size = New Size(584, 354), .ReadOnly = True,
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right, .AllowUserToAddRows = False,
            .RowHeadersVisible = False, .MultiSelect = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells}
        ''' <summary>
        ''' Seek assigns this before the form is shown; it is called from Shown and from Enter.
        ''' </summary>
        Friend Search As Action
        Friend sResult As String = ""

        Public Sub New()
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(600, 400)
            Controls.AddRange({cboKind, txtKey, grd})
            AddHandler grd.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then Pick()
            AddHandler Shown, Sub(s, e)
                                  Search()
                                  txtKey.Focus()
                              End Sub
        End Sub

        '// 검색창에서 Enter 는 조회, 목록에서 Enter 는 선택
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            Select Case keyData
                Case Keys.Enter
                    If grd.Focused Then
                        Pick()
                    Else
                        Search()
                        ' Focus moves to the list only when rows were found, so a second Enter
                        ' picks.
                        If grd.RowCount > 0 Then grd.Focus()
                    End If
                ' Setting DialogResult closes the modal form.
                Case Keys.Escape : DialogResult = DialogResult.Cancel
                Case Else : Return MyBase.ProcessCmdKey(msg, keyData)
            End Select
            ' Returning True stops the grid from also handling Enter or Esc.
            Return True
        End Function

        Private Sub Pick()
            If grd.CurrentRow Is Nothing Then Exit Sub
            Dim c = grd.CurrentRow.Cells
            ' Chart is padded or cut to 8 and type to 2, then the 입원일자 cell is added unpadded when
            ' that column exists. Chart "00000123" with type "1" gives "000001231 ".
            sResult = Pad(c("차트번호").Value, 8) & Pad(c("유형").Value, 2) & If(grd.Columns.Contains("입원일자"), c("입원일자").Value & "", "")
            DialogResult = DialogResult.OK
        End Sub

        Private Function Pad(ByVal x As Object, ByVal n As Integer) As String
            ' Examples: Pad("1", 2) gives "1 ", Pad("123", 2) gives "12", and a Nothing value
            ' gives n spaces.
            Return (x & Space(n)).Substring(0, n)
        End Function
    End Class
End Class
