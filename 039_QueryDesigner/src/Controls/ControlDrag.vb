''' <summary>
''' Moves a canvas box with the mouse while the left button stays down on the panel pressed (a header or border),
''' keeping the pressed point under the mouse. The box's own Move event fires as it travels.
''' </summary>
Friend Class ControlDrag
    Private ReadOnly m_Box As Control
    Private ReadOnly m_Pressed As Point

    Shared Sub Start(ByVal box As Control, ByVal panel As Object, ByVal e As MouseEventArgs)
        Dim d As New ControlDrag(box, e.Location)
        AddHandler CType(panel, Control).MouseMove, AddressOf d.Panel_MouseMove
        AddHandler CType(panel, Control).MouseUp, AddressOf d.Panel_MouseUp
    End Sub

    Private Sub New(ByVal box As Control, ByVal pressed As Point)
        m_Box = box
        m_Pressed = pressed
    End Sub

    Private Sub Panel_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button <> MouseButtons.Left Then Panel_MouseUp(sender, e) : Exit Sub
        m_Box.Location = New Point(m_Box.Left + e.X - m_Pressed.X, m_Box.Top + e.Y - m_Pressed.Y)
    End Sub

    Private Sub Panel_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        RemoveHandler CType(sender, Control).MouseMove, AddressOf Panel_MouseMove
        RemoveHandler CType(sender, Control).MouseUp, AddressOf Panel_MouseUp
    End Sub
End Class
