Imports pelnodexModCommon

' The base tables and the database helpers they rest on.
Public Class DatabaseTests
    ''' <summary>
    ''' Each test starts from a reset host state, so rows and tables created by one test do not
    ''' carry over into the next.
    ''' </summary>
    Public Sub New()
        TestHost.Reset()
    End Sub

    <Fact>
    Public Sub BaseTableCreateMakesItsSixTablesInAnEmptyDatabase()
        ' The schema is dropped and recreated so baseTableCreate runs against a database with no
        ' tables, and the assertions can check exactly which tables it adds.
        Run("", "DROP DATABASE IF EXISTS `" & Prefix & "_empty`; CREATE DATABASE `" & Prefix & "_empty`")
        ' Pointing DBDir at the empty schema is what sends baseTableCreate there instead of into
        ' the main database.
        modCommon.WSREC.DBDir = Prefix & "_empty"
        belteMex.modAccountDetail.baseTableCreate()
        Dim names = Rows(MainDb, "SELECT TABLE_NAME FROM information_schema.TABLES WHERE TABLE_SCHEMA = '" & Prefix & "_empty' ORDER BY TABLE_NAME").
            Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray()
        Assert.Equal({"detailcodelist", "detaildiseaselist", "detailitemlist", "detaillist", "sjreqcodelist", "sjreqlist"}, names)
        ' Pinning the column count of detailitemlist makes any added or dropped column in its
        ' definition fail this test.
        Assert.Equal(195, Rows(MainDb, "SELECT COUNT(*) FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = '" & Prefix & "_empty' AND TABLE_NAME = 'detailitemlist'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub HelpersSwitchDatabaseForOneCallAndReturnTheNewAutoId()
        Dim id As Double
        ' The third argument names the database for this single call; the next assertion checks
        ' that the connection is back on MainDb afterwards.
        modCommon.My_EXECUTE(modCommon.myCon, "INSERT INTO jyreduce (jyr_jrauto, jyr_jyauto) VALUES (1, 2)", Prefix & "_jinryo01")
        Assert.Equal(MainDb, modCommon.myCon.Database)
        Assert.Equal(1, modCommon.My_SELECT(modCommon.myCon, "SELECT * FROM jyreduce", Prefix & "_jinryo01").Rows.Count)
        ' An empty database name leaves the call on MainDb, where jyreduce has no row, so the
        ' count of 0 shows the insert above reached only the jinryo01 schema.
        Assert.Equal(0, modCommon.My_SELECT(modCommon.myCon, "SELECT * FROM jyreduce", "").Rows.Count)
        ' The last argument receives the new auto id; because srl_auto is NULL, each REPLACE adds
        ' a row, so after the second call id holds 2.
        modCommon.My_EXECUTE(modCommon.myCon, "REPLACE INTO sjreqlist (srl_auto, srl_saup) VALUES (NULL, '01')", "", id)
        modCommon.My_EXECUTE(modCommon.myCon, "REPLACE INTO sjreqlist (srl_auto, srl_saup) VALUES (NULL, '01')", "", id)
        Assert.Equal(2.0, id)
    End Sub

    <Fact>
    Public Sub TableExistMakesAMonthTableFromItsTemplateOnlyWhenAsked()
        Dim db As String = Prefix & "_jinryo01"
        ' With False the call only checks for the table, and jy202611 does not exist, so nothing
        ' is created.
        Assert.False(modCommon.TableExist(modCommon.myCon, "jinryo", db, "jy202611", False))
        ' Called without the last argument, TableExist creates the missing month table, and the
        ' call on the next line finds it.
        Assert.True(modCommon.TableExist(modCommon.myCon, "jinryo", db, "ji202611"))
        Assert.True(modCommon.TableExist(modCommon.myCon, "jinryo", db, "ji202611", False))
        ' The created ji202611 has as many columns as jy_template, which shows the template it was
        ' built from.
        Assert.Equal(Rows(db, "SHOW COLUMNS FROM jy_template").Rows.Count, Rows(db, "SHOW COLUMNS FROM ji202611").Rows.Count)
    End Sub
End Class
