Option Explicit On
Option Strict On


''' <summary>
''' An auto-scrolling panel that raises events when it scrolls and can be scrolled to the top or
''' left from code.
''' </summary>
Public Class MyCustomPanel


#Region "Custom events of the Panel"

    Public Event OnVScroll() 'Vertical scroll

    Public Event OnHScroll() 'Horizontal scroll

    Public Event EndScroll() 'End of scrolling

    Private Const WM_HSCROLL As Integer = 276 'Scroll Horizontally

    Private Const WM_VSCROLL As Integer = 277 'Scroll Vertically

    Private Const SB_LINEUP As Integer = 0 'Scrolls one line up

    Private Const SB_LINELEFT As Integer = 0 'Scrolls one cell left

    Private Const SB_LINEDOWN As Integer = 1 'Scrolls one line down

    Private Const SB_LINERIGHT As Integer = 1 'Scrolls one cell right

    Private Const SB_PAGEUP As Integer = 2 'Scrolls one page up

    Private Const SB_PAGELEFT As Integer = 2 'Scrolls one page left

    Private Const SB_PAGEDOWN As Integer = 3 'Scrolls one page down

    Private Const SB_PAGERIGHT As Integer = 3 'Scrolls one page right

    Private Const SB_THUMBPOSITION As Integer = 4 'Scroll to absolute position. nPos is the position

    Private Const SB_THUMBTRACK As Integer = 5 'Scrolls to the current scroll box position

    Private Const SB_TOP As Integer = 6 'Scrolls to the top

    Private Const SB_LEFT As Integer = 6 'Scroll to the far left

    Private Const SB_BOTTOM As Integer = 7 'Scroll to the bottom

    Private Const SB_RIGHT As Integer = 7 'Scroll to the far right

    Private Const SB_ENDSCROLL As Integer = 8 'End scroll

    Private Const LPARAMVALUE As Integer = 0

    Private Declare Ansi Function SendMessageAPI Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    ''' <summary>
    ''' Events are raised before the base handles the message, so handlers run before the scroll
    ''' position changes.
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

        Try
            MyBase.WndProc(m)

        Catch ex As Exception

        End Try
    End Sub

    Public Sub ScrollToTop()

        ' SendMessage is delivered to this window's WndProc, so this also raises OnVScroll. An
        ' lParam of 0 means the panel's own scroll bar, not a separate scroll bar control.
        Dim result As Integer = SendMessageAPI(Me.Handle.ToInt32, WM_VSCROLL, SB_TOP, LPARAMVALUE)

    End Sub

    Public Sub ScrollToLeft()

        ' This likewise raises OnHScroll through WndProc.
        Dim result As Integer = SendMessageAPI(Me.Handle.ToInt32, WM_HSCROLL, SB_LEFT, LPARAMVALUE)

    End Sub

#End Region

End Class
