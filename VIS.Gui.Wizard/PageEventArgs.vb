''' <summary>
''' Passed to a page's CloseFromNext and CloseFromBack handlers. Page is the page the wizard is about to
''' show; a handler may point it at another page (or at the page being closed, to stay there). Cancel
''' keeps the wizard on the current page.
''' </summary>
Public Class PageEventArgs
    Inherits System.ComponentModel.CancelEventArgs

    Private m_Page As WizardPage

    Public Sub New(ByVal Page As WizardPage)
        m_Page = Page
    End Sub

    Public Property Page() As WizardPage
        Get
            Return m_Page
        End Get
        Set(ByVal value As WizardPage)
            m_Page = value
        End Set
    End Property

End Class
