Imports BrasaZa
Imports MySqlConnector
Imports Xunit

''' <summary>The data-source wizard as 039 opens it: pick MySQL, connect, pick a catalog, a table and fields, finish.</summary>
Public Class DataSourceWizardTests

    Private Const MariaDB As String = "Server=127.0.0.1;Database=crtest;Uid=crtest;Pwd=crtest"

    Private Shared Sub Exec(ByVal sql As String)
        Using c As New MySqlConnection(MariaDB), cmd As New MySqlCommand(sql, c)
            c.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>A new MariaDB table with two rows; the test drops it.</summary>
    Private Shared Function NewTable() As String
        Dim table As String = "BZW" & Guid.NewGuid.ToString("N").Substring(0, 10).ToUpper
        Exec("CREATE TABLE " & table & " (ID INT, NAME VARCHAR(20), QTY INT)")
        Exec("INSERT INTO " & table & " VALUES (1, 'bolt', 5), (2, 'nut', 7)")
        Return table
    End Function

    ''' <summary>Opens the wizard, picks MySQL and fills the connection page with this login.</summary>
    Private Shared Function ToConnectionPage(ByVal w As GenericDataSourceWizard, ByVal user As String) As VIS.Gui.Wizard.Wizard
        w.LocalDataObject = New DatabaseClasses.LocalDataSourceObject
        w.Show()
        Dim wiz = Field(Of VIS.Gui.Wizard.Wizard)(w, "Wizard1")
        Field(Of RadioButton)(w, "rdoMySQL").Checked = True
        wiz.Next()
        Assert.Equal("ConnectionInfoPage", wiz.Page.Name)
        Field(Of Control)(w, "txtServer").Text = "127.0.0.1"
        Field(Of Control)(w, "txtUserName").Text = user
        Field(Of Control)(w, "txtPassword").Text = user
        Field(Of Control)(w, "txtCatalog").Text = "crtest"
        Return wiz
    End Function

    ''' <summary>Walks the wizard from the type page to the table-or-query page.</summary>
    Private Shared Function OpenTableOrQuery(ByVal w As GenericDataSourceWizard, ByVal table As String, ByVal messages As List(Of String)) As VIS.Gui.Wizard.Wizard
        Dim wiz = ToConnectionPage(w, "crtest")
        wiz.Next()
        Assert.True("SelectDBPage" = wiz.Page.Name, wiz.Page.Name & ": " & String.Join("; ", messages))
        Assert.Equal("crtest", CStr(Field(Of DevExpress.XtraEditors.ListBoxControl)(w, "lstCatalogs").SelectedItem))
        wiz.Next()
        Assert.Equal("TableOrQuery", wiz.Page.Name)
        Return wiz
    End Function

    ''' <summary>Walks the wizard on to the field page of the table.</summary>
    Private Shared Function OpenFields(ByVal w As GenericDataSourceWizard, ByVal table As String, ByVal messages As List(Of String)) As VIS.Gui.Wizard.Wizard
        Dim wiz = OpenTableOrQuery(w, table, messages)
        wiz.Next()
        Dim tables = Field(Of DevExpress.XtraEditors.ListBoxControl)(w, "lstTables")
        tables.SelectedIndex = tables.FindStringExact("crtest." & table)
        Assert.True(tables.SelectedIndex >= 0, "the table was not listed")
        wiz.Next()
        Assert.Equal("SelectFieldsPage", wiz.Page.Name)
        Return wiz
    End Function

    <Fact>
    Public Sub BuildsTheQueryFromTheChosenTableAndFields()
        Dim table As String = NewTable()
        Dim messages = AnswerMessageBoxes()
        Try
            Using w As New GenericDataSourceWizard
                Dim wiz = OpenFields(w, table, messages)
                Dim available = Field(Of ListBox)(w, "alFields")
                Assert.Equal(New Object() {"ID", "NAME", "QTY"}, available.Items.Cast(Of Object).ToArray)
                available.SelectedIndex = 2
                Field(Of Button)(w, "btnSelectOneFld").PerformClick()
                available.SelectedIndex = 0
                Raise(available, "OnDoubleClick")
                Dim chosen = Field(Of ListBox)(w, "slFields")
                Assert.Equal(New Object() {"QTY", "ID"}, chosen.Items.Cast(Of Object).ToArray)
                Field(Of Button)(w, "btnMoveUp").PerformClick()
                Assert.Equal(New Object() {"ID", "QTY"}, chosen.Items.Cast(Of Object).ToArray)
                wiz.Next()
                Assert.Equal("FinishedPage", wiz.Page.Name)
                Assert.Matches("(?is)select\s+.*ID.*QTY.*from\s+.*" & table, Field(Of Control)(w, "txtSQLStatement").Text)
                wiz.Next()
                Assert.True(w.Status)
                Assert.Equal(DBInstance.DatabaseClasses.ConnectionTypes.MySQL, w.LocalDataObject.ConnObject.ConnectionType)
                Assert.Contains(table, w.LocalDataObject.SQLStatement)
                Assert.Equal(New Object() {"ID", "QTY"}, w.LocalDataObject.SelectedFields.ToArray)
            End Using
        Finally
            Exec("DROP TABLE " & table)
        End Try
    End Sub

    <Fact>
    Public Sub TakesTheUsersSQLFromTheLargeWindowAndPreviewsItsRows()
        Dim table As String = NewTable()
        Dim messages = AnswerMessageBoxes()
        Try
            Using w As New GenericDataSourceWizard
                Dim wiz = OpenTableOrQuery(w, table, messages)
                Field(Of DevExpress.XtraEditors.RadioGroup)(w, "rdoAutoOrSupplySQL").SelectedIndex = 1
                wiz.Next()
                Assert.Equal("FinishedPage", wiz.Page.Name)
                Dim sqlBox = Field(Of Control)(w, "txtSQLStatement")

                AnswerNext(Of TextEditorWindow)(Sub(t)
                                                    Field(Of Control)(t, "txtText").Text = "SELECT NAME FROM " & table & " WHERE QTY > 6"
                                                    Field(Of Button)(t, "btnOK").PerformClick()
                                                End Sub)
                Field(Of Button)(w, "llExpandSQLWindow").PerformClick()
                Assert.Equal("SELECT NAME FROM " & table & " WHERE QTY > 6", sqlBox.Text)

                Dim shown As DataTable = Nothing
                AnswerNext(Of NoteAndAskMaxTimeout)(Sub(t) Field(Of Button)(t, "btnOkButton").PerformClick())
                AnswerNext(Of PreviewDataForm)(Sub(p)
                                                   shown = TryCast(Field(Of DevExpress.XtraGrid.GridControl)(p, "grd").DataSource, DataTable)
                                                   p.Close()
                                               End Sub)
                Field(Of Button)(w, "llPreviewTheData").PerformClick()
                Assert.True(PumpUntil(Function() shown IsNot Nothing, 10), "no preview: " & String.Join("; ", messages))
                Assert.Equal(1, shown.Rows.Count)
                Assert.Equal("nut", shown.Rows(0)("NAME"))
            End Using
        Finally
            Exec("DROP TABLE " & table)
        End Try
    End Sub
    ''' <summary>The preview's timeout question shows a time set before it opens, and its close box cancels as Cancel does.</summary>
    <Fact>
    Public Sub TheTimeoutQuestionKeepsAPresetTimeAndItsCloseBoxCancels()
        Using t As New NoteAndAskMaxTimeout
            t.Timeout = 300
            AnswerNext(Of NoteAndAskMaxTimeout)(Sub(d) Field(Of Button)(d, "btnOkButton").PerformClick())
            t.ShowDialog()
            Assert.True(t.Status)
            Assert.Equal(300, t.Timeout)
        End Using
        Using t As New NoteAndAskMaxTimeout
            AnswerNext(Of NoteAndAskMaxTimeout)(Sub(d) d.Close())
            t.ShowDialog()
            Assert.False(t.Status)
        End Using
    End Sub

    <Fact>
    Public Sub ShowsTheMySQLConnectString()
        Dim messages = AnswerMessageBoxes()
        Using w As New GenericDataSourceWizard
            ToConnectionPage(w, "crtest")
            Dim link = Field(Of LinkLabel)(w, "btnViewConnectString")
            link.GetType.GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
            Assert.True(PumpUntil(Function() messages.Count > 0, 10), "no connect string was shown")
            Assert.Equal("Data Source=127.0.0.1;User ID=crtest;Password=crtest;Initial Catalog=crtest", messages(0))
        End Using
    End Sub

    <Fact>
    Public Sub AWrongLoginKeepsTheConnectionPageAndCancelLeavesNoResult()
        Dim messages = AnswerMessageBoxes()
        Using w As New GenericDataSourceWizard
            Dim wiz = ToConnectionPage(w, "nobody")
            wiz.Next()
            Assert.True(PumpUntil(Function() messages.Count > 0, 10), "no error was shown")
            Assert.Equal("ConnectionInfoPage", wiz.Page.Name)
            wiz.Cancel()
            Assert.False(w.Status)
            Assert.False(w.Visible)
        End Using
    End Sub

    ''' <summary>The type page leads MySQL straight to the connection page, where a connection kept in the favourites
    ''' panel fills the page again when it is picked, and connects; it leads Excel to the file page.</summary>
    <Fact>
    Public Sub EachTypeGoesToItsPageAndAFavouriteFillsTheConnectionPage()
        Dim messages = AnswerMessageBoxes()
        Dim name As String = "fav " & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using w As New GenericDataSourceWizard
            Dim wiz = ToConnectionPage(w, "crtest")
            Assert.False(Field(Of Control)(w, "cboDrivers").Visible)

            Dim panel = Field(Of UserControl)(w, "Dbf")
            Dim offered As String = Nothing
            AnswerNext(Of GetFavoriteDBName)(Sub(g)
                                                 offered = Field(Of Control)(g, "txtName").Text
                                                 Field(Of Control)(g, "txtName").Text = name
                                                 Field(Of Button)(g, "btnOK").PerformClick()
                                             End Sub)
            Raise(Field(Of Label)(panel, "lblAdd"), "OnClick")
            Assert.Equal("127.0.0.1 - crtest", offered)
            Dim boxes As String() = {"txtServer", "txtUserName", "txtPassword", "txtCatalog"}
            For Each box As String In boxes
                Field(Of Control)(w, box).Text = ""
            Next

            Dim list = Field(Of ListView)(panel, "DbList")
            list.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = name).Selected = True
            Raise(list, "OnDoubleClick")
            Assert.Equal({"127.0.0.1", "crtest", "crtest", "crtest"}, boxes.Select(Function(b) Field(Of Control)(w, b).Text))
            wiz.Next()
            Assert.True("SelectDBPage" = wiz.Page.Name, wiz.Page.Name & ": " & String.Join("; ", messages))
            Raise(Field(Of Label)(panel, "lblDelete"), "OnClick")
            Assert.DoesNotContain(name, list.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))

            wiz.Back()
            wiz.Back()
            Field(Of RadioButton)(w, "rdoExcel").Checked = True
            wiz.Next()
            Assert.Equal("FileConnectionPage", wiz.Page.Name)
        End Using
    End Sub
End Class
