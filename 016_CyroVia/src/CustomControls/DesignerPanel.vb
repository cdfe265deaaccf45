Namespace CustomControls

    ''' <summary>
    ''' Scrollable drawing board of the designers: raises OnVScroll / OnHScroll when it scrolls, so
    ''' the designer repaints what it draws on it, and scrolls back to the top or the left.
    ''' </summary>
    Public Class DesignerPanel
        Inherits Panel

        Public Event OnVScroll()
        Public Event OnHScroll()

        Public Sub ScrollToTop()
            Me.AutoScrollPosition = New Point(-Me.AutoScrollPosition.X, 0)
        End Sub

        Public Sub ScrollToLeft()
            Me.AutoScrollPosition = New Point(0, -Me.AutoScrollPosition.Y)
        End Sub

        Protected Overrides Sub OnScroll(ByVal se As ScrollEventArgs)
            MyBase.OnScroll(se)
            If se.ScrollOrientation = ScrollOrientation.VerticalScroll Then
                RaiseEvent OnVScroll()
            Else
                RaiseEvent OnHScroll()
            End If
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            RaiseEvent OnVScroll()
        End Sub
    End Class

End Namespace
