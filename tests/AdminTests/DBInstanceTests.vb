Imports System.IO
Imports DBInstance.DatabaseClasses
Imports Xunit

' 005 DBInstance: tables, a table's schema, a query, a non-query and an error, against SQLite in-process and
' MariaDB (started by .ci/run: database crtest, user crtest/crtest on 127.0.0.1).
Public Class DBInstanceTests

    Private Shared Sub RunJobs(ByVal db As DBInstance.DatabaseClasses.DBInstance, ByVal conn As ConnectionObject, ByVal table As String)
        Dim errs As String = Nothing
        db.RunNonQuery(conn, "DROP TABLE IF EXISTS " & table, 30, errs)
        db.RunNonQuery(conn, "CREATE TABLE " & table & " (Id INTEGER PRIMARY KEY, Name VARCHAR(40), Amount DECIMAL(10,2))", 30, errs)
        Assert.Null(errs)
        Assert.Equal(2, db.RunNonQuery(conn, "INSERT INTO " & table & " (Id, Name, Amount) VALUES (1, 'alpha', 1.50), (2, 'beta', 2.25)", 30, errs))
        Assert.Null(errs)

        db.Connect()
        Dim names As New List(Of String)
        For Each t As TableObject In db.GetTables("*")
            names.Add(t.TableName)
        Next
        Assert.Contains(table, names)

        Dim cols As FileStructureCollection = db.GetTableSchema(table)
        Assert.Equal(3, cols.Count)
        Assert.Equal("Name", cols(1).SimpleColumnName)
        Assert.Equal("String", cols(1).Datatype)
        Assert.Equal(40, cols(1).ColumnSize)
        Assert.Equal("Decimal", cols(2).Datatype)

        Dim dt As DataTable = db.RunQuery(conn, "SELECT Name FROM " & table & " WHERE Amount > 2", 30, errs)
        Assert.Null(errs)
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("beta", dt.Rows(0)(0))

        Assert.Null(db.RunQuery(conn, "SELECT * FROM NoSuchTable_x", 30, errs))
        Assert.False(String.IsNullOrEmpty(errs))
        db.Close()
    End Sub

    <Fact>
    Public Sub SQLite_ListsTablesReadsSchemaRunsQueriesAndReportsErrors()
        Dim file As String = Path.Combine(Path.GetTempPath(), "dbinst_" & Guid.NewGuid().ToString("N") & ".db")
        Dim conn As New ConnectionObject
        conn.ConnectionType = ConnectionTypes.SqlLite
        conn.Server = file
        Dim db As New DBInstance.DatabaseClasses.DBInstance(conn.BuildConnectString, ConnectionTypes.SqlLite)
        RunJobs(db, conn, "Orders")
    End Sub

    <Fact>
    Public Sub MariaDB_ListsTablesReadsSchemaRunsQueriesAndReportsErrors()
        Dim conn As New ConnectionObject
        conn.ConnectionType = ConnectionTypes.MySQL
        conn.Server = "127.0.0.1"
        conn.UserName = "crtest"
        conn.Password = "crtest"
        conn.Catalog = "crtest"
        Dim db As New DBInstance.DatabaseClasses.DBInstance(conn.BuildConnectString, ConnectionTypes.MySQL)
        RunJobs(db, conn, "Orders")
    End Sub

    Private Shared Function MariaDB() As ConnectionObject
        Return New ConnectionObject With {.ConnectionType = ConnectionTypes.MySQL, .Server = "127.0.0.1", .UserName = "crtest", .Password = "crtest", .Catalog = "crtest"}
    End Function

    <Fact>
    Public Sub MariaDB_ProcedureIsCreatedAfterAQueryOnSQLite()
        Dim lite As New ConnectionObject With {.ConnectionType = ConnectionTypes.SqlLite, .Server = Path.Combine(Path.GetTempPath(), "dbinst_" & Guid.NewGuid().ToString("N") & ".db")}
        Dim db As New DBInstance.DatabaseClasses.DBInstance(MariaDB().BuildConnectString, ConnectionTypes.MySQL)
        Dim errs As String = Nothing
        db.Connect()
        db.RunNonQuery(MariaDB(), "DROP PROCEDURE IF EXISTS DbInstProc", 30, errs)
        Assert.NotNull(db.RunQuery(lite, "SELECT 1", 30, errs))
        Assert.True(db.CreateProcedure("CREATE PROCEDURE DbInstProc() SELECT 1"))
        db.Close()
    End Sub

    <Fact>
    Public Sub MariaDB_FailedStatementInATransactionLeavesTheConnectionFree()
        Dim db As New DBInstance.DatabaseClasses.DBInstance(MariaDB().BuildConnectString, ConnectionTypes.MySQL)
        Dim conn As System.Data.Common.DbConnection = db.Connect()
        Dim errs As String = Nothing
        Assert.Equal(-1, db.RunNonQueryInTransaction(conn, "INSERT INTO NoSuchTable_x VALUES (1)", 30, errs))
        Assert.False(String.IsNullOrEmpty(errs))
        Assert.Equal(0, db.RunNonQueryInTransaction(conn, "DROP TABLE IF EXISTS NoSuchTable_x", 30, errs))
        Assert.Null(errs)
        db.Close()
    End Sub

End Class
