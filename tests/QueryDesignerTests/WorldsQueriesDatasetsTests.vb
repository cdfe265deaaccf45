Imports System.Data
Imports System.IO
Imports System.Windows.Forms
Imports MySqlConnector
Imports Npgsql
Imports NorteVo
Imports QueryDesigner.Documents
Imports QueryDesigner.QueryDesignObjects
Imports ZENTAVIOLogViewer = QueryDesigner.ZENTAVIOLogViewer
Imports Xunit
Imports FileStructure = DBInstance.DatabaseClasses.FileStructure

''' <summary>039's worlds, queries and datasets as its windows run them, against the web-service stand-in and, for a
''' dataset, the CR job server: a world designed on MariaDB, a query on PostgreSQL built with a user's profile, the quick
''' query wizard, a dataset of two SQLite queries joined over its cache, the Office add-in's run of a saved dataset, a
''' local ODBC query loaded into the cache, and the error paths the code checks.</summary>
Public Class WorldsQueriesDatasetsTests
    Implements IClassFixture(Of ServiceFixture)

    Private ReadOnly S As ServiceFixture
    Private Const MariaDB As String = "Server=127.0.0.1;Database=crtest;Uid=crtest;Pwd=crtest"
    Private Const PostgreSQL As String = "Host=127.0.0.1;Database=crtest;Username=crtest;Password=crtest"

    Public Sub New(ByVal fixture As ServiceFixture)
        S = fixture
    End Sub

    Friend Shared Function Unique() As String
        Return "QW" & Guid.NewGuid.ToString("N").Substring(0, 8).ToUpper
    End Function

    ''' <summary>Customers 1 Acme (North), 2 Bolt (South), 3 Cog (North); orders of 5 and 2 (Acme), 7 (Bolt), 1 (Cog).</summary>
    Friend Const Rows As String = "INSERT INTO {0}C VALUES (1, 'Acme', 'North'), (2, 'Bolt', 'South'), (3, 'Cog', 'North');" &
        " INSERT INTO {0}O VALUES (10, 1, 5), (11, 1, 2), (12, 2, 7), (13, 3, 1)"
    Friend Const Tables As String = "CREATE TABLE {0}C (ID INT PRIMARY KEY, NAME VARCHAR(20), REGION VARCHAR(10));" &
        " CREATE TABLE {0}O (ID INT PRIMARY KEY, CUSTOMER_ID INT, QTY INT)"

    Private Shared Sub OnMariaDB(ByVal sql As String)
        Using c As New MySqlConnection(MariaDB), cmd As New MySqlCommand(sql, c)
            c.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Friend Shared Sub OnPostgreSQL(ByVal sql As String)
        Using c As New NpgsqlConnection(PostgreSQL), cmd As New NpgsqlCommand(sql, c)
            c.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>A handler of a window, run as the click on its control runs it.</summary>
    Private Shared Sub ClickOn(ByVal owner As Object, ByVal handler As String)
        Dim m = owner.GetType.GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        m.Invoke(owner, {owner, If(m.GetParameters()(1).ParameterType Is GetType(EventArgs), EventArgs.Empty, Nothing)})
        Application.DoEvents()
    End Sub

    ''' <summary>A world of the customers and orders tables of a database (columns as the database wizard reads them),
    ''' the orders joined to their customer, saved on the server as the Worlds menu saves it.</summary>
    Friend Function SaveWorld(ByVal name As String, ByVal connection As Global.DBInstance.DatabaseClasses.ConnectionObject) As ERDocument
        Using f As New WorldDesigner With {.WebServiceURL = S.Url}
            f.Show()
            Dim world As ERDocument = f.Document
            world.WorldName = name
            world.Id = New Parsers.GetUniqueId(S.Proxy().GetUniqueId("c"), S.Sep).UID
            ' The tables as a drop from the database tree adds them.
            For Each t As String In {name & "C", name & "O"}
                Dim dbi As New BrasaZa.DatabaseClasses.DBInstance(connection.BuildConnectString(False), connection.ConnectionType)
                dbi.Connect()
                Dim tbl As New BrasaZa.DatabaseClasses.TableObject With {.TableName = t, .SimpleTableName = t, .CanonicalTableName = t,
                    .OriginalConnection = connection.Clone, .FileStructure = dbi.GetTableSchema(t)}
                dbi.Close()
                ' The default aggregations the database wizard gives the tables of the database tree.
                For Each k As FileStructure In tbl.FileStructure
                    k.DefaultAggregation = If(k.GetGenericDataType = FileStructure.GenericDataTypes.Number, FileStructure.DefaultAggrFunctions.SUM, FileStructure.DefaultAggrFunctions.GROUP)
                Next
                world.AddTableObject(tbl, 0, 0, Drawing.Color.Gray)
            Next
            ' PostgreSQL names its columns in lower case.
            Dim column = Function(t As Integer, c As String) (From k As FileStructure In world.Tables(t).Table.FileStructure Where k.SimpleColumnName.ToUpper = c Select k.SimpleColumnName).First
            world.AddJoin(world.Tables(1), column(1, "CUSTOMER_ID"), world.Tables(0), column(0, "ID"))
            ' A folder of every field, the fields dropped in as from the tables' lists.
            Dim tree = Field(Of DevExpress.XtraTreeList.TreeList)(f, "WorldTree")
            tree.FocusedNode = f.GetParentNode("Folders")
            ClickOn(f, "btnNewFolder_Click")
            Dim folder = f.GetParentNode("Folders").Nodes(0)
            Dim pt = tree.PointToScreen(New Drawing.Point(folder.Bounds.X + 5, folder.Bounds.Y + 3))
            For Each t As TableDesignObject In world.Tables
                For Each k As FileStructure In t.Table.FileStructure
                    Dim text As String = k.Id & BrasaZa.Globals.MyTagDelimiter(0) & k.QueryId & BrasaZa.Globals.MyTagDelimiter(0) & k.SimpleColumnName
                    f.GetType.GetMethod("WorldTree_DragDrop", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f,
                        {tree, New DragEventArgs(New DataObject(DataFormats.Text, text), 0, pt.X, pt.Y, DragDropEffects.Copy, DragDropEffects.Copy)})
                Next
            Next
            f.SyncronizeObjects()
            Assert.Equal("[OK]", S.Proxy().SaveWorld(world.Id, S.Home & "\World\" & name & ".XML", world.SerializeToXMLText, False, name, "", S.AdminId, "", "c"))
            Return world
        End Using
    End Function

    ''' <summary>A query's field as the query builder's tree tags it: the world's field id and its alias.column.</summary>
    Friend Shared Function QueryField(ByVal world As ERDocument, ByVal table As Integer, ByVal column As String, ByVal action As String) As WorldTreeNode
        Dim fs As FileStructure = world.Tables(table).Table.FileStructure.GetBySimpleColumnName(column)
        Return New WorldTreeNode With {.NodeText = column, .NodeAction = action, .NodeTag = fs.Id & BrasaZa.Globals.MyTagDelimiter(0) & fs.QueryId}
    End Function

    <Fact>
    Public Sub WorldDesigner_TablesOfTheDatabaseWizardJoinedSavedAndOpenedAgain()
        Dim name As String = Unique()
        OnMariaDB(String.Format(Tables, name))
        Dim messages = AnswerMessageBoxes()
        Try
            Dim xml As String
            Using f As New WorldDesigner With {.WebServiceURL = S.Url}
                f.Show()
                ' The reverse-engineering button's database wizard: MariaDB, its catalog, the two tables.
                AnswerNext(Of BrasaZa.DatabaseWizard)(
                    Sub(w)
                        Dim wiz = Field(Of VIS.Gui.Wizard.Wizard)(w, "Wizard1")
                        Field(Of RadioButton)(w, "rdoMySQL").Checked = True
                        wiz.Next()
                        Field(Of Control)(w, "txtServer").Text = "127.0.0.1"
                        Field(Of Control)(w, "txtUserName").Text = "crtest"
                        Field(Of Control)(w, "txtPassword").Text = "crtest"
                        Field(Of Control)(w, "txtCatalog").Text = "crtest"
                        wiz.Next()
                        Dim catalogs = Field(Of DevExpress.XtraEditors.ListBoxControl)(w, "lstCatalogs")
                        catalogs.SelectedIndex = catalogs.FindStringExact("crtest")
                        wiz.Next()
                        Dim lst = Field(Of DevExpress.XtraEditors.ListBoxControl)(w, "lstTables")
                        lst.SetSelected(lst.FindStringExact("crtest." & name & "C"), True)
                        lst.SetSelected(lst.FindStringExact("crtest." & name & "O"), True)
                        wiz.Next()
                        wiz.Next()
                    End Sub)
                ClickOn(f, "btnReverseEngineer_Click")
                Dim doc As ERDocument = f.Document
                Assert.True(2 = doc.Tables.Count, String.Join("; ", messages))
                Dim customers = doc.Tables.GetTableBySimpleTableName(name & "C"), orders = doc.Tables.GetTableBySimpleTableName(name & "O")
                ' A field dropped on another field draws the join.
                doc.AddJoin(orders, "CUSTOMER_ID", customers, "ID")
                f.SyncronizeObjects()
                doc.Id = New Parsers.GetUniqueId(S.Proxy().GetUniqueId("c"), S.Sep).UID
                doc.WorldName = name
                doc.Description = "Kunden und Auftr" & ChrW(228) & "ge"
                Assert.Equal("[OK]", S.Proxy().SaveWorld(doc.Id, S.Home & "\World\" & name & ".XML", doc.SerializeToXMLText, False, name, "", S.AdminId, "", "c"))
            End Using
            xml = New Parsers.GetWorld(S.Proxy().GetWorld(S.Home & "\World\" & name & ".XML", False, "c"), S.Sep).WorldXML
            Using g As New WorldDesigner With {.WebServiceURL = S.Url}
                g.Show()
                g.LoadDocument(xml)
                Dim doc As ERDocument = g.Document
                Assert.Equal("Kunden und Auftr" & ChrW(228) & "ge", doc.Description)
                Assert.Equal({name & "C", name & "O"}, From t As TableDesignObject In doc.Tables Order By t.Table.SimpleTableName Select t.Table.SimpleTableName)
                Dim c = doc.Tables.GetTableBySimpleTableName(name & "C"), o = doc.Tables.GetTableBySimpleTableName(name & "O")
                Assert.Equal(1, doc.Joins.Count)
                Assert.Equal({o.Alias, c.Alias}, {doc.Joins(0).FromTableAlias, doc.Joins(0).ToTableAlias})
                Assert.Equal({"ID", "NAME", "REGION"}, From k As FileStructure In c.Table.FileStructure Select k.SimpleColumnName)
                Assert.Equal({"ID", "CUSTOMER_ID", "QTY"}, o.FieldsListBox.Items.Cast(Of Object).Select(Function(i) CStr(i)))
            End Using
        Finally
            OnMariaDB("DROP TABLE " & name & "O; DROP TABLE " & name & "C")
        End Try
    End Sub

    Private Function NewUserWithProfile(ByVal world As ERDocument, ByVal column As String, ByVal value As String) As Integer
        Dim user As Integer = CInt(S.Exec("INSERT INTO USERS (USER_NAME, PASSWORD) VALUES (@p0, 'x'); SELECT last_insert_rowid()", "u" & world.WorldName))
        Dim role As Integer = CInt(S.Exec("INSERT INTO ROLES (ROLE_NAME, OBJECT_ADMINISTRATOR, OBJECT_DESIGNER, OBJECT_USER) VALUES (@p0, 0, 0, 1); SELECT last_insert_rowid()", "r" & world.WorldName))
        S.Exec("INSERT INTO USER_ROLES VALUES (@p0, @p1)", user, role)
        Dim profile As Integer = CInt(S.Exec("INSERT INTO PROFILES (PROFILE_NAME, WORLD_ID, TABLE_NAME, TABLE_ALIAS, COLUMN_NAME, OPERATOR, VALUE1) VALUES" &
                                             " (@p0, @p1, @p2, @p3, @p4, '=', @p5); SELECT last_insert_rowid()", "p" & world.WorldName, world.Id,
                                             world.Tables(0).Table.SimpleTableName, world.Tables(0).Alias, column, value))
        S.Exec("INSERT INTO PROFILE_MEMBERS (PROFILE_ID, ROLE_ID) VALUES (@p0, @p1)", profile, role)
        Return user
    End Function

    <Fact>
    Public Sub Query_SavedOpenedBuiltWithTheUsersProfileAndRunOnItsWorld()
        Dim name As String = Unique().ToLower
        OnPostgreSQL(String.Format(Tables & "; " & Rows, name))
        Try
            Dim world As ERDocument = SaveWorld(name, New Global.DBInstance.DatabaseClasses.ConnectionObject With {.ConnectionType = Global.DBInstance.DatabaseClasses.ConnectionTypes.PostgreSQL,
                .Server = "127.0.0.1", .Catalog = "crtest", .UserName = "crtest", .Password = "crtest"})
            Dim ivan As Integer = NewUserWithProfile(world, "region", "'North'")
            Dim query As New QueryDocument With {.Id = New Parsers.GetUniqueId(S.Proxy().GetUniqueId("c"), S.Sep).UID, .QueryName = name, .SourceId = world.Id,
                .SourceType = QueryDocument.SourceTypes.WORLD, .SourceBindingLocale = QueryDocument.SourceLocale.WebService, .Description = "Auftr" & ChrW(228) & "ge"}
            query.SelectedTree.Nodes.Add(QueryField(world, 0, "name", "GROUP"))
            query.SelectedTree.Nodes.Add(QueryField(world, 1, "qty", "GROUP"))
            Dim path As String = S.Home & "\Queries\" & name & ".XML"
            S.Proxy().SaveQuery(query.Id, world.Id, "WORLD", path, query.SerializeToXMLText, False, name, "", S.AdminId, "", "c")

            Dim mgr As New QueryDocumentManager
            mgr.LoadDocument(New Parsers.GetQuery(S.Proxy().GetQuery(path, False, "c"), S.Sep).QueryXML)
            Assert.Equal("Auftr" & ChrW(228) & "ge", mgr.Document.Description)
            Dim sql As String = mgr.BuildSQL(mgr.Document, S.Url, ivan, "u" & name, Nothing, False)
            Dim c As String = world.Tables(0).Alias, o As String = world.Tables(1).Alias
            Assert.Equal(String.Format("SELECT {0}.name as ""name"",{1}.qty as ""qty"" FROM {2}O {1}  INNER JOIN {2}C {0} ON {1}.customer_id = {0}.id" &
                                       " WHERE ({0}.region = 'North') GROUP BY {0}.name,{1}.qty", c, o, name), sql)
            Dim rows As DataTable = S.Proxy().RunQueryViaWorld(world.Id, sql, 60, "c").Tables(0)
            Assert.Equal({"Acme:2", "Acme:5", "Cog:1"}, From r As DataRow In rows.Rows Select v = r(0) & ":" & r(1) Order By v)
            ' The query builder's Oracle join syntax keeps the profile's condition too.
            rows = S.Proxy().RunQueryViaWorld(world.Id, mgr.Document.BuildSQL(mgr.WorldDocument, True, False, "Oracle"), 60, "c").Tables(0)
            Assert.Equal({"Acme:2", "Acme:5", "Cog:1"}, From r As DataRow In rows.Rows Select v = r(0) & ":" & r(1) Order By v)
            ' While the service cannot give the user's profiles, its error comes back and no SQL is built without them.
            S.Exec("ALTER TABLE PROFILE_MEMBERS RENAME TO PROFILE_MEMBERS_AWAY")
            Try
                Assert.StartsWith("ERROR: ", mgr.BuildSQL(mgr.Document, S.Url, ivan, "u" & name, Nothing, False))
            Finally
                S.Exec("ALTER TABLE PROFILE_MEMBERS_AWAY RENAME TO PROFILE_MEMBERS")
            End Try
        Finally
            OnPostgreSQL(String.Format("DROP TABLE {0}O; DROP TABLE {0}C", name))
        End Try
    End Sub

    ''' <summary>The CR job server as a user starts it: 020's window on the service's ZENTAVIO port, its Run button clicked.</summary>
    Friend Function StartJobServer() As CRServer.CRServerForm
        Dim ini As New CRServerInit.CR.CRServerInitFile
        ini.ConfigSettings.DefaultPort = S.ZentavioPort.ToString
        ini.ConfigSettings.AutoStart = False
        ini.WriteConfigFile()
        ini.Cleanup()
        Dim server As New CRServer.CRServerForm
        server.Show()
        ClickOn(server, "lblRun_Click")
        Return server
    End Function

    ''' <summary>A world query of some columns of one table, as the dataset builder's query wizard hands it to the canvas.</summary>
    Private Function WorldQuery(ByVal world As ERDocument, ByVal table As Integer, ByVal ParamArray columns() As String) As QueryDocument
        Dim q As New QueryDocument With {.QueryName = world.Tables(table).Table.SimpleTableName, .SourceId = world.Id,
            .SourceType = QueryDocument.SourceTypes.WORLD, .SourceBindingLocale = QueryDocument.SourceLocale.WebService}
        For Each c As String In columns
            q.SelectedTree.Nodes.Add(QueryField(world, table, c, "GROUP"))
        Next
        Return q
    End Function

    <Fact>
    Public Sub DatasetBuilder_TwoQueriesCompiledAndRunOnTheJobServerJoinedOverTheirCache()
        Dim name As String = Unique()
        Dim dbFile As String = Path.Combine(S.Folder, name & ".db")
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & dbFile), cmd As New Mono.Data.Sqlite.SqliteCommand(String.Format(Tables & "; " & Rows, name), cn)
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
        Dim world As ERDocument = SaveWorld(name, New Global.DBInstance.DatabaseClasses.ConnectionObject With {.ConnectionType = Global.DBInstance.DatabaseClasses.ConnectionTypes.SqlLite, .Server = dbFile})
        Dim cache As String = Path.Combine(S.Folder, "cache" & name) & "/"
        Directory.CreateDirectory(cache)
        Dim messages = AnswerMessageBoxes()
        Dim server As CRServer.CRServerForm = StartJobServer()
        Try
            Using b As New QueryDesigner.DataSetBuilder(S.Url, S.AdminId, "admin") With {.CachePath = cache, .JobName = name}
                b.Show()
                ' Two world queries put on the canvas, the orders joined to their customer.
                ClickOn(b, "btnNewQuery_ItemClick")
                ClickOn(b, "btnNewQuery_ItemClick")
                Dim doc As DatasetDocument = b.DatasetDoc
                Dim customers As DatasetQuery = doc.DatasetArray(0), orders As DatasetQuery = doc.DatasetArray(1)
                customers.QueryDoc = WorldQuery(world, 0, "NAME", "ID")
                orders.QueryDoc = WorldQuery(world, 1, "CUSTOMER_ID", "QTY")
                doc.AddConnector(orders, customers)
                Dim join = doc.ConnectionArray(0)
                join.JoinType = cLine.JoinTypes.InnerJoin
                join.DatasetQueryJoinObject.Add(New DataSetQueryJoin With {.FromField = "CUSTOMER_ID", .ToField = "ID"})

                ClickOn(b, "btnExecuteDataset_ItemClick")
                Assert.True(PumpUntil(Function() b.LastResultsDataTable IsNot Nothing OrElse messages.Count > 0, 120), "no results")
                Assert.True(b.LastResultsDataTable IsNot Nothing, String.Join("; ", messages))
                Assert.Equal({"q2_CUSTOMER_ID", "q2_QTY", "q1_NAME", "q1_ID"}, From c As DataColumn In b.LastResultsDataTable.Columns Select c.ColumnName)
                Assert.Equal({"1:2:Acme:1", "1:5:Acme:1", "2:7:Bolt:2", "3:1:Cog:3"}, From r As DataRow In b.LastResultsDataTable.Rows Select v = String.Join(":", r.ItemArray) Order By v)

                ' A run cancelled while its job runs, as the report windows cancel it: nothing is brought down. (Each run
                ' is named anew: the last run's folder is cleaned up on the server while the next one starts.)
                b.JobName = name & "b"
                ClickOn(b, "btnExecuteDataset_ItemClick")
                Field(Of DatasetDocumentManager)(b, "dsDocMgr").CancelExecuteDataset()
                Assert.True(PumpUntil(Function() messages.Count > 0, 120), "no message")
                Assert.Equal({"The workbook run was cancelled at the request of the user..."}, messages)
                messages.Clear()

                ' A job that fails on the server (its table is gone) brings no cache down, and says so.
                Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & dbFile), cmd As New Mono.Data.Sqlite.SqliteCommand("DROP TABLE " & name & "C", cn)
                    cn.Open()
                    cmd.ExecuteNonQuery()
                End Using
                doc.DownloadZENTAVIOLog = True
                b.JobName = name & "c"
                ClickOn(b, "btnExecuteDataset_ItemClick")
                Assert.True(PumpUntil(Function() messages.Count > 0, 120), "no message")
                Assert.Equal({"No data returned, please see the Log for the job status"}, messages)
                ' The job's log in the ZENTAVIO log viewer: the failing query's entry, its text shown once focused.
                Dim shown As String = Nothing
                AnswerNext(Of ZENTAVIOLogViewer)(
                    Sub(v)
                        Dim view = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(v, "GridView1")
                        For i As Integer = 0 To view.RowCount - 1
                            If CStr(view.GetDataRow(i)("LogEventMessage")).Contains("q1 failed") Then view.FocusedRowHandle = i
                        Next
                        shown = Field(Of Control)(v, "txtLogText").Text
                        v.Close()
                    End Sub)
                ClickOn(b, "btnViewLastLog_ItemClick")
                Assert.Contains("no such table", shown)
            End Using
        Finally
            ClickOn(server, "lblStop_Click")
            server.Dispose()
        End Try
    End Sub

    ''' <summary>A new dataset started from the toolbar takes the query then added on the designer.</summary>
    <Fact>
    Public Sub DatasetBuilder_ANewDatasetTakesAQueryOnItsDesigner()
        Using b As New QueryDesigner.DataSetBuilder(S.Url, S.AdminId, "admin")
            b.Show()
            ClickOn(b, "btnNewDataset_ItemClick")
            ClickOn(b, "btnNewQuery_ItemClick")
            Assert.Equal(1, b.DatasetDoc.DatasetArray.Count)
            Assert.Same(Field(Of Control)(b, "DesignerPanel"), b.DatasetDoc.DatasetArray(0).a.Parent)
        End Using
    End Sub

    ''' <summary>A second join drawn on the dataset builder's designer takes an alias of its own.</summary>
    <Fact>
    Public Sub DatasetBuilder_ASecondJoinTakesItsOwnAlias()
        Using b As New QueryDesigner.DataSetBuilder(S.Url, S.AdminId, "admin")
            b.Show()
            ClickOn(b, "btnNewQuery_ItemClick")
            ClickOn(b, "btnNewQuery_ItemClick")
            ClickOn(b, "btnNewQuery_ItemClick")
            Dim doc As DatasetDocument = b.DatasetDoc
            doc.AddConnector(doc.DatasetArray(0), doc.DatasetArray(1))
            doc.AddConnector(doc.DatasetArray(1), doc.DatasetArray(2))
            Assert.Equal({"jo1", "jo2"}, From j As JoinObject In doc.ConnectionArray Select j.Alias)
        End Using
    End Sub

    ''' <summary>A query deleted from the dataset builder's designer takes its own joins with it and leaves the others, also
    ''' those of a query whose name begins with its own (q10 beside q1).</summary>
    <Fact>
    Public Sub DatasetBuilder_ADeletedQueryLeavesTheJoinsOfOthers()
        Using b As New QueryDesigner.DataSetBuilder(S.Url, S.AdminId, "admin")
            b.Show()
            For i As Integer = 1 To 10
                ClickOn(b, "btnNewQuery_ItemClick")
            Next
            Dim doc As DatasetDocument = b.DatasetDoc
            doc.AddConnector(doc.DatasetArray(0), doc.DatasetArray(2))
            doc.AddConnector(doc.DatasetArray(9), doc.DatasetArray(1))
            doc.DatasetArray(0).DeleteDatasetQuery()
            Assert.Equal({"q10"}, From j As JoinObject In doc.ConnectionArray Select j.FromTableAlias)
        End Using
    End Sub

    <Fact>
    Public Sub ErrorPaths_AnEmptyWorldHasNoConnectionToChangeAndAQueryWithNoFieldsTellsTheDatabasesError()
        Dim messages = AnswerMessageBoxes()
        Using f As New WorldDesigner With {.WebServiceURL = S.Url}
            f.Show()
            ClickOn(f, "btnDBConnection_Click")
            Assert.True(PumpUntil(Function() messages.Count > 0, 10))
            Assert.Equal("No tables exist in this World.  Please add at least one table first", messages(0))
        End Using

        Dim name As String = Unique()
        OnMariaDB(String.Format(Tables & "; " & Rows, name))
        Try
            SaveWorld(name, New Global.DBInstance.DatabaseClasses.ConnectionObject With {.ConnectionType = Global.DBInstance.DatabaseClasses.ConnectionTypes.MySQL,
                .Server = "127.0.0.1", .Catalog = "crtest", .UserName = "crtest", .Password = "crtest"})
            messages = AnswerMessageBoxes()
            Using host As New Form With {.Width = 900, .Height = 700}
                Dim qb As New QueryDesigner.WorldQueryBuilder(S.Home & "\World\" & name & ".XML", QueryDocument.SourceLocale.WebService, Nothing) With {
                    .Dock = DockStyle.Fill, .WebServiceDescriptor = S.Url, .AppSeparator = S.Sep, .RunAsUserId = S.AdminId, .RunAsUserName = "admin"}
                host.Controls.Add(qb)
                host.Show()
                Application.DoEvents()
                ' The run's timeout question answered, the query of no fields run on the world's database.
                AnswerNext(Of QueryDesigner.NoteAndAskMaxTimeout)(Sub(d) ClickOn(d, "OkButton_Click"))
                ClickOn(qb, "btnExecuteQuery_Click")
                Assert.True(PumpUntil(Function() messages.Count > 0, 60), "no message")
                Assert.Contains("error in your SQL syntax", messages(0))
            End Using
        Finally
            OnMariaDB("DROP TABLE " & name & "O; DROP TABLE " & name & "C")
        End Try
    End Sub

    ''' <summary>A private step of a window that takes no arguments (the wizard's page step).</summary>
    Private Shared Sub Run(ByVal owner As Object, ByVal method As String)
        owner.GetType.GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(owner, Nothing)
        Application.DoEvents()
    End Sub

    ''' <summary>The quick query wizard's pages walked as a user does: the world picked, its fields moved over (Name and
    ''' Qty unless others are given), past the conditions to the Finished page, and Save and Run clicked.</summary>
    Friend Shared Sub PickNameAndQtyToRun(ByVal f As QueryDesigner.QuickQueryWizardForm, ByVal name As String, ByVal ParamArray columns() As String)
        Dim qb = f.QueryBuilder
        Dim find = Function(tree As DevExpress.XtraTreeList.TreeList, text As String)
                       Dim all As New List(Of DevExpress.XtraTreeList.Nodes.TreeListNode)
                       Dim walk As Action(Of DevExpress.XtraTreeList.Nodes.TreeListNodes) = Sub(ns)
                                                                                              For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In ns
                                                                                                  all.Add(n)
                                                                                                  walk(n.Nodes)
                                                                                              Next
                                                                                          End Sub
                       walk(tree.Nodes)
                       Return all.First(Function(n) n.GetDisplayText(0) = text)
                   End Function
        Dim worlds = Field(Of DevExpress.XtraTreeList.TreeList)(qb, "WorldsDirTree")
        worlds.FocusedNode = find(worlds, name & ".XML")
        Run(f, "MoveNext")
        Dim fields = Field(Of DevExpress.XtraTreeList.TreeList)(qb, "WorldTree")
        For Each column As String In If(columns.Length > 0, columns, {"Name", "Qty"})
            fields.FocusedNode = find(fields, column)
            ClickOn(qb, "btnMoveOneRight_Click")
        Next
        ' Past the two pages of easy conditions to the Finished page, and Run it.
        Run(f, "MoveNext")
        Run(f, "MoveNext")
        Run(f, "MoveNext")
        Assert.Equal("tpFinished", Field(Of DevExpress.XtraTab.XtraTabControl)(qb, "XtraTabControl1").SelectedTabPage.Name)
        ClickOn(qb, "btnSaveAndRunButton_Click")
    End Sub

    <Fact>
    Public Sub QuickQueryWizard_AWorldsFieldsPickedThroughItsPagesToRunIt()
        Dim name As String = Unique()
        OnMariaDB(String.Format(Tables & "; " & Rows, name))
        Try
            SaveWorld(name, New Global.DBInstance.DatabaseClasses.ConnectionObject With {.ConnectionType = Global.DBInstance.DatabaseClasses.ConnectionTypes.MySQL,
                .Server = "127.0.0.1", .Catalog = "crtest", .UserName = "crtest", .Password = "crtest"})
            Dim signOn As New ValidateUserHelper
            Assert.True(signOn.ValidateBlueSkyUser(S.Url, "admin", "admin", ""))
            Using f As New QueryDesigner.QuickQueryWizardForm(Nothing, S.Url, S.AdminId, "admin", signOn.WorldsUserCanAccess)
                f.Show()
                PickNameAndQtyToRun(f, name)
                Dim qb = f.QueryBuilder
                Assert.Equal(QueryDesigner.QuickQueryWizardForm.ReturnTypes.SaveAndRun, f.ReturnType)
                Dim sql As String = Text.RegularExpressions.Regex.Replace(Field(Of Control)(qb, "SQLEditor").Text, "\s+", " ").Trim
                Assert.Equal(String.Format("SELECT a.NAME as ""NAME"", b.QTY as ""QTY"" FROM {0}O b INNER JOIN {0}C a ON b.CUSTOMER_ID = a.ID GROUP BY a.NAME, b.QTY", name), sql)
            End Using
        Finally
            OnMariaDB("DROP TABLE " & name & "O; DROP TABLE " & name & "C")
        End Try
    End Sub

    ''' <summary>The Worlds menu's quick query as the main window hands it on: the wizard walked to Save and Run, the
    ''' query saved in the datasets area when the user says Yes, run on the job server, its rows in a grid report window.</summary>
    <Fact>
    Public Sub QuickQueryWizard_FromTheMenuSavedAndItsRowsShownInTheMainWindow()
        Dim name As String = Unique()
        OnMariaDB(String.Format(Tables & "; " & Rows, name))
        Dim server As CRServer.CRServerForm = StartJobServer()
        Dim main As QueryDesigner.MainForm = Nothing
        Try
            SaveWorld(name, New Global.DBInstance.DatabaseClasses.ConnectionObject With {.ConnectionType = Global.DBInstance.DatabaseClasses.ConnectionTypes.MySQL,
                .Server = "127.0.0.1", .Catalog = "crtest", .UserName = "crtest", .Password = "crtest"})
            main = SignOn(S)
            Dim messages = Answer(True)
            AnswerNext(Of QueryDesigner.QuickQueryWizardForm)(Sub(f) PickNameAndQtyToRun(f, name))
            AnswerServerDialog(name)
            Field(Of ToolStripMenuItem)(main, "mnuQueryWizard").PerformClick()
            Dim r = TryCast(main.ActiveMdiChild, GridReportForm)
            Assert.True(r IsNot Nothing, String.Join("; ", messages))
            Assert.Equal({"Acme:2", "Acme:5", "Bolt:7", "Cog:1"}, From row As DataRow In DirectCast(r.Grid.DataSource, DataTable).Rows Select v = String.Join(":", row.ItemArray) Order By v)
            Dim saved As DatasetDocument = r.ReportDoc.DatasetObject
            Assert.EndsWith("SPDatasets/" & name & ".XML", New Parsers.GetDatasetPath(S.Proxy().GetDatasetPath(saved.Id, "c"), S.Sep).DatasetPath.Replace("\", "/"))
        Finally
            If main IsNot Nothing Then main.Dispose()
            ClickOn(server, "lblStop_Click")
            server.Dispose()
            OnMariaDB("DROP TABLE " & name & "O; DROP TABLE " & name & "C")
        End Try
    End Sub

    ''' <summary>The Office add-in's host part: the framework made and initialised for the signed-on user, a dataset
    ''' saved on the server (one query of a PostgreSQL world) run by its id, its rows handed back.</summary>
    <Fact>
    Public Sub OfficeAddIn_TheHostRunsASavedDatasetByItsId()
        Dim name As String = Unique().ToLower
        OnPostgreSQL(String.Format(Tables & "; " & Rows, name))
        Try
            Dim world As ERDocument = SaveWorld(name, New Global.DBInstance.DatabaseClasses.ConnectionObject With {.ConnectionType = Global.DBInstance.DatabaseClasses.ConnectionTypes.PostgreSQL,
                .Server = "127.0.0.1", .Catalog = "crtest", .UserName = "crtest", .Password = "crtest"})
            Dim dataset As New DatasetDocument With {.Id = New Parsers.GetUniqueId(S.Proxy().GetUniqueId("c"), S.Sep).UID, .Description = name}
            dataset.DatasetArray.Add(New DatasetQuery With {.DatasetQueryType = DatasetQuery.DatasetQueryTypes.World, .Alias = "q1", .Name = "Customers", .Tag = "q1",
                                                          .QueryDoc = WorldQuery(world, 0, "name", "region")})
            Dim path As String = S.Home & "\Datasets\" & name & ".XML"
            Assert.Equal("[OK]", S.Proxy().SaveDataset(dataset.Id, path, New DatasetDocumentManager With {.Document = dataset}.SerializeToText, False, name, "MsOffice", S.AdminId, "", "c"))

            Dim messages = AnswerMessageBoxes()
            Dim server As CRServer.CRServerForm = StartJobServer()
            Try
                Dim addin As New QueryDesigner.BlueSkyOffice.BlueSkyOfficeAddInFramework(S.Url, 60000, "admin", S.Sep)
                Assert.True(addin.Initialize())
                Dim result = addin.RunDatasetQuery(dataset.Id)
                Assert.True(result.ReturnType = QueryDesigner.BlueSkyOffice.DatasetResult.ReturnTypes.Saved, result.ErrorString & String.Join("; ", messages))
                Assert.Equal({"Acme:North", "Bolt:South", "Cog:North"}, From r As DataRow In result.ResultsTable.Rows Select v = String.Join(":", r.ItemArray) Order By v)
                addin.Cleanup()
            Finally
                ClickOn(server, "lblStop_Click")
                server.Dispose()
            End Try
        Finally
            OnPostgreSQL(String.Format("DROP TABLE {0}O; DROP TABLE {0}C", name))
        End Try
    End Sub

    ''' <summary>The Office add-in's Save As and Open of a dataset through the server's dialog in the datasets area: a
    ''' saved dataset copied under a new name, that copy picked in the Open dialog among the area's files and run.</summary>
    <Fact>
    Public Sub OfficeAddIn_ADatasetSavedAsAndOpenedThroughTheServerDialog()
        Dim name As String = Unique().ToLower
        OnPostgreSQL(String.Format(Tables & "; " & Rows, name))
        Try
            Dim world As ERDocument = SaveWorld(name, New Global.DBInstance.DatabaseClasses.ConnectionObject With {.ConnectionType = Global.DBInstance.DatabaseClasses.ConnectionTypes.PostgreSQL,
                .Server = "127.0.0.1", .Catalog = "crtest", .UserName = "crtest", .Password = "crtest"})
            Dim dataset As New DatasetDocument With {.Id = New Parsers.GetUniqueId(S.Proxy().GetUniqueId("c"), S.Sep).UID, .Description = name}
            dataset.DatasetArray.Add(New DatasetQuery With {.DatasetQueryType = DatasetQuery.DatasetQueryTypes.World, .Alias = "q1", .Name = "Customers", .Tag = "q1",
                                                          .QueryDoc = WorldQuery(world, 0, "name", "region")})
            Assert.Equal("[OK]", S.Proxy().SaveDataset(dataset.Id, S.Home & "\SPDatasets\" & name & ".XML", New DatasetDocumentManager With {.Document = dataset}.SerializeToText, False, name, "MsOffice", S.AdminId, "", "c"))

            Dim messages = AnswerMessageBoxes()
            Dim server As CRServer.CRServerForm = StartJobServer()
            Try
                Dim addin As New QueryDesigner.BlueSkyOffice.BlueSkyOfficeAddInFramework(S.Url, 60000, "admin", S.Sep)
                Assert.True(addin.Initialize())
                AnswerServerDialog(name & "copy")
                Dim copy = addin.SaveAs(dataset.Id)
                Assert.True(copy.ReturnType = QueryDesigner.BlueSkyOffice.DatasetResult.ReturnTypes.Saved, copy.ErrorString & String.Join("; ", messages))
                Assert.EndsWith("SPDatasets\" & name & "copy.XML", copy.DatasetPath)

                ' Open: the copy among the area's files, run as the add-in's question offers it.
                Dim listed As New List(Of String)
                AnswerServerDialog(name & "copy.XML", listed)
                AnswerNext(Of QueryDesigner.AddinAskOpenOrRun)(Sub(d) ClickOn(d, "btnRunTheQuery_Click"))
                Dim opened = addin.OpenDataset(-1, False)
                Assert.True(opened.ReturnType = QueryDesigner.BlueSkyOffice.DatasetResult.ReturnTypes.Saved, opened.ErrorString & String.Join("; ", messages))
                Assert.Equal(copy.DatasetId, opened.DatasetId)
                Assert.Contains(name & "copy", listed)
                Assert.Equal({"Acme:North", "Bolt:South", "Cog:North"}, From r As DataRow In opened.ResultsTable.Rows Select v = String.Join(":", r.ItemArray) Order By v)
                addin.Cleanup()
            Finally
                ClickOn(server, "lblStop_Click")
                server.Dispose()
            End Try
        Finally
            OnPostgreSQL(String.Format("DROP TABLE {0}O; DROP TABLE {0}C", name))
        End Try
    End Sub

    ''' <summary>The Office add-in's quick query opened for edit and switched to the dataset builder in its wizard: the
    ''' builder opens once, and cancelled there the query is left as it was.</summary>
    <Fact>
    Public Sub OfficeAddIn_AQuickQuerySwitchedToTheDatasetBuilderOpensItOnce()
        Dim name As String = Unique().ToLower
        Dim dataset As New DatasetDocument With {.Id = New Parsers.GetUniqueId(S.Proxy().GetUniqueId("c"), S.Sep).UID, .Description = name,
            .ValtaTecOfficeQueryType = DatasetDocument.ValtaTecOfficeQueryTypes.QuickQuery}
        Assert.Equal("[OK]", S.Proxy().SaveDataset(dataset.Id, S.Home & "\SPDatasets\" & name & ".XML", New DatasetDocumentManager With {.Document = dataset}.SerializeToText, False, name, "MsOffice", S.AdminId, "", "c"))
        Dim messages = Answer(True)
        Dim addin As New QueryDesigner.BlueSkyOffice.BlueSkyOfficeAddInFramework(S.Url, 60000, "admin", S.Sep)
        Assert.True(addin.Initialize())
        AnswerNext(Of QueryDesigner.QuickQueryWizardForm)(Sub(w) ClickOn(w, "llAdvancedQueryBuilder_LinkClicked"))
        Dim builders As Integer
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    For Each b In Application.OpenForms.OfType(Of QueryDesigner.DataSetBuilder).Where(Function(x) x.Visible).ToList
                                        builders += 1
                                        b.Close()
                                    Next
                                End Sub
        closer.Start()
        Try
            Dim opened = addin.OpenDataset(dataset.Id, True)
            Assert.True(opened.ReturnType = QueryDesigner.BlueSkyOffice.DatasetResult.ReturnTypes.Cancelled, opened.ErrorString & String.Join("; ", messages))
        Finally
            closer.Stop()
            addin.Cleanup()
        End Try
        Assert.Equal(1, builders)
    End Sub

    ''' <summary>The list of values answered once it lists its rows (Mono shows it before its Load makes its view):
    ''' the values it offers kept, the row of the value picked, OK.</summary>
    Private Shared Sub AnswerListOfValues(ByVal value As String, ByVal offered As List(Of String))
        AnswerNext(Of QueryDesigner.LOVSelectionForm)(
            Sub(l)
                Dim list = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(l, "gView")
                If list Is Nothing Then
                    AnswerListOfValues(value, offered)
                    Exit Sub
                End If
                For i As Integer = 0 To list.RowCount - 1
                    offered.Add(CStr(list.GetDataRow(i)(0)))
                    If offered(i) = value Then list.FocusedRowHandle = i
                Next
                ClickOn(l, "btnOK_Click")
            End Sub)
    End Sub

    ''' <summary>A list of values in a query's condition: the dataset builder's query opened from its icon, its condition
    ''' on the dataset's parameter Region, run from the query builder; the parameter's value picked from the list that
    ''' the parameter's LOV query (the regions of the MariaDB world) brings back, and the query's rows filtered by it.</summary>
    <Fact>
    Public Sub QueryBuilder_AParameterOfItsConditionTakesAValuePickedFromItsListOfValues()
        Dim name As String = Unique()
        OnMariaDB(String.Format(Tables & "; " & Rows, name))
        Try
            Dim world As ERDocument = SaveWorld(name, New Global.DBInstance.DatabaseClasses.ConnectionObject With {.ConnectionType = Global.DBInstance.DatabaseClasses.ConnectionTypes.MySQL,
                .Server = "127.0.0.1", .Catalog = "crtest", .UserName = "crtest", .Password = "crtest"})
            Dim messages = AnswerMessageBoxes()
            Dim offered As New List(Of String), rows As DataTable = Nothing
            Using b As New QueryDesigner.DataSetBuilder(S.Url, S.AdminId, "admin")
                b.Show()
                ClickOn(b, "btnNewQuery_ItemClick")
                Dim doc As DatasetDocument = b.DatasetDoc
                ' The parameter and its list of values, as the parameters window's Define stores them.
                doc.Parameters.AddOrUpdateParameter("Region", "")
                Dim lov As QueryDocument = WorldQuery(world, 0, "REGION")
                lov.QueryName = "Region"
                doc.LOVQueries.UpdateQueryByName("Region", lov)
                Dim query As DatasetQuery = doc.DatasetArray(0)
                query.QueryDoc = WorldQuery(world, 0, "NAME")
                query.QueryDoc.Conditions.Add(New Conditions With {.ConditionName = "Region", .Enabled = True,
                    .ActualSQL = world.Tables(0).Alias & ".REGION IN (<CRP>Region</CRP>)"})

                AnswerNext(Of QueryDesigner.DatasetQueryWizard)(
                    Sub(w)
                        Dim qb = Field(Of QueryDesigner.WorldQueryBuilder)(w, "qb")
                        AnswerNext(Of QueryDesigner.NoteAndAskMaxTimeout)(Sub(d) ClickOn(d, "OkButton_Click"))
                        AnswerNext(Of QueryDesigner.BSParametersMgmtForm)(
                            Sub(p)
                                ' The value's button: the list of values run on the world's database, North picked.
                                AnswerNext(Of QueryDesigner.NoteAndAskMaxTimeout)(Sub(d) ClickOn(d, "OkButton_Click"))
                                AnswerListOfValues("North", offered)
                                ClickOn(p, "rpItemButtonEdit_ButtonClick")
                                ClickOn(p, "btnOK_Click")
                            End Sub)
                        ' Next, from the wizard's first page to the query builder.
                        Field(Of VIS.Gui.Wizard.Wizard)(w, "Wizard1").Next()
                        ClickOn(qb, "btnExecuteQuery_Click")
                        PumpUntil(Function() qb.LastQueryResults IsNot Nothing OrElse messages.Count > 0, 60)
                        rows = qb.LastQueryResults
                        w.Close()
                    End Sub)
                ClickOn(query, "Icon_DoubleClick")
            End Using
            Assert.True(rows IsNot Nothing, String.Join("; ", messages))
            Assert.Equal({"North", "South"}, From v In offered Order By v)
            Assert.Equal({"Acme", "Cog"}, From r As DataRow In rows.Rows Select v = CStr(r(0)) Order By v)
        Finally
            OnMariaDB("DROP TABLE " & name & "O; DROP TABLE " & name & "C")
        End Try
    End Sub

    ''' <summary>A dataset's parameters window: a parameter's name cleared, OK refused for it, then Cancel; the dataset
    ''' keeps both its parameters.</summary>
    <Fact>
    Public Sub ParametersWindow_CancelledAfterARefusedOKLeavesTheDatasetsParameters()
        Dim doc As New DatasetDocument
        doc.Parameters.Add(New QueryDesigner.BSParameter("Region", "North", "Region?"))
        doc.Parameters.Add(New QueryDesigner.BSParameter("Year", "2024", "Year?"))
        Dim messages = AnswerMessageBoxes()
        Using p As New QueryDesigner.BSParametersMgmtForm(doc.Parameters, QueryDesigner.BSParametersMgmtForm.Modes.ParameterMaintenance, doc, S.Url, New Hashtable, S.AdminId, "admin")
            p.Show()
            Field(Of DataTable)(p, "m_Data").Rows(0)("NAME") = ""
            ClickOn(p, "btnOK_Click")
            ClickOn(p, "btnCancel_Click")
        End Using
        Assert.Equal({"Both Prompt and Name must have a value. Line: 1"}, messages)
        Assert.Equal({"Region", "Year"}, From x As QueryDesigner.BSParameter In doc.Parameters Select x.pName)
    End Sub

    ''' <summary>A scheduled dataset: a workbook run and saved from the main window, its dataset compiled to the job
    ''' server's scheduled workbooks and its schedule stored there as the workbook's schedule stores them, the scheduled job
    ''' run after a customer was added; the workbook opened again from the server reads the scheduled job's cache.</summary>
    <Fact>
    Public Sub ScheduledDataset_AWorkbookOpenedReadsTheCacheOfItsScheduledRun()
        Dim name As String = Unique()
        Dim dbFile As String = Path.Combine(S.Folder, name & ".db")
        Dim onFile = Sub(sql As String)
                         Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & dbFile), cmd As New Mono.Data.Sqlite.SqliteCommand(sql, cn)
                             cn.Open()
                             cmd.ExecuteNonQuery()
                         End Using
                     End Sub
        onFile(String.Format(Tables & "; " & Rows, name))
        Dim world As ERDocument = SaveWorld(name, New Global.DBInstance.DatabaseClasses.ConnectionObject With {.ConnectionType = Global.DBInstance.DatabaseClasses.ConnectionTypes.SqlLite, .Server = dbFile})
        Dim messages = AnswerMessageBoxes()
        Dim server As CRServer.CRServerForm = StartJobServer()
        Dim main As QueryDesigner.MainForm = SignOn(S)
        Try
            ' The workbook: a grid report of the customers' query, run and saved in the OLAP reports area.
            Field(Of ToolStripMenuItem)(main, "mnuNewGridReport").PerformClick()
            Dim r As GridReportForm = DirectCast(main.ActiveMdiChild, GridReportForm)
            Dim dataset As New DatasetDocument With {.DesignName = name}
            dataset.DatasetArray.Add(New DatasetQuery With {.DatasetQueryType = DatasetQuery.DatasetQueryTypes.World, .Alias = "q1", .Name = name, .QueryDoc = WorldQuery(world, 0, "NAME", "REGION")})
            r.ReportDoc.DatasetObject = dataset
            Field(Of ToolStripMenuItem)(main, "mnuReportRun").PerformClick()
            Assert.True(PumpUntil(Function() r.ReportDoc.DatasetResults IsNot Nothing AndAlso r.ReportDoc.DatasetResults.Rows.Count = 3, 120), String.Join("; ", messages))
            AnswerServerDialog(name)
            Field(Of ToolStripMenuItem)(main, "mnuReportSave").PerformClick()
            Dim doc As BlueSkyOlapReport = r.ReportDoc
            Dim path As String = r.CurrentWorkbookPath

            ' Scheduled as the workbook's schedule does it: compiled to the scheduled folder, the schedule stored.
            Dim ws = S.Proxy()
            Dim errors As String = Nothing
            Assert.True(doc.DatasetManager.CompileScheduledDataset(doc.ReportId, doc.ReportName, doc.Owner, doc.Owner, doc.OwnerId, S.Url, S.Sep, False, errors, False,
                                                                   BeldeTia.LorsaBex.VISServer.CompileToLocations.SCHEDULED), errors)
            Dim olap As String = ws.zentavioGetScheduledOlapWorkingPath("c")
            Assert.Equal("OK", ws.zentavioSaveSchedule(New NorteVo.LanreVex.SchedulerObject With {.JobName = name, .SchedulerPath = olap & "CRScheduler.xml",
                .SchedulerObj = New NorteVo.LanreVex.Schedule With {.JobName = name, .JobType = "DATASET", .ScheduledBy = "admin", .JobPath = ws.zentavioGetZENTAVIOServerPath("c") & "BuildSSOlapDatasets.exe",
                                                                    .JobParameters = doc.ReportId & " TRACE", .rdoEvery = True, .lstDays = "1111111", .txtMinutes = 60, .txtRunAt = Now, .NextRun = Now.AddHours(1)}}, "c"))
            r.Close()

            ' The scheduled run of the owner's job, after a new customer came in.
            onFile("INSERT INTO " & name & "C VALUES (4, 'Dyno', 'East')")
            Dim job As String = doc.DatasetManager.JobEXEFile, status As String = doc.DatasetManager.JobStatusFile, err As String = Nothing
            Assert.StartsWith(olap & "admin\" & name & "\", job)
            ws.zentavioRunProgramAndNoWait(job, "", "c")
            Assert.True(PumpUntil(Function()
                                      Dim st = ws.zentavioGetJobStatusInFile("ZENTAVIODatasetJob", status, err, "c")
                                      Return st IsNot Nothing AndAlso st.JobStatus1 = NorteVo.LanreVex.JobStatusTypes.Finished
                                  End Function, 120), err)

            ' Opened from the server's OLAP reports: the scheduled cache is read, with the new customer.
            main.GetType.GetMethod("OpenFileEvent", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(main, {path, BlueSkyOpenSaveForm.ServerAreas.OlapReports})
            Dim opened As GridReportForm = DirectCast(main.ActiveMdiChild, GridReportForm)
            Assert.NotSame(r, opened)
            Assert.True(PumpUntil(Function() opened.ReportDoc.DatasetResults IsNot Nothing, 60), String.Join("; ", messages))
            Assert.Equal({"Acme:North", "Bolt:South", "Cog:North", "Dyno:East"}, From row As DataRow In opened.ReportDoc.DatasetResults.Rows Select v = String.Join(":", row.ItemArray) Order By v)
        Finally
            main.Dispose()
            ClickOn(server, "lblStop_Click")
            server.Dispose()
        End Try
    End Sub

    ''' <summary>A dataset's local ODBC query (MariaDB through unixODBC and its driver, as the local-query wizard's ODBC
    ''' kind connects) loaded into the dataset's cache as a run does, in the table of its alias.</summary>
    <Fact>
    Public Sub LocalDataSource_AnOdbcQueryIsLoadedIntoTheCache()
        Dim name As String = Unique()
        OnMariaDB(String.Format(Tables & "; " & Rows, name))
        ' The test's own DSN, in the user DSN file unixODBC reads (ODBCINI); the driver is Debian's odbc-mariadb.
        Dim ini As String = Path.Combine(S.Folder, "odbc.ini")
        File.WriteAllText(ini, "[" & name & "]" & vbLf & "Driver=MariaDB Unicode" & vbLf & "Server=127.0.0.1" & vbLf & "Database=crtest" & vbLf & "User=crtest" & vbLf & "Password=crtest" & vbLf)
        Environment.SetEnvironmentVariable("ODBCINI", ini)
        Try
            Dim query As New DatasetQuery With {.DatasetQueryType = DatasetQuery.DatasetQueryTypes.ODBC, .Alias = "q2", .Name = "Orders"}
            query.LocalDataObject = New BrasaZa.DatabaseClasses.LocalDataSourceObject With {.Name = "Orders", .SQLStatement = "SELECT CUSTOMER_ID, QTY FROM " & name & "O",
                .ConnObject = New Global.DBInstance.DatabaseClasses.ConnectionObject With {.ConnectionType = Global.DBInstance.DatabaseClasses.ConnectionTypes.Odbc},
                .ConnectionString = "DSN=" & name}
            Dim dataset As New DatasetDocument
            dataset.DatasetArray.Add(query)
            Dim cache As String = Path.Combine(S.Folder, "local" & name & ".db")
            Dim errors As String = ""
            Assert.True(New DatasetDocumentManager With {.Document = dataset}.ExecuteLocalDataSources(cache, errors))
            Assert.Equal("", errors)
            Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & cache), cmd As New Mono.Data.Sqlite.SqliteCommand("SELECT group_concat(CUSTOMER_ID || ':' || QTY) FROM (SELECT * FROM q2 ORDER BY QTY)", cn)
                cn.Open()
                Assert.Equal("3:1,1:2,1:5,2:7", cmd.ExecuteScalar())
            End Using
        Finally
            OnMariaDB("DROP TABLE " & name & "O; DROP TABLE " & name & "C")
        End Try
    End Sub

    ''' <summary>A dataset's local MySQL query with a count, which comes back as a 64-bit integer, loaded into the cache
    ''' as numbers.</summary>
    <Fact>
    Public Sub LocalDataSource_AQueryWithACountIsLoadedIntoTheCache()
        Dim name As String = Unique()
        OnMariaDB(String.Format(Tables & "; " & Rows, name))
        Try
            Dim co As New Global.DBInstance.DatabaseClasses.ConnectionObject With {.ConnectionType = Global.DBInstance.DatabaseClasses.ConnectionTypes.MySQL,
                .Server = "127.0.0.1", .Catalog = "crtest", .UserName = "crtest", .Password = "crtest"}
            Dim query As New DatasetQuery With {.DatasetQueryType = DatasetQuery.DatasetQueryTypes.MYSQL, .Alias = "q1", .Name = "Orders"}
            query.LocalDataObject = New BrasaZa.DatabaseClasses.LocalDataSourceObject With {.Name = "Orders", .ConnObject = co, .ConnectionString = co.BuildConnectString(False),
                .SQLStatement = "SELECT CUSTOMER_ID, COUNT(*) AS N FROM " & name & "O GROUP BY CUSTOMER_ID"}
            Dim dataset As New DatasetDocument
            dataset.DatasetArray.Add(query)
            Dim cache As String = Path.Combine(S.Folder, "count" & name & ".db")
            Dim errors As String = ""
            Assert.True(New DatasetDocumentManager With {.Document = dataset}.ExecuteLocalDataSources(cache, errors))
            Assert.Equal("", errors)
            Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & cache), cmd As New Mono.Data.Sqlite.SqliteCommand("SELECT group_concat(CUSTOMER_ID || ':' || N || ':' || typeof(N)) FROM (SELECT * FROM q1 ORDER BY CUSTOMER_ID)", cn)
                cn.Open()
                Assert.Equal("1:2:integer,2:1:integer,3:1:integer", cmd.ExecuteScalar())
            End Using
        Finally
            OnMariaDB("DROP TABLE " & name & "O; DROP TABLE " & name & "C")
        End Try
    End Sub

    ''' <summary>The server's open/save dialog answered as a user does once its folders are listed (Mono shows it
    ''' while its Load still runs): the area's root folder, a file name, OK.</summary>
    Friend Shared Sub AnswerServerDialog(ByVal fileName As String, Optional ByVal listed As List(Of String) = Nothing)
        AnswerNext(Of BlueSkyOpenSaveForm)(
            Sub(d)
                Dim tree = Field(Of DevExpress.XtraTreeList.TreeList)(d, "DirTree")
                If tree.Nodes.Count = 0 Then
                    AnswerServerDialog(fileName, listed)
                    Exit Sub
                End If
                ' The names its file list shows.
                Dim files = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(d, "GridView1")
                For i As Integer = 0 To files.RowCount - 1
                    If listed IsNot Nothing Then listed.Add(CStr(files.GetDataRow(i)("Name")))
                Next
                tree.FocusedNode = tree.Nodes(0)
                Field(Of Control)(d, "txtFileName").Text = fileName
                ClickOn(d, "btnOK_Click")
                ' A dialog that refuses the name is cancelled, so that its caller goes on.
                If Not d.Status Then d.Close()
            End Sub)
    End Sub

    ''' <summary>The Published Queries window: a saved query picked in the server's open dialog and published, then
    ''' exported to the performance books' XML data file on the server.</summary>
    <Fact>
    Public Sub PublishedQueries_AQueryPublishedAndExportedToPerformanceBookXML()
        Dim name As String = Unique()
        OnMariaDB(String.Format(Tables & "; " & Rows, name))
        Try
            Dim world As ERDocument = SaveWorld(name, New Global.DBInstance.DatabaseClasses.ConnectionObject With {.ConnectionType = Global.DBInstance.DatabaseClasses.ConnectionTypes.MySQL,
                .Server = "127.0.0.1", .Catalog = "crtest", .UserName = "crtest", .Password = "crtest"})
            Dim query As QueryDocument = WorldQuery(world, 0, "NAME", "REGION")
            query.Id = New Parsers.GetUniqueId(S.Proxy().GetUniqueId("c"), S.Sep).UID
            query.QueryName = name
            S.Proxy().SaveQuery(query.Id, world.Id, "WORLD", S.Home & "\Queries\" & name & ".XML", query.SerializeToXMLText, False, name, "", S.AdminId, "", "c")
            Dim messages = AnswerMessageBoxes()
            Using f As New QueryDesigner.PublishedQueriesForm(S.Url, S.Sep, False, S.AdminId, "admin", True)
                f.Show()
                Dim list = Field(Of ListBox)(f, "lstQueries")
                Assert.DoesNotContain(name, list.Items.Cast(Of String))
                AnswerServerDialog(name & ".XML")
                ClickOn(f, "btnPublish_Click")
                Assert.Contains(name, list.Items.Cast(Of String))
                list.SelectedItem = name
                AnswerNext(Of QueryDesigner.NoteAndAskMaxTimeout)(Sub(d) ClickOn(d, "OkButton_Click"))
                ClickOn(f, "btnGenerate_Click")
                Assert.True(PumpUntil(Function() messages.Count > 0, 60), "no message")
                Assert.Equal("Query has completed!" & vbCrLf & "Rows Affected: 3" & vbCrLf, messages(0))
            End Using
        Finally
            OnMariaDB("DROP TABLE " & name & "O; DROP TABLE " & name & "C")
        End Try
    End Sub

    ''' <summary>A query's rows exported to a books' data file, one name holding "&lt;=" and "=", read back as the books
    ''' read it.</summary>
    <Fact>
    Public Sub PublishedQueries_AValueWithAnEqualsSignIsReadBackFromTheBooksDataFile()
        Dim name As String = Unique()
        OnMariaDB(String.Format(Tables & "; " & Rows, name) & "; UPDATE " & name & "C SET NAME = 'A<=B=C' WHERE ID = 1")
        Try
            Dim world As ERDocument = SaveWorld(name, New Global.DBInstance.DatabaseClasses.ConnectionObject With {.ConnectionType = Global.DBInstance.DatabaseClasses.ConnectionTypes.MySQL,
                .Server = "127.0.0.1", .Catalog = "crtest", .UserName = "crtest", .Password = "crtest"})
            Dim dataFile As String = Path.Combine(S.Folder, name & ".XML")
            Assert.Equal(3, New QueryDocumentManager With {.Document = WorldQuery(world, 0, "NAME"), .WorldDocument = world}.ExportToXML("", 120, dataFile))
            Dim latin1 As Text.Encoding = Text.Encoding.GetEncoding("ISO-8859-1")
            Dim data As DataSet = New QueryDocumentManager().DataSetFromPerformanceBookDataFile(File.ReadAllText(dataFile, latin1), File.ReadAllText(Path.Combine(S.Folder, name & ".XSD"), latin1))
            Assert.Equal({"A<=B=C", "Bolt", "Cog"}, From r As DataRow In data.Tables(0).Rows Select v = CStr(r("NAME")) Order By v)
        Finally
            OnMariaDB("DROP TABLE " & name & "O; DROP TABLE " & name & "C")
        End Try
    End Sub

    ''' <summary>A world's roles: a role of the store given to the saved world through the role selector.</summary>
    <Fact>
    Public Sub WorldDesigner_ARoleGivenToTheSavedWorld()
        Dim name As String = Unique()
        OnMariaDB(String.Format(Tables, name))
        Try
            Dim world As ERDocument = SaveWorld(name, New Global.DBInstance.DatabaseClasses.ConnectionObject With {.ConnectionType = Global.DBInstance.DatabaseClasses.ConnectionTypes.MySQL,
                .Server = "127.0.0.1", .Catalog = "crtest", .UserName = "crtest", .Password = "crtest"})
            S.Exec("INSERT INTO ROLES (ROLE_NAME, OBJECT_ADMINISTRATOR, OBJECT_DESIGNER, OBJECT_USER) VALUES (@p0, 0, 0, 1)", "r" & name)
            Dim messages = AnswerMessageBoxes()
            Using f As New WorldDesigner With {.WebServiceURL = S.Url}
                f.Show()
                f.LoadDocument(New Parsers.GetWorld(S.Proxy().GetWorld(S.Home & "\World\" & name & ".XML", False, "c"), S.Sep).WorldXML)
                AnswerNext(Of QueryDesigner.SelectSecurityObject)(
                    Sub(d)
                        Dim lv = Field(Of ListView)(d, "lvObjects")
                        PumpUntil(Function() lv.Items.Cast(Of ListViewItem).Any(Function(i) i.Text = "r" & name), 20)
                        lv.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "r" & name).Selected = True
                        ClickOn(d, "btnOK_Click")
                    End Sub)
                ClickOn(f, "AddRoleToolStripMenuItem_Click")
                Assert.Empty(messages)
                Assert.Equal({"r" & name}, From n As DevExpress.XtraTreeList.Nodes.TreeListNode In f.GetParentNode("Roles").Nodes Select CStr(n(0)))
            End Using
            Assert.Equal({"r" & name}, From r As DataRow In S.Proxy().GetRolesForWorld(world.Id, "c").Tables(0).Rows Select CStr(r("ROLE_NAME")))
        Finally
            OnMariaDB("DROP TABLE " & name & "O; DROP TABLE " & name & "C")
        End Try
    End Sub

    ''' <summary>A world's calculated column: added in the World Designer (Qty10 = the orders' QTY * 10) and the world
    ''' saved; in Queries > Query Builder... the world picked, Qty10 moved into the query and run: its rows are the
    ''' computed values.</summary>
    <Fact>
    Public Sub QueryBuilder_AWorldsCalculatedColumnRunsWithItsExpression()
        Dim name As String = Unique()
        OnMariaDB(String.Format(Tables & "; " & Rows, name))
        Dim main As QueryDesigner.MainForm = Nothing
        Try
            SaveWorld(name, New Global.DBInstance.DatabaseClasses.ConnectionObject With {.ConnectionType = Global.DBInstance.DatabaseClasses.ConnectionTypes.MySQL,
                .Server = "127.0.0.1", .Catalog = "crtest", .UserName = "crtest", .Password = "crtest"})
            Dim path As String = S.Home & "\World\" & name & ".XML"
            Using f As New WorldDesigner With {.WebServiceURL = S.Url}
                f.Show()
                f.LoadDocument(New Parsers.GetWorld(S.Proxy().GetWorld(path, False, "c"), S.Sep).WorldXML)
                Dim world As ERDocument = f.Document
                Field(Of DevExpress.XtraTreeList.TreeList)(f, "WorldTree").FocusedNode = f.GetParentNode("Folders").Nodes(0)
                AnswerNext(Of GetNameForm)(Sub(d)
                                               d.Value = "Qty10"
                                               ClickOn(d, "btnOK_Click")
                                           End Sub)
                AnswerNext(Of QueryDesigner.CalculatedColumnEditor)(Sub(d)
                                                                        d.CalculatedColumnSQL = world.Tables.GetTableBySimpleTableName(name & "O").Alias & ".QTY * 10"
                                                                        ClickOn(d, "btnOK_Click")
                                                                    End Sub)
                ClickOn(f, "btnCreateCalculatedColumn_Click")
                f.SyncronizeObjects()
                Assert.Equal("[OK]", S.Proxy().SaveWorld(world.Id, path, world.SerializeToXMLText, False, name, "", S.AdminId, "", "c"))
            End Using
            main = SignOn(S)
            Dim messages = Answer()
            Dim rows As DataTable = Nothing
            AnswerNext(Of QueryDesigner.DatasetQueryWizard)(
                Sub(w)
                    AnswerServerDialog(name & ".XML")
                    ClickOn(w, "btnSelectWorld_Click")
                    Field(Of VIS.Gui.Wizard.Wizard)(w, "Wizard1").Next()
                    Dim qb = Field(Of QueryDesigner.WorldQueryBuilder)(w, "qb")
                    Dim tree = Field(Of DevExpress.XtraTreeList.TreeList)(qb, "WorldTree")
                    tree.FocusedNode = tree.FindNodeByFieldValue("World", "Qty10")
                    ClickOn(qb, "btnMoveOneRight_Click")
                    ' The results page, where Execute is.
                    Field(Of DevExpress.XtraTab.XtraTabControl)(qb, "XtraTabControl1").SelectedTabPage = Field(Of DevExpress.XtraTab.XtraTabPage)(qb, "tpViewResults")
                    AnswerNext(Of QueryDesigner.NoteAndAskMaxTimeout)(Sub(d) ClickOn(d, "OkButton_Click"))
                    ClickOn(qb, "btnExecuteQuery_Click")
                    PumpUntil(Function() qb.LastQueryResults IsNot Nothing OrElse messages.Count > 0, 60)
                    rows = qb.LastQueryResults
                    w.Close()
                End Sub)
            Field(Of ToolStripMenuItem)(main, "mnuQueryBuilder").PerformClick()
            Assert.True(rows IsNot Nothing, String.Join("; ", messages))
            Assert.Equal({10, 20, 50, 70}, From r As DataRow In rows.Rows Select v = CInt(r("Qty10")) Order By v)
        Finally
            If main IsNot Nothing Then main.Dispose()
            OnMariaDB("DROP TABLE " & name & "O; DROP TABLE " & name & "C")
        End Try
    End Sub

    ''' <summary>A query's post-pivoting: rows whose key values join to the same text (1 and 12, 11 and 2) stay two rows, and key
    ''' columns whose names hold a space sort.</summary>
    <Fact>
    Public Sub PostPivoting_KeysThatJoinAlikeStayApart()
        Dim dt As New DataTable("Q")
        dt.Columns.Add("Store Id", GetType(Integer))
        dt.Columns.Add("Item", GetType(Integer))
        dt.Columns.Add("Month", GetType(String))
        dt.Columns.Add("Qty", GetType(Integer))
        dt.Rows.Add(1, 12, "Jan", 5)
        dt.Rows.Add(11, 2, "Jan", 7)
        Dim pivoted As DataTable = New QueryDesigner.PivotTable(dt, New ArrayList From {"Store Id", "Item"}, "Month", New ArrayList From {"Qty"}).Pivot()
        Assert.Equal({"1|12|5", "11|2|7"}, From r As DataRow In pivoted.Rows Select v = String.Join("|", r.ItemArray) Order By v)
    End Sub

    ''' <summary>The timeout question asked before a query runs: its close box cancels as Cancel does.</summary>
    <Fact>
    Public Sub TheTimeoutQuestionsCloseBoxCancels()
        Using t As New QueryDesigner.NoteAndAskMaxTimeout
            AnswerNext(Of QueryDesigner.NoteAndAskMaxTimeout)(Sub(d) d.Close())
            t.ShowDialog()
            Assert.False(t.Status)
        End Using
    End Sub

End Class
