''' <summary>
''' Listens to a control's window messages and raises ControlScrolled when it scrolls (scroll bars
''' or mouse wheel), for controls such as ListBox that have no Scroll event.
''' </summary>
Public Class ScrollEventListener
    Inherits NativeWindow

    Private Const WM_HSCROLL As Integer = &H114
    Private Const WM_VSCROLL As Integer = &H115
    Private Const WM_MOUSEWHEEL As Integer = &H20A

    Public Event ControlScrolled(ByVal sender As Object, ByVal e As System.EventArgs)

    Private m_Control As Control

    Public Sub New(ByVal ctrl As Control)
        m_Control = ctrl
        AddHandler ctrl.HandleCreated, AddressOf Control_HandleCreated
        AddHandler ctrl.HandleDestroyed, AddressOf Control_HandleDestroyed
        If ctrl.IsHandleCreated Then Me.AssignHandle(ctrl.Handle)
    End Sub

    Private Sub Control_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.AssignHandle(m_Control.Handle)
    End Sub

    Private Sub Control_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.ReleaseHandle()
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        MyBase.WndProc(m)
        Select Case m.Msg
            Case WM_HSCROLL, WM_VSCROLL, WM_MOUSEWHEEL
                RaiseEvent ControlScrolled(m_Control, System.EventArgs.Empty)
        End Select
    End Sub
End Class
