''' <summary>
''' Asks which way a performance-book quadrant moves. Direction is "LEFT", "RIGHT", "UP" or "DOWN",
''' or "" when the dialog is cancelled; the caller hides the directions that would leave the page.
''' </summary>
Public Class MoveQuadrant

    Private m_Direction As String = ""

    Public ReadOnly Property Direction() As String
        Get
            Return m_Direction
        End Get
    End Property

    Public WriteOnly Property LeftVisible() As Boolean
        Set(ByVal value As Boolean)
            btnLeft.Visible = value
        End Set
    End Property

    Public WriteOnly Property RightVisible() As Boolean
        Set(ByVal value As Boolean)
            btnRight.Visible = value
        End Set
    End Property

    Public WriteOnly Property UpVisible() As Boolean
        Set(ByVal value As Boolean)
            btnUp.Visible = value
        End Set
    End Property

    Public WriteOnly Property DownVisible() As Boolean
        Set(ByVal value As Boolean)
            btnDown.Visible = value
        End Set
    End Property

    Private Sub Move_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeft.Click, btnRight.Click, btnUp.Click, btnDown.Click
        m_Direction = CStr(CType(sender, Control).Tag)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Direction = ""
        Me.Close()
    End Sub

End Class
