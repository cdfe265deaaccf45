Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Shows its Pages one at a time above a Back / Next / Cancel button band. Next and Back raise the
''' leaving page's CloseFromNext / CloseFromBack with the neighbouring page in e.Page; the wizard then
''' moves to whatever page e.Page holds (unless e.Cancel). Next on a page marked IsFinishPage closes
''' the form with DialogResult OK; Cancel raises CloseFromCancel and, unless cancelled, closes it with
''' DialogResult Cancel.
''' </summary>
Public Class Wizard
    Inherits UserControl

    Public Event CloseFromCancel(ByVal sender As Object, ByVal e As CancelEventArgs)

    Private ReadOnly m_Pages As New PageCollection(Me)
    Private m_Current As WizardPage
    Private ReadOnly pnlButtons As New Panel
    Private WithEvents btnBack As New Button
    Private WithEvents btnNext As New Button
    Private WithEvents btnCancel As New Button

    Public Sub New()
        pnlButtons.Dock = DockStyle.Bottom
        pnlButtons.Height = 48
        btnBack.Text = "< &Back"
        btnNext.Text = "&Next >"
        btnCancel.Text = "Cancel"
        For Each b As Button In New Button() {btnBack, btnNext, btnCancel}
            b.Size = New Size(75, 23)
            b.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            pnlButtons.Controls.Add(b)
        Next
        Me.Controls.Add(pnlButtons)
        LayoutButtons()
    End Sub

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Pages() As PageCollection
        Get
            Return m_Pages
        End Get
    End Property

    ''' <summary>The page now shown.</summary>
    Public ReadOnly Property Page() As WizardPage
        Get
            Return m_Current
        End Get
    End Property

    Public Sub [Next]()
        If m_Current Is Nothing Then Return
        Dim idx As Integer = m_Pages.IndexOf(m_Current)
        Dim target As WizardPage = Nothing
        If idx + 1 < m_Pages.Count Then target = m_Pages(idx + 1)
        Dim e As New PageEventArgs(If(target, m_Current))
        m_Current.OnCloseFromNext(e)
        If e.Cancel Then Return
        If m_Current.IsFinishPage OrElse target Is Nothing Then
            Dim frm As Form = Me.FindForm()
            If frm IsNot Nothing AndAlso Not frm.IsDisposed Then
                frm.DialogResult = DialogResult.OK
                frm.Close()
            End If
            Return
        End If
        If e.Page IsNot Nothing AndAlso e.Page IsNot m_Current Then
            ActivatePage(e.Page)
            e.Page.OnShowFromNext(EventArgs.Empty)
        End If
    End Sub

    Public Sub Back()
        If m_Current Is Nothing Then Return
        Dim idx As Integer = m_Pages.IndexOf(m_Current)
        If idx <= 0 Then Return
        Dim e As New PageEventArgs(m_Pages(idx - 1))
        m_Current.OnCloseFromBack(e)
        If e.Cancel Then Return
        If e.Page IsNot Nothing AndAlso e.Page IsNot m_Current Then ActivatePage(e.Page)
    End Sub

    Public Sub Cancel()
        Dim e As New CancelEventArgs()
        RaiseEvent CloseFromCancel(Me, e)
        If e.Cancel Then Return
        Dim frm As Form = Me.FindForm()
        If frm IsNot Nothing AndAlso Not frm.IsDisposed Then
            frm.DialogResult = DialogResult.Cancel
            frm.Close()
        End If
    End Sub

    Private Sub ActivatePage(ByVal page As WizardPage)
        m_Current = page
        For Each p As WizardPage In m_Pages
            p.Visible = (p Is page)
        Next
        If Not Me.Controls.Contains(page) Then Me.Controls.Add(page)
        page.BringToFront()
        btnBack.Enabled = m_Pages.IndexOf(page) > 0
        btnNext.Text = If(page.IsFinishPage, "&Finish", "&Next >")
    End Sub

    Friend Sub PageAdded(ByVal page As WizardPage)
        If m_Current Is Nothing Then
            ActivatePage(page)
        Else
            page.Visible = False
        End If
    End Sub

    Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
        MyBase.OnControlAdded(e)
        ' The button band is docked before the pages, so a page docked to Fill stays above it.
        If e.Control IsNot pnlButtons Then pnlButtons.SendToBack()
        If TypeOf e.Control Is WizardPage AndAlso e.Control IsNot m_Current Then e.Control.Visible = False
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        LayoutButtons()
    End Sub

    Private Sub LayoutButtons()
        Dim right As Integer = pnlButtons.ClientSize.Width - 12
        btnCancel.Location = New Point(right - 75, 12)
        btnNext.Location = New Point(right - 75 - 12 - 75, 12)
        btnBack.Location = New Point(right - 75 - 12 - 75 - 75, 12)
    End Sub

    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
        Back()
    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.Click
        [Next]()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Cancel()
    End Sub

End Class

''' <summary>The wizard's pages in the order Next walks through them.</summary>
Public Class PageCollection
    Inherits System.Collections.ObjectModel.Collection(Of WizardPage)

    Private ReadOnly m_Owner As Wizard

    Friend Sub New(ByVal Owner As Wizard)
        m_Owner = Owner
    End Sub

    Public Sub AddRange(ByVal Pages() As WizardPage)
        For Each p As WizardPage In Pages
            Me.Add(p)
        Next
    End Sub

    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As WizardPage)
        MyBase.InsertItem(index, item)
        m_Owner.PageAdded(item)
    End Sub

End Class
