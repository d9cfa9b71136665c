' The host's part: opens the connection, fills the shared settings, logs the user in and opens the module.
Module Program
    <STAThread>
    Sub Main(args As String())
        Dim sUser As String = ConfigurationManager.AppSettings("LoginId"), sChart As String = ""
        For i As Integer = 0 To args.Length - 2
            If args(i) = "--user" Then sUser = args(i + 1)
            If args(i) = "--pt" Then sChart = args(i + 1)
        Next

        myCon = New MySqlConnection(ConfigurationManager.ConnectionStrings("belte").ConnectionString)
        myCon.Open()
        WSREC.Initialize()
        WSREC.DBDir = myCon.Database

        ' setup rows: su_saup '' = WSREC, '01'..'99' = WKSREC(n), 'USER' = user id -> name
        Dim tUsr As New clsVarSetup.userRecord With {.ID = sUser, .Name = ""}
        Dim w As ValueType = WSREC
        For Each r As DataRow In My_SELECT(myCon, "SELECT su_saup, su_name, su_value FROM setup", "").Rows
            Dim sSaup As String = Trim(r("su_saup") & ""), sName As String = Trim(r("su_name") & ""), sValue As String = Trim(r("su_value") & "")
            If sSaup = "" Then
                FieldSet(w, sName, sValue)
            ElseIf sSaup = "USER" Then
                If sName = sUser Then tUsr.Name = sValue
            ElseIf IsNumeric(sSaup) Then
                Dim k As ValueType = WKSREC(CInt(sSaup))
                FieldSet(k, sName, sValue)
                WKSREC(CInt(sSaup)) = k
            End If
        Next
        WSREC = w

        ' BaseListR: an option is on when baselist holds (group, item)
        For Each g In GetType(BaseListRecord).GetFields()
            Dim o As Object = g.GetValue(BaseListR)
            For Each f In o.GetType().GetFields()
                If f.FieldType Is GetType(Boolean) Then f.SetValue(o, clsBaseList.Exists(g.Name, f.Name))
            Next
        Next

        If tUsr.Name = "" Then
            MsgBox("등록되지 않은 사용자입니다: " & sUser, MsgBoxStyle.Information)
            Exit Sub
        End If
        USERNAME = tUsr.ID

        ' the module writes its barcode images to <app folder>\temp\
        IO.Directory.CreateDirectory(IO.Path.Combine(Application.StartupPath, "temp"))
        If sChart <> "" Then
            Call New belteMex.clsAccountDetail().ptResultShow(myCon, WSREC, WKSREC, tUsr, sChart)
        Else
            Call New belteMex.clsAccountDetail().accountDetailLoad(myCon, WSREC, WKSREC, tUsr, tbasePath:=Application.StartupPath)
        End If

        ' the message loop ends when no top-level form is left open
        Dim tmr As New Timer With {.Interval = 300, .Enabled = True}
        AddHandler tmr.Tick, Sub()
                                 If Not Application.OpenForms.Cast(Of Form).Any(Function(f) f.TopLevel AndAlso f.Visible) Then Application.ExitThread()
                             End Sub
        Application.Run()
        myCon.Close()
    End Sub

    ' a field of a boxed settings record by name (ValueType, not Object, so the box is not copied): Boolean fields take "Y"
    Private Sub FieldSet(rec As ValueType, sName As String, sValue As String)
        Dim f = rec.GetType().GetField(sName)
        If f IsNot Nothing Then f.SetValue(rec, If(f.FieldType Is GetType(Boolean), CObj(UCase(sValue) = "Y"), sValue))
    End Sub
End Module
