Imports BrasaZa
Imports MySqlConnector
Imports Xunit

''' <summary>The database wizard as 039's world designer opens it: pick MySQL, a catalog and tables; get them with their columns.</summary>
Public Class DatabaseWizardTests

    Private Const MariaDB As String = "Server=127.0.0.1;Database=crtest;Uid=crtest;Pwd=crtest"

    Private Shared Sub Exec(ByVal sql As String)
        Using c As New MySqlConnection(MariaDB), cmd As New MySqlCommand(sql, c)
            c.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub ImportsTheChosenTablesWithTheirColumns()
        Dim table As String = "BZD" & Guid.NewGuid.ToString("N").Substring(0, 10).ToUpper
        Exec("CREATE TABLE " & table & " (ID INT PRIMARY KEY, NAME VARCHAR(20), PRICE DECIMAL(10,2))")
        Dim messages = AnswerMessageBoxes()
        Try
            Using w As New DatabaseWizard
                w.Show()
                Dim wiz = Field(Of VIS.Gui.Wizard.Wizard)(w, "Wizard1")
                Field(Of RadioButton)(w, "rdoMySQL").Checked = True
                wiz.Next()
                Assert.Equal("ConnectionInfoPage", wiz.Page.Name)
                Field(Of Control)(w, "txtServer").Text = "127.0.0.1"
                Field(Of Control)(w, "txtUserName").Text = "crtest"
                Field(Of Control)(w, "txtPassword").Text = "crtest"
                Field(Of Control)(w, "txtCatalog").Text = "crtest"
                wiz.Next()
                Assert.True("SelectDBPage" = wiz.Page.Name, wiz.Page.Name & ": " & String.Join("; ", messages))
                Dim catalogs = Field(Of DevExpress.XtraEditors.ListBoxControl)(w, "lstCatalogs")
                catalogs.SelectedIndex = catalogs.FindStringExact("crtest")
                wiz.Next()
                Assert.Equal("SelectTablesPage", wiz.Page.Name)
                Dim tables = Field(Of DevExpress.XtraEditors.ListBoxControl)(w, "lstTables")
                Dim i As Integer = tables.FindStringExact("crtest." & table)
                Assert.True(i >= 0, "the table was not listed: " & String.Join("; ", messages))
                tables.SelectedIndex = i
                wiz.Next()
                Assert.Equal("FinishedPage", wiz.Page.Name)
                Assert.Equal(1, w.Tables.Count)
                Dim cols = w.Tables(0).FileStructure
                Assert.Equal(New String() {"ID", "NAME", "PRICE"}, (From k As DBInstance.DatabaseClasses.FileStructure In cols Select n = k.SimpleColumnName).ToArray)
                Assert.True(cols.GetBySimpleColumnName("ID").IsKey)
                wiz.Next()
                Assert.True(w.Status)
            End Using
        Finally
            Exec("DROP TABLE " & table)
        End Try
    End Sub

    <Fact>
    Public Sub TheTextEditorTakesTextThatIsNotRTFAsPlainText()
        Using f As New TextEditorPopup
            f.RTFValue = "Only {name = 'O\'Brien'}"
            Assert.Equal("Only {name = 'O\'Brien'}", f.TextValue)
        End Using
    End Sub
End Class
