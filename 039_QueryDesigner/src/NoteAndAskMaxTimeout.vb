''' <summary>
''' Dialog that shows a wait time in seconds, lets the user accept or edit it, and records whether
''' to ask again. The caller may set Timeout before showing it, then read Status and Timeout after
''' it closes. Only OK copies the edited value back into Timeout and creates or deletes the "don't
''' ask" marker file through Globals, depending on the checkbox.
''' </summary>
Public Class NoteAndAskMaxTimeout
    Dim m_WaitTime As Integer = 120
    Dim m_Status As Boolean

    ''' <summary>
    ''' Status starts False, so closing by the window's close box cancels as Cancel does. The
    ''' timeout shown is 120 seconds unless the caller set another.
    ''' </summary>
    Private Sub NoteAndAskMaxTimeout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.m_Status = False
        Me.WaitTime.Value = Me.m_WaitTime
    End Sub

    Public Property Timeout() As Integer
        Get
            Return Me.m_WaitTime
        End Get
        Set(ByVal value As Integer)
            Me.m_WaitTime = value
            ' Also pushes the value to the control, so it shows even when set after Load.
            Me.WaitTime.Value = value
        End Set
    End Property

    Public ReadOnly Property Status() As Boolean
        Get
            Return Me.m_Status
        End Get
    End Property

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOkButton.Click
        Me.m_Status = True
        ' CInt rounds any fractional value from the control to a whole number of seconds.
        Me.m_WaitTime = CInt(Me.WaitTime.Value)

        If Me.chkDontAskMeAgain.Checked Then
            Globals.CreateDontAskTimeoutFile()
        Else
            Globals.DeleteDontAskTimeoutFile()
        End If

        Me.Close()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelButton.Click
        ' Cancel keeps m_WaitTime and the marker file unchanged, so Timeout still returns the
        ' value from before the edit.
        Me.m_Status = False
        Me.Close()
    End Sub
End Class
