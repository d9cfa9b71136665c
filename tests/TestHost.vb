Imports MySql.Data.MySqlClient
Imports pelnodexModCommon

' The host's part for the tests, as example/ does it: scratch databases from db/schema.sql, the shared
' connection and settings, and message boxes answered from a timer.
Public Module TestHost
    Public ReadOnly Prefix As String = If(Environment.GetEnvironmentVariable("BELTE_TEST_DB"), "bt")
    Public ReadOnly MainDb As String = Prefix & "_main"
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly answers As New Queue(Of DialogResult)
    Private closer As Timer

    ' Remakes the main database and the treatment databases of businesses 01/02 and Korean medicine 01.
    Public Sub Reset()
        If modCommon.myCon IsNot Nothing Then modCommon.myCon.Close()
        modCommon.myCon = New MySqlConnection("Server=127.0.0.1;Port=3306;User Id=" & If(Environment.GetEnvironmentVariable("BELTE_DB_USER"), "belte") &
                                              ";Password=" & If(Environment.GetEnvironmentVariable("BELTE_DB_PASS"), "belte") & ";SslMode=None;CharSet=utf8mb4")
        modCommon.myCon.Open()
        Dim schema As String
        Using sr As New IO.StreamReader(GetType(modCommon).Assembly.GetManifestResourceStream("schema.sql"))
            schema = sr.ReadToEnd()
        End Using
        For Each db In {MainDb, Prefix & "_jinryo01", Prefix & "_jinryo02", Prefix & "_mis01"}
            Run("", "DROP DATABASE IF EXISTS `" & db & "`; CREATE DATABASE `" & db & "` CHARACTER SET utf8mb4")
            Run(db, schema)
        Next
        modCommon.myCon.ChangeDatabase(MainDb)
        modCommon.WSREC = New pelnodexVarSetup.clsVarSetup.SuRec
        modCommon.WSREC.Initialize()
        modCommon.WSREC.DBDir = MainDb
        modCommon.WSREC.JinryoDir = Prefix & "_jinryo"
        modCommon.WSREC.MisDir = Prefix & "_mis"
        For i As Integer = 0 To UBound(modCommon.WKSREC)
            modCommon.WKSREC(i).Initialize()
        Next
        modCommon.BaseListR = New BaseListRecord
        modCommon.USERNAME = "tester"
        modCommon.APPPATH = IO.Path.Combine(IO.Path.GetTempPath(), Prefix & "_app")
        IO.Directory.CreateDirectory(IO.Path.Combine(modCommon.APPPATH, "temp"))
        Messages.Clear()
        answers.Clear()
    End Sub

    ' Runs an SQL script (test rows) in database db ("" = none selected).
    Public Sub Run(db As String, script As String)
        If db <> "" Then modCommon.myCon.ChangeDatabase(db)
        Call New MySqlScript(modCommon.myCon, script).Execute()
        If db <> "" AndAlso db <> MainDb Then modCommon.myCon.ChangeDatabase(MainDb)
    End Sub

    Public Function Rows(db As String, sql As String) As DataTable
        Return modCommon.My_SELECT(modCommon.myCon, sql, db)
    End Function

    Public Function User(Optional id As String = "admin") As pelnodexVarSetup.clsVarSetup.userRecord
        Return New pelnodexVarSetup.clsVarSetup.userRecord With {.ID = id, .Name = "관리자"}
    End Function

    ' The next message boxes are answered in this order (OK when none is queued); their texts go to Messages.
    Public Sub Answer(ParamArray results() As DialogResult)
        For Each r In results
            answers.Enqueue(r)
        Next
        If closer Is Nothing Then
            closer = New Timer With {.Interval = 50}
            AddHandler closer.Tick, AddressOf CloseBoxes
        End If
        closer.Start()
    End Sub

    Private Sub CloseBoxes(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = If(answers.Count > 0, answers.Dequeue(), DialogResult.OK)
            End If
        Next
    End Sub

    ' Lets queued window messages and Dispatcher actions run.
    Public Sub Pump()
        For i As Integer = 1 To 5
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Next
    End Sub

    ' Opens the statement form as the host does.
    Public Function OpenForm() As belteMex.frmAccountDetail
        Call New belteMex.clsAccountDetail().accountDetailLoad(modCommon.myCon, modCommon.WSREC, modCommon.WKSREC, User(), tbasePath:=modCommon.APPPATH)
        Pump()
        Return Application.OpenForms.OfType(Of belteMex.frmAccountDetail).Single()
    End Function

    ' Calls a form's private member (an event handler the grid or menu would raise).
    Public Function CallPrivate(target As Object, name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, args)
    End Function
End Module
