''' <summary>
''' Asks whether to refresh all sheets or only the current sheet, and stores the answer in Results
''' for the caller to read after the form closes. Load sets Results to Cancelled. Each button
''' overwrites it with All or Current and then closes the form, and Escape sets Cancelled and
''' closes. Closing the form any other way leaves Cancelled in place.
''' </summary>
Public Class AddinRefreshAllOrCurrentSheet
    Public Results As AllOrCurrentResults

    Public Enum AllOrCurrentResults
        All
        Current
        Cancelled
    End Enum

#Region " Form Load "

    Private Sub AddinRefreshAllOrCurrentSheet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Results = AddinRefreshAllOrCurrentSheet.AllOrCurrentResults.Cancelled
    End Sub

#End Region

#Region " Export Types "

    Private Sub btnRefreshAllSheets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshAllSheets.Click
        Results = AddinRefreshAllOrCurrentSheet.AllOrCurrentResults.All
        Me.Close()
    End Sub

    Private Sub btnRefreshCurrentSheet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshCurrentSheet.Click
        Results = AddinRefreshAllOrCurrentSheet.AllOrCurrentResults.Current
        Me.Close()
    End Sub

    Private Sub AddinRefreshAllOrCurrentSheet_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Results = AddinRefreshAllOrCurrentSheet.AllOrCurrentResults.Cancelled
            Me.Close()
        End If
    End Sub

#End Region

End Class
