''' <summary>
''' Records whether the user picks summary, queue or cancel in the public Selection field, then
''' closes the form. Load presets Cancel, and each button overwrites it just before closing, so
''' after the form shuts Selection holds the user's choice.
''' </summary>
Public Class SummaryOrQueueGrid

    Public Enum SummaryOrQueueOptions
        Summary
        Queue
        Cancel
    End Enum

    Public Selection As SummaryOrQueueOptions

    Private Sub SummaryOrQueueGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Default to canceling if the user closes the form
        Selection = SummaryOrQueueOptions.Cancel

    End Sub

    ''' <summary>
    ''' Selection is set before Close, so the value is already final once closing begins.
    ''' </summary>
    Private Sub btnSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSummary.Click
        Selection = SummaryOrQueueOptions.Summary
        Me.Close()
    End Sub

    Private Sub btnQueue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQueue.Click
        Selection = SummaryOrQueueOptions.Queue
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Selection = SummaryOrQueueOptions.Cancel
        Me.Close()
    End Sub

End Class
