Imports System.Data.SQLite
Imports System.IO
Imports DevExpress.XtraEditors
Imports MySqlConnector
Imports Xunit

''' <summary>The TableCopy program's wizard, run from its main form as a user runs it.</summary>
Public Class TableCopyTests

    Private Const MariaDB As String = "Server=127.0.0.1;Database=crtest;Uid=crtest;Pwd=crtest"
    Private Const PostgreSQL As String = "Host=127.0.0.1;Database=crtest;Username=crtest;Password=crtest"

    Private Shared Function NewDbFile(ByVal name As String) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "BrasaZaTests_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        Return Path.Combine(dir, name)
    End Function

    Private Shared Sub Exec(ByVal file As String, ByVal sql As String)
        Using c As New SQLiteConnection("Data Source=" & file), cmd As New SQLiteCommand(sql, c)
            c.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Function Query(ByVal file As String, ByVal sql As String) As DataTable
        Using c As New SQLiteConnection("Data Source=" & file), da As New SQLiteDataAdapter(sql, c)
            Dim dt As New DataTable
            da.Fill(dt)
            Return dt
        End Using
    End Function

    ''' <summary>A source file with CUSTOMERS (three rows: a quote, a decimal and a null among them) and OTHER.</summary>
    Private Shared Function SourceFile(ByVal table As String) As String
        Dim src As String = NewDbFile("source.db")
        Exec(src, "CREATE TABLE " & table & " (ID INTEGER, NAME VARCHAR(40), AMOUNT NUMERIC, NOTE TEXT)")
        Exec(src, "INSERT INTO " & table & " VALUES (1, 'Ann', 10.5, 'first'), (2, 'O''Brien', 20, NULL), (3, 'Carl', 0, 'third')")
        Exec(src, "CREATE TABLE OTHER (X INTEGER)")
        Return src
    End Function

    ''' <summary>Picks a database type and its server (or file) on one side of the wizard.</summary>
    Private Shared Sub Pick(ByVal f As Form, ByVal side As String, ByVal type As String, ByVal server As String, Optional ByVal user As String = "", Optional ByVal catalog As String = "")
        Find(Of ComboBoxEdit)(f, "cbo" & side & "DatabaseType").EditValue = type
        Application.DoEvents()
        Find(Of TextEdit)(f, "txt" & side & "Server").Text = server
        Find(Of TextEdit)(f, "txt" & side & "UserName").Text = user
        Find(Of TextEdit)(f, "txt" & side & "Password").Text = user
        Find(Of TextEdit)(f, "txt" & side & "Catalog").Text = catalog
    End Sub

    ''' <summary>Runs the wizard: source file, the one table checked, the destination, Start; waits for the completion message.</summary>
    Private Shared Sub RunWizard(ByVal src As String, ByVal table As String, ByVal pickDest As Action(Of Form), Optional ByVal status As String = "FINISHED")
        Dim messages = AnswerMessageBoxes()
        Using f As New TableCopy.MainForm
            f.Show()
            Application.DoEvents()
            Pick(f, "Source", "SQLite", src)
            Assert.Equal("SQLITE", CStr(Find(Of ComboBoxEdit)(f, "cboSourceMappingType").EditValue))
            FindButton(f, "Next >").PerformClick()

            Dim tables = Find(Of CheckedListBoxControl)(f, "lstTables")
            Assert.True(PumpUntil(Function() tables.Items.Count = 2), "the source tables were not listed: " & String.Join("; ", messages))
            For i As Integer = 0 To tables.Items.Count - 1
                If tables.Items(i).ToString = "main." & table Then tables.SetItemChecked(i, True)
            Next
            FindButton(f, "Next >").PerformClick()

            pickDest(f)
            FindButton(f, "Next >").PerformClick()
            Find(Of SimpleButton)(f, "btnStart").PerformClick()
            Assert.True(PumpUntil(Function() messages.Exists(Function(m) m.StartsWith("Process has completed"))), "the copy did not complete: " & String.Join("; ", messages) & " LOG " & CStr(Field(Of BrasaZa.CopyTables)(f, "m_CopyTables").LastRunLog))
            ' The status grid shows the finished table, drawn as the program styles it.
            Dim grd = Field(Of DevExpress.XtraGrid.GridControl)(f, "grd")
            Assert.Contains(grd.Rows.Cast(Of DataGridViewRow), Function(r) r.Cells.Cast(Of DataGridViewCell).Any(Function(c) CStr(c.FormattedValue).ToUpper.Contains(status)))
            Using bmp As New Drawing.Bitmap(grd.Width, grd.Height)
                grd.DrawToBitmap(bmp, New Drawing.Rectangle(0, 0, grd.Width, grd.Height))
            End Using
        End Using
    End Sub

    Private Shared Sub AssertCopied(ByVal rows As DataTable)
        Assert.Equal(3, rows.Rows.Count)
        Assert.Equal("O'Brien", rows.Rows(1)("NAME"))
        Assert.Equal(10.5, CDbl(rows.Rows(0)("AMOUNT")))
        Assert.True(IsDBNull(rows.Rows(1)("NOTE")))
    End Sub

    <Fact>
    Public Sub CopiesTheCheckedTableFromOneSQLiteFileToAnother()
        Dim src As String = SourceFile("CUSTOMERS")
        Dim dst As String = NewDbFile("target.db")
        RunWizard(src, "CUSTOMERS", Sub(f) Pick(f, "Dest", "SQLite", dst))
        AssertCopied(Query(dst, "SELECT ID, NAME, AMOUNT, NOTE FROM CUSTOMERS ORDER BY ID"))
        Assert.Equal(0, Query(dst, "SELECT name FROM sqlite_master WHERE name = 'OTHER'").Rows.Count)
    End Sub

    <Fact>
    Public Sub CopiesASQLiteTableIntoMariaDB()
        Dim table As String = "BZ" & Guid.NewGuid.ToString("N").Substring(0, 10).ToUpper
        Dim src As String = SourceFile(table)
        Using c As New MySqlConnection(MariaDB), da As New MySqlDataAdapter("SELECT ID, NAME, AMOUNT, NOTE FROM " & table & " ORDER BY ID", c)
            Try
                RunWizard(src, table, Sub(f) Pick(f, "Dest", "MySQL", "127.0.0.1", "crtest", "crtest"))
                Dim dt As New DataTable
                da.Fill(dt)
                AssertCopied(dt)
            Finally
                c.Open()
                Using cmd As New MySqlCommand("DROP TABLE IF EXISTS " & table, c)
                    cmd.ExecuteNonQuery()
                End Using
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub CopiesASQLiteTableIntoPostgreSQL()
        Dim table As String = "bz" & Guid.NewGuid.ToString("N").Substring(0, 10)
        Dim src As String = SourceFile(table)
        Using c As New Npgsql.NpgsqlConnection(PostgreSQL), da As New Npgsql.NpgsqlDataAdapter("SELECT id AS ""ID"", name AS ""NAME"", amount AS ""AMOUNT"", note AS ""NOTE"" FROM " & table & " ORDER BY id", c)
            Try
                RunWizard(src, table, Sub(f) Pick(f, "Dest", "PostgreSQL", "127.0.0.1", "crtest", "crtest"))
                Dim dt As New DataTable
                da.Fill(dt)
                AssertCopied(dt)
            Finally
                c.Open()
                Using cmd As New Npgsql.NpgsqlCommand("DROP TABLE IF EXISTS " & table, c)
                    cmd.ExecuteNonQuery()
                End Using
            End Try
        End Using
    End Sub

    ''' <summary>A destination that does not connect ends the table with errors, not as finished.</summary>
    <Fact>
    Public Sub AWrongDestinationConnectionEndsTheTableWithErrors()
        RunWizard(SourceFile("CUSTOMERS"), "CUSTOMERS", Sub(f) Pick(f, "Dest", "MySQL", "127.0.0.1", "nobody", "crtest"), "ERRORS OCCURRED")
    End Sub

    <Fact>
    Public Sub AWrongSourceConnectionIsReportedAndTheWizardStaysOpen()
        Dim messages = AnswerMessageBoxes()
        Using f As New TableCopy.MainForm
            f.Show()
            Application.DoEvents()
            Pick(f, "Source", "MySQL", "127.0.0.1", "nobody", "crtest")
            FindButton(f, "Next >").PerformClick()
            Assert.True(PumpUntil(Function() messages.Count > 0), "no error was shown")
            Assert.Contains("nobody", messages(0))
            Assert.Equal(0, Find(Of CheckedListBoxControl)(f, "lstTables").Items.Count)
            Assert.True(f.Visible)
        End Using
    End Sub
    <Fact>
    Public Sub KeepsTheSourceConnectionAsAFavouriteAndPicksItBack()
        Dim src As String = SourceFile("CUSTOMERS")
        Dim name As String = "fav " & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim messages = AnswerMessageBoxes()
        Using f As New TableCopy.MainForm
            f.Show()
            Application.DoEvents()
            Pick(f, "Source", "SQLite", src)
            AnswerNext(Of BrasaZa.GetFavoriteDBName)(Sub(g)
                                                         Field(Of Control)(g, "txtName").Text = name
                                                         Field(Of Button)(g, "btnOK").PerformClick()
                                                     End Sub)
            AnswerNext(Of BrasaZa.FavoriteConnectionsDialog)(Sub(d)
                                                                 Field(Of Button)(d, "btnAdd").PerformClick()
                                                                 Field(Of Button)(d, "btnClose").PerformClick()
                                                             End Sub)
            Field(Of Button)(f, "btnSourceFavorites").PerformClick()

            Find(Of TextEdit)(f, "txtSourceServer").Text = "elsewhere.db"
            AnswerNext(Of BrasaZa.FavoriteConnectionsDialog)(Sub(d)
                                                                 Dim list = Field(Of ImageListBoxControl)(d, "lstConn")
                                                                 For i As Integer = 0 To list.Items.Count - 1
                                                                     If CStr(list.Items(i).Value) = name Then list.SelectedIndex = i
                                                                 Next
                                                                 Raise(list, "OnDoubleClick")
                                                             End Sub)
            Field(Of Button)(f, "btnSourceFavorites").PerformClick()
            Assert.True(src = Find(Of TextEdit)(f, "txtSourceServer").Text, String.Join("; ", messages))
            Assert.Equal("SQLite", CStr(Find(Of ComboBoxEdit)(f, "cboSourceDatabaseType").EditValue))
        End Using
    End Sub
    ''' <summary>A second Add of the same connection, under another name, is refused.</summary>
    <Fact>
    Public Sub KeepsTheCurrentConnectionAsAFavouriteOnlyOnce()
        Dim messages = AnswerMessageBoxes()
        Dim asked As Integer = 0
        Dim namer As New Timer With {.Interval = 100}
        AddHandler namer.Tick, Sub()
                                   For Each g In Application.OpenForms.OfType(Of BrasaZa.GetFavoriteDBName)().Where(Function(x) x.Visible)
                                       asked += 1
                                       Field(Of Control)(g, "txtName").Text = "fav " & Guid.NewGuid.ToString("N").Substring(0, 8)
                                       Field(Of Button)(g, "btnOK").PerformClick()
                                       Exit For
                                   Next
                               End Sub
        namer.Start()
        Try
            Using f As New TableCopy.MainForm
                f.Show()
                Application.DoEvents()
                Pick(f, "Source", "SQLite", SourceFile("CUSTOMERS"))
                AnswerNext(Of BrasaZa.FavoriteConnectionsDialog)(Sub(d)
                                                                     Field(Of Button)(d, "btnAdd").PerformClick()
                                                                     Field(Of Button)(d, "btnAdd").PerformClick()
                                                                     Field(Of Button)(d, "btnClose").PerformClick()
                                                                 End Sub)
                Field(Of Button)(f, "btnSourceFavorites").PerformClick()
            End Using
            Assert.Equal(1, asked)
            Assert.Contains("You already added the current connection", messages)
        Finally
            namer.Stop()
        End Try
    End Sub
    ''' <summary>The type mapping file with an empty last column: each line ends in a tab.</summary>
    <Fact>
    Public Sub ReadsTheTypeMappingsOfAFileWhoseLinesEndInATab()
        Dim mapFile As String = NewDbFile("DatabaseTypeMapping.txt")
        File.WriteAllText(mapFile, "DBNAME" & vbTab & "DBTYPE" & vbTab & "MYSQL" & vbTab & vbCrLf & "SQLITE" & vbTab & "INTEGER" & vbTab & "BIGINT" & vbTab & vbCrLf)
        Dim messages = AnswerMessageBoxes()
        Dim matrix As New BrasaZa.DatabaseTypesMatrix(mapFile)
        matrix.ReadFile()
        Assert.True(1 = matrix.MatrixTable.Rows.Count, String.Join("; ", messages))
        Assert.Equal("BIGINT", matrix.MatrixTable.Rows(0)("MYSQL"))
    End Sub
End Class
