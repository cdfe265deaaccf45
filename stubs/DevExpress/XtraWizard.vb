' Stand-in for DevExpress.XtraWizard (no registry serves DevExpress): shows its pages one at a time above Back / Next /
' Finish / Cancel buttons. NextClick is raised before moving on (Handled keeps the page); the last page shows Finish.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevExpress.XtraWizard
    Public Enum WizardStyle
        Wizard97
        WizardAero
    End Enum

    Public Class WizardCommandButtonClickEventArgs
        Inherits EventArgs
        Public Sub New(page As BaseWizardPage)
            Me.Page = page
        End Sub
        Public ReadOnly Property Page As BaseWizardPage
        Public Property Handled As Boolean
    End Class

    Public Delegate Sub WizardCommandButtonClickEventHandler(sender As Object, e As WizardCommandButtonClickEventArgs)

    Public Class BaseWizardPage
        Inherits Panel
        Public Property MinSize As Size
    End Class

    Public Class WizardPage
        Inherits BaseWizardPage
    End Class

    Public Class WelcomeWizardPage
        Inherits BaseWizardPage
        Public Property IntroductionText As String = ""
    End Class

    Public Class CompletionWizardPage
        Inherits BaseWizardPage
    End Class

    Public Class WizardPageCollection
        Inherits List(Of BaseWizardPage)
        Friend Event Changed As EventHandler
        Public Shadows Sub AddRange(pages() As BaseWizardPage)
            MyBase.AddRange(pages)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>The looks of the wizard's pages (kept; the pages draw as panels).</summary>
    Public Class WizardAppearanceCollection
        Public ReadOnly Property ExteriorPage As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property Page As New DevExpress.Utils.AppearanceObject
    End Class

    Public Class WizardControl
        Inherits Panel
        Implements ISupportInitialize

        Public Event NextClick As WizardCommandButtonClickEventHandler
        Public Event PrevClick As WizardCommandButtonClickEventHandler
        Public Event CancelClick As CancelEventHandler
        Public Event FinishClick As CancelEventHandler

        Public ReadOnly Property Pages As New WizardPageCollection
        Public Property WizardStyle As WizardStyle = WizardStyle.Wizard97
        Private ReadOnly m_Title As New Label
        Private ReadOnly m_Buttons As New Panel
        Private ReadOnly btnBack As New Button With {.Text = "< Back"}
        Private ReadOnly btnNext As New Button With {.Text = "Next >"}
        Private ReadOnly btnCancel As New Button With {.Text = "Cancel"}
        Private m_Selected As BaseWizardPage

        Public Sub New()
            m_Title.Dock = DockStyle.Top
            m_Title.Height = 32
            m_Title.Font = New Font(Font.FontFamily, 12, FontStyle.Bold)
            m_Buttons.Dock = DockStyle.Bottom
            m_Buttons.Height = 40
            For Each b As Button In New Button() {btnBack, btnNext, btnCancel}
                b.Dock = DockStyle.Right
                b.Width = 80
                m_Buttons.Controls.Add(b)
            Next
            Controls.Add(m_Title)
            Controls.Add(m_Buttons)
            AddHandler Pages.Changed, Sub() If Pages.Count > 0 AndAlso m_Selected Is Nothing Then SelectedPage = Pages(0)
            AddHandler btnNext.Click, Sub() GoNext()
            AddHandler btnBack.Click, Sub() GoBack()
            AddHandler btnCancel.Click, Sub()
                                            Dim e As New CancelEventArgs
                                            RaiseEvent CancelClick(Me, e)
                                        End Sub
        End Sub

        ''' <summary>The page now shown.</summary>
        Public Property SelectedPage As BaseWizardPage
            Get
                Return m_Selected
            End Get
            Set(value As BaseWizardPage)
                m_Selected = value
                For Each p As BaseWizardPage In Pages
                    p.Visible = (p Is value)
                    If p Is value Then p.Dock = DockStyle.Fill : p.BringToFront()
                Next
                m_Title.Text = If(value Is Nothing, "", value.Text)
                Dim idx As Integer = Pages.IndexOf(value)
                btnBack.Enabled = idx > 0
                btnNext.Text = If(idx = Pages.Count - 1, "Finish", "Next >")
            End Set
        End Property

        Private Sub GoNext()
            If m_Selected Is Nothing Then Return
            Dim idx As Integer = Pages.IndexOf(m_Selected)
            If idx = Pages.Count - 1 Then
                RaiseEvent FinishClick(Me, New CancelEventArgs)
                Return
            End If
            Dim e As New WizardCommandButtonClickEventArgs(m_Selected)
            RaiseEvent NextClick(Me, e)
            If Not e.Handled Then SelectedPage = Pages(idx + 1)
        End Sub

        Private Sub GoBack()
            Dim idx As Integer = Pages.IndexOf(m_Selected)
            Dim e As New WizardCommandButtonClickEventArgs(m_Selected)
            RaiseEvent PrevClick(Me, e)
            If Not e.Handled AndAlso idx > 0 Then SelectedPage = Pages(idx - 1)
        End Sub

        ''' <summary>The text of the Next button (the page shown last sets it to Finish).</summary>
        Public Property NextText As String
            Get
                Return btnNext.Text
            End Get
            Set(value As String)
                btnNext.Text = value
            End Set
        End Property

        Public ReadOnly Property Appearance As New WizardAppearanceCollection

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If TypeOf e.Control Is BaseWizardPage AndAlso e.Control IsNot m_Selected Then e.Control.Visible = False
            m_Buttons.SendToBack()
            m_Title.SendToBack()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        ' The designer sets the pages' text after adding them: the first page's title shows once it is set.
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            SelectedPage = m_Selected
        End Sub
    End Class
End Namespace
