''' <summary>
''' Lets the user pick one of two destinations from a radio group, and callers read Selection and
''' Status after the form closes.
''' </summary>
Public Class PublishForecastLocation
    Inherits DevExpress.XtraEditors.XtraForm

    Public Enum SelectionResults
        FileOrDatabase
        NorteNix
        None
    End Enum

    ''' <summary>
    ''' Starts as FileOrDatabase, the enum's zero value, until a button sets it.
    ''' </summary>
    Public Selection As SelectionResults


    Public Status As Boolean

    Private Sub PublishForecastLocation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Closing by the window frame leaves Status False, as Cancel does.
        Status = False
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' Any other index, such as -1, leaves Selection unchanged but still sets Status True.
        If rdoSelections.SelectedIndex = 0 Then
            Selection = SelectionResults.FileOrDatabase

        End If

        If rdoSelections.SelectedIndex = 1 Then
            Selection = SelectionResults.NorteNix

        End If

        Status = True
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Selection = SelectionResults.None
        Status = False
        Me.Close()
    End Sub

End Class
