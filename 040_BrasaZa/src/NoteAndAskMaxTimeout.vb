''' <summary>
''' Dialog that shows a wait-time value, lets the user change it, and records whether to stop
''' asking. Status tells the caller whether OK closed it.
''' </summary>
Public Class NoteAndAskMaxTimeout
    Private m_WaitTime As Integer = 120
    Private m_Status As Boolean

    Private Sub NoteAndAskMaxTimeout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A Timeout set before the form is shown is kept; otherwise 120 is used.
        m_Status = False
        WaitTime.Value = m_WaitTime
    End Sub

    Public Property Timeout() As Integer
        Get
            Return m_WaitTime
        End Get
        Set(ByVal value As Integer)
            m_WaitTime = value
            ' Keeps the control in step so Load shows a value set earlier.
            WaitTime.Value = value
        End Set
    End Property
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property


    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOkButton.Click
        m_Status = True
        ' Only OK copies the control's value back. Cancel leaves Timeout as it was.
        m_WaitTime = WaitTime.Value
        ' The checkbox setting is kept as a file that is created or deleted on every OK.
        If Me.chkDontAskMeAgain.Checked Then
            Globals.CreateDontAskTimeoutFile()
        Else
            Globals.DeleteDontAskTimeoutFile()
        End If
        Me.Close()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelButton.Click
        m_Status = False
        Me.Close()
    End Sub

End Class
