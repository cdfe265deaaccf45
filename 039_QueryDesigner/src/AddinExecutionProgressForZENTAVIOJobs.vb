' Shows progress while a report document executes its dataset, and closes when the document
' reports completion. Load enables the progress bar and starts Timer1. The first tick subscribes
' to the document's completion and status events, then calls ExecuteDataset with the stored user
' name and id. Closing the form detaches both handlers. ReportDoc, UserName and UserId must be
' assigned before that tick.
Imports QueryDesigner.Documents


Public Class AddinExecutionProgressForZENTAVIOJobs
    Public ReportDoc As ValtaTecOlapReport
    Public UserName As String
    Public UserId As Int32
    Private m_ZENTAVIOJobCompletedFlag As Boolean
#Region " Form Load "


    Private Sub AddinExecutionProgressForZENTAVIOJobs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'show progress bar
        ProgressBar.Enabled = True
        System.Windows.Forms.Application.DoEvents()
        lblStatus.Text = "Running..."
        ' The work starts from the timer rather than from Load, so the form can finish showing
        ' first.
        Timer1.Enabled = True
    End Sub
#End Region

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer is switched off first so that later ticks cannot start a second execution.
        Timer1.Enabled = False
        AddHandler ReportDoc.DatasetResultsCompletedEvent, AddressOf ZENTAVIOJobHasCompleted
        AddHandler ReportDoc.UpdateStatusEventWithDoEvents, AddressOf UpdateStatus
        ReportDoc.ExecuteDataset(UserName, UserId)
    End Sub

    Private Sub UpdateStatus(ByVal msg As String, ByVal ShowProgress As Boolean)
        lblStatus.Text = msg
        ' Lets the label repaint while the execution is still running.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub ZENTAVIOJobHasCompleted(ByVal thePath As String)
        'we have had the dataset execution completed
        'no further action required
        m_ZENTAVIOJobCompletedFlag = True
        Me.Close()
    End Sub

    Private Sub AddinExecutionProgressForZENTAVIOJobs_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Guards the RemoveHandler calls when no document was ever assigned.
        If ReportDoc IsNot Nothing Then
            RemoveHandler ReportDoc.DatasetResultsCompletedEvent, AddressOf ZENTAVIOJobHasCompleted
            RemoveHandler ReportDoc.UpdateStatusEventWithDoEvents, AddressOf UpdateStatus
        End If
    End Sub
End Class
