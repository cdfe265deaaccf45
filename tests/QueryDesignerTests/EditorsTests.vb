Imports System.Windows.Forms
Imports BrasaZa
Imports DevExpress.XtraNavBar
Imports QueryDesigner
Imports Xunit

''' <summary>039's generic table editors from the main window: configured on a MariaDB table, managed, run.</summary>
Public Class EditorsTests
    Implements IClassFixture(Of ServiceFixture)

    Private ReadOnly S As ServiceFixture

    Public Sub New(ByVal fixture As ServiceFixture)
        S = fixture
    End Sub

    Private Shared Function NewTable() As String
        Dim table As String = NewTableName()
        Exec("CREATE TABLE " & table & " (ID INT PRIMARY KEY, NAME VARCHAR(40), QTY INT)")
        Exec("INSERT INTO " & table & " VALUES (1, 'bolt', 5), (2, 'nut', 7)")
        Return table
    End Function

    ''' <summary>Picks MySQL, the crtest catalog and the table in the database wizard, as a user does.</summary>
    Private Shared Sub PickTable(ByVal w As DatabaseWizard, ByVal table As String)
        Dim wiz = Field(Of VIS.Gui.Wizard.Wizard)(w, "Wizard1")
        Field(Of RadioButton)(w, "rdoMySQL").PerformClick()
        wiz.Next()
        Field(Of Control)(w, "txtServer").Text = "127.0.0.1"
        Field(Of Control)(w, "txtUserName").Text = "crtest"
        Field(Of Control)(w, "txtPassword").Text = "crtest"
        Field(Of Control)(w, "txtCatalog").Text = "crtest"
        wiz.Next()
        Dim catalogs = Field(Of DevExpress.XtraEditors.ListBoxControl)(w, "lstCatalogs")
        catalogs.SelectedIndex = catalogs.FindStringExact("crtest")
        wiz.Next()
        Dim tables = Field(Of DevExpress.XtraEditors.ListBoxControl)(w, "lstTables")
        tables.SelectedIndex = tables.FindStringExact("crtest." & table)
        wiz.Next()
        wiz.Next()
    End Sub

    ''' <summary>An editor of every column of the table, ID its key, saved on the server for admin as the configuration dialog saves it.</summary>
    Private Function SaveEditor(ByVal table As String, Optional ByVal identities As Integer = 0, Optional ByVal sqliteFile As String = Nothing) As String
        Dim c As New GenericTableEditorConfig With {.Id = New NorteVo.Parsers.GetUniqueId(S.Proxy().GetUniqueId("c"), S.Sep).UID, .ConfigName = table,
            .TableNameToUpdate = table, .TableSourceSQL = "SELECT ID, NAME, QTY FROM " & table, .ConnectionType = "DIRECT", .AllowAddRows = True,
            .Connection = New DBInstance.DatabaseClasses.ConnectionObject With {.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.MySQL,
                .Server = "127.0.0.1", .Catalog = "crtest", .UserName = "crtest", .Password = "crtest", .DefaultDateFormat = "yyyy-MM-dd"}}
        If sqliteFile IsNot Nothing Then c.Connection = New DBInstance.DatabaseClasses.ConnectionObject With {.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.SqlLite, .Server = sqliteFile, .DefaultDateFormat = "yyyy-MM-dd"}
        For Each f As String In {"ID", "NAME", "QTY"}
            c.Fields.Add(New GenericTableEditorField With {.FieldName = f, .Caption = f, .IsKeyField = f = "ID", .IsEditable = True, .Width = 75,
                .GradientType = "Horizontal", .IsIdentity = identities > 0 AndAlso f <> "NAME" AndAlso (f = "ID" OrElse identities > 1),
                .FormatType = If(f = "NAME", GenericTableEditorField.FormatTypes.AsString, GenericTableEditorField.FormatTypes.AsNumeric)})
        Next
        Dim path As String = S.Home & "\Applications\ControlCenter\Editors\" & table & "_" & c.Id & ".xml"
        Assert.StartsWith("[OK]", S.Proxy().SaveEditor(c.Id, path, New GenericTableEditorConfigFunctions(c).SerializeToText, False, "stock", S.AdminId, "01/01/2024", "Stock", "c"))
        S.Proxy().SetEditorSharesForUser(c.Id, S.AdminId, "c")
        Return path
    End Function

    Private Shared Function Listed(ByVal mgmt As GenericEditorManagement) As DataTable
        Return Field(Of DataTable)(mgmt, "m_EditorsDT")
    End Function

    ''' <summary>Focuses the management grid's row of the editor named so.</summary>
    Private Shared Sub Focus(ByVal mgmt As GenericEditorManagement, ByVal name As String)
        Dim view = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(mgmt, "GridView1")
        For i As Integer = 0 To view.RowCount - 1
            If CStr(view.GetRowCellValue(i, "EDITOR_NAME")) = name Then view.FocusedRowHandle = i
        Next
        Assert.Equal(name, view.GetRowCellValue(view.FocusedRowHandle, "EDITOR_NAME"))
    End Sub

    <Fact>
    Public Sub Configuration_AnEditorOnATablePickedInTheWizardIsSavedAndListed()
        Dim table As String = NewTable()
        Dim messages = Answer()
        Dim fields As New List(Of String)
        Using m = SignOn(S)
            Dim mgmt = Open(Of GenericEditorManagement)(m, "mnuEditorManagement")
            AnswerNext(Of GenericEditorConfiguration)(
                Sub(cfg)
                    Field(Of Control)(cfg, "txtConfigName").Text = table
                    Field(Of Control)(cfg, "txtConfigDesc").Text = "stock on hand"
                    AnswerNext(Of DatabaseWizard)(Sub(w) PickTable(w, table))
                    Field(Of DevExpress.XtraEditors.SimpleButton)(cfg, "btnGetTables").PerformClick()
                    For Each r As DataRow In Field(Of DataTable)(cfg, "m_FieldsDT").Rows
                        fields.Add(r("FIELDNAME") & If(CBool(r("ISKEYFIELD")), "*", ""))
                    Next
                    Field(Of DevExpress.XtraEditors.SimpleButton)(cfg, "btnOK").PerformClick()
                End Sub)
            Click(Field(Of NavBarItem)(mgmt, "nbNew"))
            Assert.Equal({"ID*", "NAME", "QTY"}, fields)
            Dim row = Listed(mgmt).Select("EDITOR_NAME = '" & table & "'").Single
            Assert.Equal("stock on hand", row("DESCRIPTION"))
            Dim saved = New GenericTableEditorConfigFunctions(Nothing).DeserializeFromText(
                New NorteVo.Parsers.GetEditor(S.Proxy().GetEditor(CStr(row("LOCATION")), False, "c"), S.Sep).EditorConfigXML)
            Assert.Equal(table, saved.TableNameToUpdate)
            Assert.Equal("SELECT ID, NAME, QTY FROM " & table, saved.TableSourceSQL)
            Assert.Equal(DBInstance.DatabaseClasses.ConnectionTypes.MySQL, saved.Connection.ConnectionType)
        End Using
        Assert.Empty(messages)
    End Sub

    <Fact>
    Public Sub Configuration_RefusesANameThatIsBlankOrHasSpecialCharacters()
        Dim messages = Answer()
        Using m = SignOn(S)
            Using cfg As New GenericEditorConfiguration(CType(Nothing, GenericTableEditorConfig), S.Url, S.Sep, 60, S.AdminId, "admin")
                cfg.Show()
                Field(Of DevExpress.XtraEditors.SimpleButton)(cfg, "btnOK").PerformClick()
                Field(Of Control)(cfg, "txtConfigName").Text = "stock-2"
                Field(Of DevExpress.XtraEditors.SimpleButton)(cfg, "btnOK").PerformClick()
                PumpUntil(Function() messages.Count = 2, 10)
                Assert.True(cfg.Visible)
                Assert.Equal(-1, cfg.EditorConfiguration.Id)
            End Using
        End Using
        Assert.Equal({"Invalid configuration name. Please provide a name for this Editor",
                      "Invalid configuration name. Please remove special characters from the name"}, messages)
    End Sub

    <Fact>
    Public Sub Runtime_TheEditorOpensAsAChildOfTheMainWindowAndSavesItsRows()
        Dim table As String = NewTable()
        SaveEditor(table)
        Dim messages = Answer()
        Using m = SignOn(S)
            Dim mgmt = Open(Of GenericEditorManagement)(m, "mnuEditorManagement")
            Focus(mgmt, table)
            Raise(Field(Of Control)(mgmt, "grd"), "OnDoubleClick")
            Dim ed As GenericTableDataEditor = Nothing
            Assert.True(PumpUntil(Function()
                                      ed = m.MdiChildren.OfType(Of GenericTableDataEditor).FirstOrDefault
                                      Return ed IsNot Nothing AndAlso ed.GridData IsNot Nothing
                                  End Function), String.Join("; ", messages))
            Assert.Same(m, ed.MdiParent)
            Assert.Equal("Editor: " & table, ed.Text)
            Dim rows As DataTable = ed.GridData
            Assert.Equal(2, rows.Rows.Count)
            rows.Select("ID = 2")(0)("QTY") = 70
            Dim r = rows.NewRow
            r("ID") = 3 : r("PK__ID") = 3 : r("NAME") = "washer" : r("QTY") = 9
            rows.Rows.Add(r)
            Assert.True(ed.Save(), String.Join("; ", messages))
            ed.CloseHard()
        End Using
        Assert.Equal(70, CInt(Scalar("SELECT QTY FROM " & table & " WHERE ID = 2")))
        Assert.Equal("washer", Scalar("SELECT NAME FROM " & table & " WHERE ID = 3"))
    End Sub

    <Fact>
    Public Sub Runtime_AnEditorOfASQLiteTablePickedFromTheListSavesItsRows()
        Dim table As String = NewTableName(), file As String = IO.Path.Combine(S.Folder, table & ".db")
        Using c As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & file), cmd As New Mono.Data.Sqlite.SqliteCommand(
                "CREATE TABLE " & table & " (ID INTEGER PRIMARY KEY, NAME TEXT, QTY INTEGER); INSERT INTO " & table & " VALUES (1, 'bolt', 5)", c)
            c.Open()
            cmd.ExecuteNonQuery()
        End Using
        SaveEditor(table, sqliteFile:=file)
        Dim messages = Answer()
        Using m = SignOn(S)
            AnswerNext(Of SelectEditorList)(
                Sub(dlg)
                    Dim view = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(dlg, "GridView1")
                    For i As Integer = 0 To view.RowCount - 1
                        If CStr(view.GetRowCellValue(i, "EDITOR_NAME")) = table Then view.FocusedRowHandle = i
                    Next
                    Field(Of DevExpress.XtraEditors.SimpleButton)(dlg, "btnOK").PerformClick()
                End Sub)
            Field(Of ToolStripMenuItem)(m, "mnuEditorList").PerformClick()
            Dim ed As GenericTableDataEditor = Nothing
            Assert.True(PumpUntil(Function()
                                      ed = m.MdiChildren.OfType(Of GenericTableDataEditor).FirstOrDefault
                                      Return ed IsNot Nothing AndAlso ed.GridData IsNot Nothing
                                  End Function, 30), String.Join("; ", messages))
            ed.GridData.Rows(0)("NAME") = "hex bolt"
            Assert.True(ed.Save(), String.Join("; ", messages))
            ed.CloseHard()
        End Using
        Using c As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & file), cmd As New Mono.Data.Sqlite.SqliteCommand("SELECT NAME FROM " & table, c)
            c.Open()
            Assert.Equal("hex bolt", cmd.ExecuteScalar())
        End Using
    End Sub

    <Fact>
    Public Sub Runtime_AnEditorPickedFromTheListWithTwoIdentityColumnsIsRefused()
        Dim table As String = NewTable()
        SaveEditor(table, identities:=2)
        Dim messages = Answer()
        Using m = SignOn(S)
            AnswerNext(Of SelectEditorList)(
                Sub(dlg)
                    Dim view = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(dlg, "GridView1")
                    For i As Integer = 0 To view.RowCount - 1
                        If CStr(view.GetRowCellValue(i, "EDITOR_NAME")) = table Then view.FocusedRowHandle = i
                    Next
                    Field(Of DevExpress.XtraEditors.SimpleButton)(dlg, "btnOK").PerformClick()
                End Sub)
            Field(Of ToolStripMenuItem)(m, "mnuEditorList").PerformClick()
            PumpUntil(Function() messages.Count = 1, 10)
            Assert.Empty(m.MdiChildren.OfType(Of GenericTableDataEditor))
        End Using
        Assert.Equal({"Validation Error: You can only have 1 identity column in a table"}, messages)
    End Sub

    <Fact>
    Public Sub Management_SharesAnEditorWithAUserAndDeletesIt()
        Dim table As String = NewTable()
        SaveEditor(table)
        S.Exec("INSERT INTO USERS (USER_NAME, PASSWORD) VALUES ('eve', 'x')")
        Dim messages = Answer(yes:=True)
        Using m = SignOn(S)
            Dim mgmt = Open(Of GenericEditorManagement)(m, "mnuEditorManagement")
            Focus(mgmt, table)
            Dim id As Integer = CInt(Listed(mgmt).Select("EDITOR_NAME = '" & table & "'")(0)("EDITOR_ID"))
            Dim tableName As String = ""
            AnswerNext(Of GenericEditorConfiguration)(
                Sub(cfg)
                    tableName = Field(Of Control)(cfg, "txtTableNameToUpdate").Text
                    AnswerNext(Of ShareObjectForm)(
                        Sub(sf)
                            Dim available = Field(Of ListBox)(sf, "alAvailable")
                            available.SelectedIndex = available.Items.IndexOf("eve")
                            Field(Of DevExpress.XtraEditors.SimpleButton)(sf, "btnSelectOneR").PerformClick()
                            Field(Of DevExpress.XtraEditors.SimpleButton)(sf, "btnOK").PerformClick()
                        End Sub)
                    Field(Of DevExpress.XtraEditors.SimpleButton)(cfg, "btnSharing").PerformClick()
                    Field(Of DevExpress.XtraEditors.SimpleButton)(cfg, "btnCancel").PerformClick()
                End Sub)
            Click(Field(Of NavBarItem)(mgmt, "nbEdit"))
            Assert.Equal(table, tableName)
            Dim eveSees = S.Proxy().GetEditorSharesBySharedWith("eve", "c").Tables(0)
            Assert.Equal({id}, From r As DataRow In eveSees.Rows Select CInt(r("EDITOR_ID")))

            Focus(mgmt, table)
            Click(Field(Of NavBarItem)(mgmt, "nbDeleteGroup"))
            Assert.Empty(Listed(mgmt).Select("EDITOR_NAME = '" & table & "'"))
            Assert.Equal(0, S.Proxy().GetEditorSharesBySharedWith("eve", "c").Tables(0).Rows.Count)
        End Using
        Assert.Equal({"Are you sure you want to completely delete " & table & "?"}, messages)
    End Sub
End Class
