''' <summary>
''' Lets the user pick a date: SetDate preselects one, ignoring any error, and double-clicking the
''' navigator stores its date in SelectedDate, sets Status to True and closes the form.
''' </summary>
Public Class CalendarViewer

    Public SelectedDate As Date = Nothing
    Public Status As Boolean = False

    Public Sub SetDate(ByVal dt As Date)
        Try
            DateNavigator1.DateTime = dt
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DateNavigator1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateNavigator1.DoubleClick
        SelectedDate = DateNavigator1.DateTime
        Status = True
        Me.Close()
    End Sub
End Class
