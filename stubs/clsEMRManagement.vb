' Stand-in for the medical-record viewer module clsEMRManagement (cspEMRManagement.dll, created late-bound through
' DllReflection): EMRViewer opens a window that shows the chart and the user.
Public Class clsEMRManagement

    ''' <summary>user is a clsVarSetup.userRecord; its ID and Name are read late-bound.</summary>
    Public Sub EMRViewer(Optional owner As Object = Nothing, Optional user As Object = Nothing, Optional chart As String = "")
        Dim sUser As String = ""
        If user IsNot Nothing Then sUser = Trim(user.ID & "") & " " & Trim(user.Name & "")

        Dim frm As New Form With {.Name = "frmEMRViewer", .Text = "EMR Viewer - " & chart, .Size = New Size(480, 240)}
        frm.Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
                                         .Text = "차트번호 : " & chart & vbCrLf & "사용자 : " & Trim(sUser)})
        frm.Show()
    End Sub

End Class
