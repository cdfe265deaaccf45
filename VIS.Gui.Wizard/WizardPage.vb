Imports System.Windows.Forms

''' <summary>
''' One page of a Wizard. The wizard raises CloseFromNext/CloseFromBack on the page it leaves and
''' ShowFromNext on the page it moves forward to. Next on a finish page closes the wizard's form.
''' </summary>
Public Class WizardPage
    Inherits Panel

    Public Event CloseFromNext(ByVal sender As Object, ByVal e As PageEventArgs)
    Public Event CloseFromBack(ByVal sender As Object, ByVal e As PageEventArgs)
    Public Event ShowFromNext(ByVal sender As Object, ByVal e As EventArgs)

    Private m_IsFinishPage As Boolean

    Public Property IsFinishPage() As Boolean
        Get
            Return m_IsFinishPage
        End Get
        Set(ByVal value As Boolean)
            m_IsFinishPage = value
        End Set
    End Property

    Friend Sub OnCloseFromNext(ByVal e As PageEventArgs)
        RaiseEvent CloseFromNext(Me, e)
    End Sub

    Friend Sub OnCloseFromBack(ByVal e As PageEventArgs)
        RaiseEvent CloseFromBack(Me, e)
    End Sub

    Friend Sub OnShowFromNext(ByVal e As EventArgs)
        RaiseEvent ShowFromNext(Me, e)
    End Sub

End Class
