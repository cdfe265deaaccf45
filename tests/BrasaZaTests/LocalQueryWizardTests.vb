Imports BrasaZa
Imports Xunit

''' <summary>The local data-source query wizard's field page and SQL window, through the controls' own events.</summary>
Public Class LocalQueryWizardTests

    <Fact>
    Public Sub FieldsAreAddedReorderedAndRemovedAndTheSQLWindowEditsTheQuery()
        Using w As New LocalDataSourceQueryWizard
            w.Show()
            Dim available = Field(Of ListBox)(w, "alFields")
            Dim chosen = Field(Of ListBox)(w, "slFields")
            available.Items.AddRange(New Object() {"ID", "NAME", "QTY"})

            available.SelectedIndex = 0
            Raise(available, "OnDoubleClick")
            available.SelectedIndex = 2
            Raise(Field(Of Button)(w, "btnSelectOneFld"), "OnClick")
            available.SelectedIndex = 1
            Raise(available, "OnDoubleClick")
            Assert.Equal(New Object() {"ID", "QTY", "NAME"}, chosen.Items.Cast(Of Object).ToArray)

            chosen.SelectedIndex = 2
            Raise(Field(Of Button)(w, "btnMoveUp"), "OnClick")
            Assert.Equal(New Object() {"ID", "NAME", "QTY"}, chosen.Items.Cast(Of Object).ToArray)
            chosen.SelectedIndex = 0
            Raise(Field(Of Button)(w, "btnMoveDown"), "OnClick")
            Assert.Equal(New Object() {"NAME", "ID", "QTY"}, chosen.Items.Cast(Of Object).ToArray)
            Assert.Equal(1, chosen.SelectedIndex)

            Raise(chosen, "OnDoubleClick")
            Assert.Equal(New Object() {"NAME", "QTY"}, chosen.Items.Cast(Of Object).ToArray)
            Raise(Field(Of Button)(w, "btnRemoveAllFld"), "OnClick")
            Assert.Equal(0, chosen.Items.Count)
            Raise(Field(Of Button)(w, "btnSelectAllFld"), "OnClick")
            Assert.Equal(3, chosen.Items.Count)

            Dim sqlBox = Field(Of Control)(w, "txtSQLStatement")
            sqlBox.Text = "SELECT * FROM ITEMS"
            Dim seen As String = Nothing
            AnswerNext(Of TextEditorWindow)(Sub(t)
                                                seen = Field(Of Control)(t, "txtText").Text
                                                Field(Of Control)(t, "txtText").Text = "SELECT NAME FROM ITEMS"
                                                Field(Of Button)(t, "btnOK").PerformClick()
                                            End Sub)
            Raise(Field(Of Button)(w, "llExpandSQLWindow"), "OnClick")
            Assert.Equal("SELECT * FROM ITEMS", seen)
            Assert.Equal("SELECT NAME FROM ITEMS", sqlBox.Text)
        End Using
    End Sub
End Class
