''' <summary>
''' Asks the user whether to open the query builder or the text editor, and keeps the choice in the
''' public Result field. Load sets Result to Cancel first, so closing the window without pressing a
''' button reports Cancel. Each button stores its own value and then closes the form.
''' </summary>
Public Class AskSQLEditorOrTextEditor
    Public Enum Results
        QueryBuilder
        TextEditor
        Cancel
    End Enum
    Public Result As Results

    Private Sub AskSQLEditorOrTextEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Result = Results.Cancel
    End Sub

    Private Sub btnQueryBuilder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQueryBuilder.Click
        Result = Results.QueryBuilder
        Me.Close()
    End Sub

    Private Sub btnTextEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTextEditor.Click
        Result = Results.TextEditor
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Result = Results.Cancel
        Me.Close()
    End Sub
End Class
