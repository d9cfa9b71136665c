Imports Dapper
Imports MySql.Data.MySqlClient

Namespace pelnodexModCommon
    Partial Public Module modCommon
        ''' <summary>
        ''' Cache mapping a table name to its DDL body (the text after the name up to the
        ''' semicolon). It is filled on the first TableCreate and keyed without regard to case.
        ''' </summary>
        Private schemaDdl As Dictionary(Of String, String)

        '// runs f in database dbName ("" = the connection's current one) and switches back
        Private Function OnDb(Of R)(con As MySqlConnection, dbName As String, f As Func(Of R)) As R
            ' Opens the connection if needed and leaves it open afterwards.
            If con.State <> ConnectionState.Open Then con.Open()
            Dim sOld As String = con.Database
            ' The database is switched only when dbName is non-blank, differs from the current
            ' one, and there is a current database to return to. If the connection has no current
            ' database, f runs there whatever dbName says.
            Dim bSwitch As Boolean = Trim(dbName & "") <> "" AndAlso dbName <> sOld AndAlso sOld <> ""
            If bSwitch Then con.ChangeDatabase(dbName)
            Try
                Return f()
            Finally
                ' The previous database is restored even when f throws, so other users of the
                ' shared connection stay on their database.
                If bSwitch Then con.ChangeDatabase(sOld)
            End Try
        End Function

        ''' <summary>
        ''' Fills a new DataTable with the whole result set while OnDb holds the chosen database.
        ''' </summary>
        Public Function My_SELECT(con As MySqlConnection, sql As String, dbName As String) As DataTable
            Return OnDb(con, dbName, Function()
                                         Dim dt As New DataTable
                                         Using da As New MySqlDataAdapter(sql, con)
                                             da.Fill(dt)
                                         End Using
                                         Return dt
                                     End Function)
        End Function

        Public Sub My_EXECUTE(con As MySqlConnection, sql As String, dbName As String, Optional ByRef lastInsertId As Double = 0)
            ' The command's LastInsertedId is handed back as a Double through the ByRef argument.
            lastInsertId = OnDb(con, dbName, Function()
                                                 Using cmd As New MySqlCommand(sql, con)
                                                     cmd.ExecuteNonQuery()
                                                     Return CDbl(cmd.LastInsertedId)
                                                 End Using
                                             End Function)
        End Sub

        '// DDL from the embedded db/schema.sql; a month table (jy202612) comes from its family template (jy_template)
        Public Sub TableCreate(con As MySqlConnection, gubun As String, dbName As String, tableName As String)
            ' The resource is read only once per process.
            If schemaDdl Is Nothing Then
                Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                Using sr As New IO.StreamReader(GetType(modCommon).Assembly.GetManifestResourceStream("schema.sql"))
                    ' Each CREATE TABLE IF NOT EXISTS statement adds name → body, with or without
                    ' backticks around the name. A later statement with the same name replaces an
                    ' earlier one.
                    For Each m As Match In Regex.Matches(sr.ReadToEnd(), "CREATE\s+TABLE\s+IF\s+NOT\s+EXISTS\s+`?(\w+)`?([^;]*);", RegexOptions.IgnoreCase)
                        d(m.Groups(1).Value) = m.Groups(2).Value
                    Next
                End Using
                schemaDdl = d
            End If
            Dim sKey As String = tableName
            ' A name of letters plus six digits, such as "jy202612", falls back to
            ' "<prefix>_template" when it has no DDL of its own. Two prefixes are sent elsewhere:
            ' "ji" uses jy_template and "hch" uses ch_template.
            Dim mm As Match = Regex.Match(tableName, "^([a-z]+)\d{6}$", RegexOptions.IgnoreCase)
            If Not schemaDdl.ContainsKey(sKey) AndAlso mm.Success Then
                Select Case LCase(mm.Groups(1).Value)
                    Case "ji" : sKey = "jy_template"
                    Case "hch" : sKey = "ch_template"
                    Case Else : sKey = LCase(mm.Groups(1).Value) & "_template"
                End Select
            End If
            ' Throws ArgumentException when neither the exact name nor a template key is defined.
            If Not schemaDdl.ContainsKey(sKey) Then Throw New ArgumentException("no definition in schema.sql: " & tableName)
            ' The body is placed after the requested name, so a template produces a table with the
            ' real month name.
            My_EXECUTE(con, "CREATE TABLE IF NOT EXISTS `" & tableName & "`" & schemaDdl(sKey), dbName)
        End Sub

        Public Function TableExist(con As MySqlConnection, gubun As String, dbName As String, tableName As String, Optional create As Boolean = True) As Boolean
            ' The check uses DATABASE() after OnDb has switched to dbName, so dbName decides which
            ' schema is searched.
            If DpQuery(Of Long)(con, "SELECT COUNT(*) FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = @t", New With {.t = tableName}, dbName).First() > 0 Then Return True
            If Not create Then Return False
            ' The table is created when missing, and True is returned without checking again.
            TableCreate(con, gubun, dbName, tableName)
            Return True
        End Function

        '// a column xx_name fills the property Name
        Public Function DpQuery(Of T)(con As MySqlConnection, sql As String, param As Object, dbName As String) As IEnumerable(Of T)
            ' For class types, a map is registered once per T. It takes the part of a column name
            ' after the first underscore and matches it to a property name regardless of case
            ' ("cm_name" → Name). A column with no underscore matches its whole name. Simple types
            ' such as Long and String skip the map.
            If Type.GetTypeCode(GetType(T)) = TypeCode.Object AndAlso Not TypeOf SqlMapper.GetTypeMap(GetType(T)) Is CustomPropertyTypeMap Then
                SqlMapper.SetTypeMap(GetType(T), New CustomPropertyTypeMap(GetType(T),
                    Function(tp, col) tp.GetProperties().FirstOrDefault(Function(p) String.Equals(p.Name, Mid(col, InStr(col, "_") + 1), StringComparison.OrdinalIgnoreCase))))
            End If
            ' Dapper's Query buffers its rows by default, so they are read before OnDb switches
            ' the database back.
            Return OnDb(con, dbName, Function() con.Query(Of T)(sql, param))
        End Function

        Public Function DpExecute(con As MySqlConnection, sql As String, param As Object, dbName As String) As Integer
            Return OnDb(con, dbName, Function() con.Execute(sql, param))
        End Function

        Public Function SqlStr(value As String, mode As Integer) As String
            ' Escapes quotes and other special characters for use inside a MySQL string literal.
            ' Nothing becomes "".
            Return MySqlHelper.EscapeString(value & "")
        End Function

        Public Function GetStr(value As Object, mode As Integer) As String
            Return SqlStr(value & "", mode)
        End Function

        Public Function ServerTimeSeek() As String
            ' Returns the server's current time as 14 digits in the order year, month, day, hour,
            ' minute, second, read on myCon in its current database.
            Return DpQuery(Of String)(myCon, "SELECT DATE_FORMAT(now(),'%Y%m%d%H%i%s')", Nothing, "").First()
        End Function
    End Module
End Namespace
