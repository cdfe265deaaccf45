' Declares a form class whose Load handler is empty and does nothing.
Namespace VISSys
Public Class LicWizardErrorPage

    Private Sub LicWizardErrorPage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
End Namespace
