''' <summary>
''' Asks whether to edit or run a query and stores the answer in SelectedValue, which Load resets to
''' None; each button sets its choice and closes the form, and Escape closes it with None.
''' </summary>
Public Class AddinAskOpenOrRun

    Public SelectedValue As SelectedValues

    Private Sub AddinAskOpenOrRun_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SelectedValue = SelectedValues.None
    End Sub

    Private Sub btnEditTheQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditTheQuery.Click
        SelectedValue = SelectedValues.OpenEdit
        Me.Close()
    End Sub

    Private Sub btnRunTheQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunTheQuery.Click
        SelectedValue = SelectedValues.RunIt
        Me.Close()
    End Sub

    Private Sub AddinAskOpenOrRun_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            SelectedValue = SelectedValues.None
            Me.Close()
        End If
    End Sub


    Enum SelectedValues
        OpenEdit = 0
        RunIt = 1
        ''' <summary>
        ''' The caller also gets None when the form is closed from the title bar, because Load sets
        ''' it first and no other handler changes it.
        ''' </summary>
        None = 2
    End Enum

End Class
