Namespace pelnodexModCommon
    ' 콤보(ComboBoxEx, 툴바 ComboBoxItem 등)에 표시문자 + 값 항목
    Public Class csCombo
        ''' <summary>
        ''' Each item holds display text plus a hidden value. ToString returns Text, so a combo
        ''' listing the item shows only the text.
        ''' </summary>
        Private Class ValueItem
            Public Text As String
            Public Value As String
            Public Overrides Function ToString() As String
                Return Text
            End Function
        End Class

        ''' <summary>
        ''' combo is late-bound, so any control that exposes Items.Add can be passed; the call is
        ''' resolved at run time.
        ''' </summary>
        Public Shared Sub ItemsAdd(combo As Object, text As String, value As String)
            combo.Items.Add(New ValueItem With {.Text = text, .Value = value})
        End Sub

        Public Shared Function SelectedValue(combo As Object) As String
            Dim it As Object = combo.SelectedItem
            ' With nothing selected, the first item whose display text equals the combo's Text is
            ' used, for example text typed by hand.
            If it Is Nothing Then
                For Each o As Object In combo.Items
                    If o.ToString() = combo.Text Then it = o : Exit For
                Next
            End If
            ' A plain item returns its own ToString. When no item is found, the result is "".
            If TypeOf it Is ValueItem Then Return DirectCast(it, ValueItem).Value
            Return If(it, "").ToString()
        End Function

        ''' <summary>
        ''' Selects the first ValueItem whose Value equals value. If there is none, the selection is
        ''' left as it was.
        ''' </summary>
        Public Shared Sub Set_SelectedValue(combo As Object, p2 As Integer, value As String)
            Dim i As Integer = 0
            For Each o As Object In combo.Items
                If TypeOf o Is ValueItem AndAlso DirectCast(o, ValueItem).Value = value Then
                    combo.SelectedIndex = i
                    Exit Sub
                End If
                ' i counts every item, ValueItem or not, so it stays equal to the item's position
                ' in Items.
                i += 1
            Next
        End Sub
    End Class
End Namespace
