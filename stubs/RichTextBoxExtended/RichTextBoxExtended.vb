' Stand-in for the RichTextBoxExtended control (no registry serves it): a RichTextBox under a tool bar whose
' buttons (each shown by its Show* property) format the selection, edit, and stamp the user name or the time.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Collections.Generic

Public Enum StampActions
    EditedBy
    DateTime
    Custom
End Enum

Public Class RichTextBoxExtended
    Inherits UserControl

    Private ReadOnly m_RichTextBox As New RichTextBox
    Private ReadOnly m_Toolbar As New ToolBar
    Private ReadOnly m_Buttons As New Dictionary(Of String, ToolBarButton)

    Public Property StampAction As StampActions = StampActions.EditedBy
    Public Property StampColor As Color = Color.Black
    Private Const StampDateFormat As String = "G"

    Public Sub New()
        m_Toolbar.Dock = DockStyle.Top
        m_Toolbar.ShowToolTips = True
        m_Toolbar.TextAlign = ToolBarTextAlign.Right
        For Each name As String In New String() {"Save", "Open", "Bold", "Italic", "Underline", "Strikeout", "LeftJustify", "CenterJustify", "RightJustify", "Font", "FontSize", "Colors", "Undo", "Redo", "Cut", "Copy", "Paste", "Stamp"}
            Dim b As New ToolBarButton(name)
            b.Tag = name
            b.ToolTipText = name
            m_Buttons.Add(name, b)
            m_Toolbar.Buttons.Add(b)
        Next
        m_RichTextBox.Dock = DockStyle.Fill
        Me.Controls.Add(m_RichTextBox)
        Me.Controls.Add(m_Toolbar)
        AddHandler m_Toolbar.ButtonClick, AddressOf Toolbar_ButtonClick
    End Sub

    Public ReadOnly Property RichTextBox() As RichTextBox
        Get
            Return m_RichTextBox
        End Get
    End Property

    Public ReadOnly Property Toolbar() As ToolBar
        Get
            Return m_Toolbar
        End Get
    End Property

    Public Overrides Property Text() As String
        Get
            Return m_RichTextBox.Text
        End Get
        Set(ByVal value As String)
            m_RichTextBox.Text = value
        End Set
    End Property

    Public Property AcceptsTab() As Boolean
        Get
            Return m_RichTextBox.AcceptsTab
        End Get
        Set(ByVal value As Boolean)
            m_RichTextBox.AcceptsTab = value
        End Set
    End Property

    Public Property AutoWordSelection() As Boolean
        Get
            Return m_RichTextBox.AutoWordSelection
        End Get
        Set(ByVal value As Boolean)
            m_RichTextBox.AutoWordSelection = value
        End Set
    End Property

    Public Property DetectURLs() As Boolean
        Get
            Return m_RichTextBox.DetectUrls
        End Get
        Set(ByVal value As Boolean)
            m_RichTextBox.DetectUrls = value
        End Set
    End Property

    Public Property [ReadOnly]() As Boolean
        Get
            Return m_RichTextBox.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            m_RichTextBox.ReadOnly = value
        End Set
    End Property

    Public Property ShowToolBarText() As Boolean
        Get
            Return m_Buttons("Bold").Text <> ""
        End Get
        Set(ByVal value As Boolean)
            For Each b As ToolBarButton In m_Buttons.Values
                b.Text = If(value, CStr(b.Tag), CStr(b.Tag).Substring(0, Math.Min(2, CStr(b.Tag).Length)))
            Next
        End Set
    End Property

    Public Property ShowSave() As Boolean
        Get
            Return m_Buttons("Save").Visible
        End Get
        Set(ByVal value As Boolean)
            m_Buttons("Save").Visible = value
        End Set
    End Property
    Public Property ShowOpen() As Boolean
        Get
            Return m_Buttons("Open").Visible
        End Get
        Set(ByVal value As Boolean)
            m_Buttons("Open").Visible = value
        End Set
    End Property
    Public Property ShowBold() As Boolean
        Get
            Return m_Buttons("Bold").Visible
        End Get
        Set(ByVal value As Boolean)
            m_Buttons("Bold").Visible = value
        End Set
    End Property
    Public Property ShowItalic() As Boolean
        Get
            Return m_Buttons("Italic").Visible
        End Get
        Set(ByVal value As Boolean)
            m_Buttons("Italic").Visible = value
        End Set
    End Property
    Public Property ShowUnderline() As Boolean
        Get
            Return m_Buttons("Underline").Visible
        End Get
        Set(ByVal value As Boolean)
            m_Buttons("Underline").Visible = value
        End Set
    End Property
    Public Property ShowStrikeout() As Boolean
        Get
            Return m_Buttons("Strikeout").Visible
        End Get
        Set(ByVal value As Boolean)
            m_Buttons("Strikeout").Visible = value
        End Set
    End Property
    Public Property ShowLeftJustify() As Boolean
        Get
            Return m_Buttons("LeftJustify").Visible
        End Get
        Set(ByVal value As Boolean)
            m_Buttons("LeftJustify").Visible = value
        End Set
    End Property
    Public Property ShowCenterJustify() As Boolean
        Get
            Return m_Buttons("CenterJustify").Visible
        End Get
        Set(ByVal value As Boolean)
            m_Buttons("CenterJustify").Visible = value
        End Set
    End Property
    Public Property ShowRightJustify() As Boolean
        Get
            Return m_Buttons("RightJustify").Visible
        End Get
        Set(ByVal value As Boolean)
            m_Buttons("RightJustify").Visible = value
        End Set
    End Property
    Public Property ShowFont() As Boolean
        Get
            Return m_Buttons("Font").Visible
        End Get
        Set(ByVal value As Boolean)
            m_Buttons("Font").Visible = value
        End Set
    End Property
    Public Property ShowFontSize() As Boolean
        Get
            Return m_Buttons("FontSize").Visible
        End Get
        Set(ByVal value As Boolean)
            m_Buttons("FontSize").Visible = value
        End Set
    End Property
    Public Property ShowColors() As Boolean
        Get
            Return m_Buttons("Colors").Visible
        End Get
        Set(ByVal value As Boolean)
            m_Buttons("Colors").Visible = value
        End Set
    End Property
    Public Property ShowUndo() As Boolean
        Get
            Return m_Buttons("Undo").Visible
        End Get
        Set(ByVal value As Boolean)
            m_Buttons("Undo").Visible = value
        End Set
    End Property
    Public Property ShowRedo() As Boolean
        Get
            Return m_Buttons("Redo").Visible
        End Get
        Set(ByVal value As Boolean)
            m_Buttons("Redo").Visible = value
        End Set
    End Property
    Public Property ShowCut() As Boolean
        Get
            Return m_Buttons("Cut").Visible
        End Get
        Set(ByVal value As Boolean)
            m_Buttons("Cut").Visible = value
        End Set
    End Property
    Public Property ShowCopy() As Boolean
        Get
            Return m_Buttons("Copy").Visible
        End Get
        Set(ByVal value As Boolean)
            m_Buttons("Copy").Visible = value
        End Set
    End Property
    Public Property ShowPaste() As Boolean
        Get
            Return m_Buttons("Paste").Visible
        End Get
        Set(ByVal value As Boolean)
            m_Buttons("Paste").Visible = value
        End Set
    End Property
    Public Property ShowStamp() As Boolean
        Get
            Return m_Buttons("Stamp").Visible
        End Get
        Set(ByVal value As Boolean)
            m_Buttons("Stamp").Visible = value
        End Set
    End Property

    Private Sub ToggleStyle(ByVal style As FontStyle)
        Dim f As Font = If(m_RichTextBox.SelectionFont, m_RichTextBox.Font)
        m_RichTextBox.SelectionFont = New Font(f, f.Style Xor style)
    End Sub

    Private Sub Toolbar_ButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs)
        Select Case CStr(e.Button.Tag)
            Case "Bold" : ToggleStyle(FontStyle.Bold)
            Case "Italic" : ToggleStyle(FontStyle.Italic)
            Case "Underline" : ToggleStyle(FontStyle.Underline)
            Case "Strikeout" : ToggleStyle(FontStyle.Strikeout)
            Case "LeftJustify" : m_RichTextBox.SelectionAlignment = HorizontalAlignment.Left
            Case "CenterJustify" : m_RichTextBox.SelectionAlignment = HorizontalAlignment.Center
            Case "RightJustify" : m_RichTextBox.SelectionAlignment = HorizontalAlignment.Right
            Case "Font", "FontSize"
                Using dlg As New FontDialog
                    dlg.Font = If(m_RichTextBox.SelectionFont, m_RichTextBox.Font)
                    If dlg.ShowDialog(Me) = DialogResult.OK Then m_RichTextBox.SelectionFont = dlg.Font
                End Using
            Case "Colors"
                Using dlg As New ColorDialog
                    dlg.Color = m_RichTextBox.SelectionColor
                    If dlg.ShowDialog(Me) = DialogResult.OK Then m_RichTextBox.SelectionColor = dlg.Color
                End Using
            Case "Undo" : m_RichTextBox.Undo()
            Case "Redo" : m_RichTextBox.Redo()
            Case "Cut" : m_RichTextBox.Cut()
            Case "Copy" : m_RichTextBox.Copy()
            Case "Paste" : m_RichTextBox.Paste()
            Case "Stamp"
                Dim stamp As String
                If StampAction = StampActions.EditedBy Then
                    stamp = "Edited by " & Environment.UserName & " on " & Date.Now.ToString(StampDateFormat)
                Else
                    stamp = Date.Now.ToString(StampDateFormat)
                End If
                m_RichTextBox.SelectionColor = StampColor
                m_RichTextBox.SelectedText = stamp & Environment.NewLine
        End Select
    End Sub
End Class
