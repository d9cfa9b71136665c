Imports pelnodexModCommon.modCommon

'// 차트의 보험유형(bh) 중 하나를 고른다: 더블클릭/Enter 선택, Esc 취소
Public Class frmYuhyungList
    Inherits Form

    Public Property SYuhyung As String = ""
    Public Property Chart As String = ""
    Public Property Ymd As String = ""

    Private ReadOnly grd As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
        .RowHeadersVisible = False, .MultiSelect = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
        .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}

    ''' <summary>
    ''' This is the grid's row count, meaning the types from the last YuhyungLoad.
    ''' </summary>
    Public ReadOnly Property SGunsu As Integer
        Get
            Return grd.RowCount
        End Get
    End Property

    Public Sub New()
        Text = "보험유형 선택"
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(280, 200)
        grd.Columns.Add("유형", "유형")
        grd.Columns.Add("명칭", "명칭")
        Controls.Add(grd)
        AddHandler grd.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then Pick()
    End Sub

    '// ymd 에 유효한 유형: bh_chymd <= ymd, 최근 등록 순
    Public Function YuhyungLoad(ByVal sChart As String, ByVal sYmd As String) As Boolean
        Chart = sChart : Ymd = sYmd
        grd.Rows.Clear()
        ' GROUP BY lists each type once, ordered by its latest bh_chymd on or before sYmd. The
        ' second column holds the CodeMyungSeek value for the type.
        For Each s As String In DpQuery(Of String)(myCon, "SELECT bh_yuhyung FROM bh WHERE bh_chart = @chart AND bh_chymd <= @ymd " &
                                                   "GROUP BY bh_yuhyung ORDER BY MAX(bh_chymd) DESC", New With {.chart = sChart, .ymd = sYmd}, WSREC.DBDir)
            grd.Rows.Add(s, CodeMyungSeek("유형", s))
        Next
        ' Returns False when the chart has no type up to that date. Rows from an earlier load were
        ' already cleared.
        Return SGunsu > 0
    End Function

    '// 지금 유형에서 시작
    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        For Each r As DataGridViewRow In grd.Rows
            ' The comparison is on trimmed values. If several rows match, the last one becomes
            ' current; with no match, the grid keeps its default cell.
            If Trim(r.Cells(0).Value & "") = Trim(SYuhyung) Then grd.CurrentCell = r.Cells(0)
        Next
        grd.Focus()
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Enter : Pick()
            Case Keys.Escape : DialogResult = DialogResult.Cancel
            Case Else : Return MyBase.ProcessCmdKey(msg, keyData)
        End Select
        ' Returning True keeps the grid from also handling Enter or Esc.
        Return True
    End Function

    Private Sub Pick()
        If grd.CurrentRow Is Nothing Then Exit Sub
        ' A null cell gives "". DialogResult OK then closes the modal form.
        SYuhyung = grd.CurrentRow.Cells(0).Value & ""
        DialogResult = DialogResult.OK
    End Sub
End Class
