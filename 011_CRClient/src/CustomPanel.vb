Public Class CustomPanel
    Inherits Panel

    Public Event OnVScroll()
    Public Event OnHScroll()
    Public Event EndScroll()
    Public Event DrawObjects()
    Const WM_HSCROLL As Integer = 276 ' Horizontal scroll
    Const WM_VSCROLL As Integer = 277 ' Vertical scroll
    ''' <summary>
    ''' Paired names share a value because the same low-word code of wParam means up under
    ''' WM_VSCROLL and left under WM_HSCROLL.
    ''' </summary>
    Const SB_LINEUP As Integer = 0 ' Scrolls one line up
    Const SB_LINELEFT As Integer = 0 ' Scrolls one cell left
    Const SB_LINEDOWN As Integer = 1 ' Scrolls one line down
    Const SB_LINERIGHT As Integer = 1 ' Scrolls one cell right
    Const SB_PAGEUP As Integer = 2 ' Scrolls one page up
    Const SB_PAGELEFT As Integer = 2 ' Scrolls one page left
    Const SB_PAGEDOWN As Integer = 3 ' Scrolls one page down
    Const SB_PAGERIGHT As Integer = 3 ' Scrolls one page right
    Const SB_THUMBPOSITION As Integer = 4 ' The user has dragged the scroll box (thumb) and released the mouse button. The HIWORD indicates the position of the scroll box at the end of the drag operation.
    Const SB_THUMBTRACK As Integer = 5 ' The user is dragging the scroll box. This message is sent repeatedly until the user releases the mouse button. The HIWORD indicates the position that the scroll box has been dragged to.
    Const SB_TOP As Integer = 6 ' Scrolls to the upper left
    Const SB_LEFT As Integer = 6 ' Scrolls to the upper left
    Const SB_BOTTOM As Integer = 7 ' Scrolls to the lower right
    Const SB_RIGHT As Integer = 7 ' Scrolls to the lower right
    Const SB_ENDSCROLL As Integer = 8 ' Ends scroll

    ''' <summary>
    ''' Handlers run before the base class scrolls, so they see the old scroll position. A thumb
    ''' drag raises the event once per tracking message.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            Case WM_VSCROLL
                RaiseEvent OnVScroll()
                If (m.WParam.ToInt64() And &HFFFF) = SB_ENDSCROLL Then RaiseEvent EndScroll()
            Case WM_HSCROLL
                RaiseEvent OnHScroll()
                If (m.WParam.ToInt64() And &HFFFF) = SB_ENDSCROLL Then RaiseEvent EndScroll()

        End Select

        ' Without this call the panel never scrolls and ignores all other messages.
        MyBase.WndProc(m) 'important to add  
    End Sub
End Class
