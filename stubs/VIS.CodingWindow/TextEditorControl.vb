' Stand-in for the editor controls of the code editor component that the files call VIS.CodingWindow and
' MIVEZO.CodingWindow (no registry serves it). Written from its callers in 018 (DorbeTo) and 039: a
' UserControl holding one document and one text area, its display settings and highlighting by name.
Imports VIS.CodingWindow.Document

Namespace VIS.CodingWindow

    Public Class TextEditorControlBase
        Inherits UserControl

        Public ReadOnly Document As New TextDocument
        Private m_Properties As New DefaultTextEditorProperties
        Public Property HighlightingStrategy As DefaultHighlightingStrategy

        Public Property TextEditorProperties() As DefaultTextEditorProperties
            Get
                Return m_Properties
            End Get
            Set(ByVal value As DefaultTextEditorProperties)
                m_Properties = value
                Refresh()
            End Set
        End Property

        Public Overrides Property Text() As String
            Get
                Return Document.TextContent
            End Get
            Set(ByVal value As String)
                Document.TextContent = value
            End Set
        End Property

        ''' <summary>Chooses the colouring by language name ("VBNET", "ANSISQL"); other names draw plain text.</summary>
        Public Sub SetHighlighting(ByVal name As String)
            HighlightingStrategy = DefaultHighlightingStrategy.ForName(name)
            Refresh()
        End Sub

        Public Property Encoding() As System.Text.Encoding
            Get
                Return m_Properties.Encoding
            End Get
            Set(ByVal value As System.Text.Encoding)
                m_Properties.Encoding = value
            End Set
        End Property

        Public Property ShowEOLMarkers() As Boolean
            Get
                Return m_Properties.ShowEOLMarker
            End Get
            Set(ByVal value As Boolean)
                m_Properties.ShowEOLMarker = value
            End Set
        End Property

        Public Property ShowHRuler() As Boolean
            Get
                Return m_Properties.ShowHorizontalRuler
            End Get
            Set(ByVal value As Boolean)
                m_Properties.ShowHorizontalRuler = value
                Refresh()
            End Set
        End Property

        Public Property ShowVRuler() As Boolean
            Get
                Return m_Properties.ShowVerticalRuler
            End Get
            Set(ByVal value As Boolean)
                m_Properties.ShowVerticalRuler = value
            End Set
        End Property

        Public Property ShowInvalidLines() As Boolean
            Get
                Return m_Properties.ShowInvalidLines
            End Get
            Set(ByVal value As Boolean)
                m_Properties.ShowInvalidLines = value
            End Set
        End Property

        Public Property ShowLineNumbers() As Boolean
            Get
                Return m_Properties.ShowLineNumbers
            End Get
            Set(ByVal value As Boolean)
                m_Properties.ShowLineNumbers = value
                Refresh()
            End Set
        End Property

        Public Property ShowMatchingBracket() As Boolean
            Get
                Return m_Properties.ShowMatchingBracket
            End Get
            Set(ByVal value As Boolean)
                m_Properties.ShowMatchingBracket = value
            End Set
        End Property

        Public Property ShowSpaces() As Boolean
            Get
                Return m_Properties.ShowSpaces
            End Get
            Set(ByVal value As Boolean)
                m_Properties.ShowSpaces = value
            End Set
        End Property

        Public Property ShowTabs() As Boolean
            Get
                Return m_Properties.ShowTabs
            End Get
            Set(ByVal value As Boolean)
                m_Properties.ShowTabs = value
            End Set
        End Property

        Public Property ConvertTabsToSpaces() As Boolean
            Get
                Return m_Properties.ConvertTabsToSpaces
            End Get
            Set(ByVal value As Boolean)
                m_Properties.ConvertTabsToSpaces = value
            End Set
        End Property

        Public Property EnableFolding() As Boolean
            Get
                Return m_Properties.EnableFolding
            End Get
            Set(ByVal value As Boolean)
                m_Properties.EnableFolding = value
            End Set
        End Property

        Public Property IsIconBarVisible() As Boolean
            Get
                Return m_Properties.IsIconBarVisible
            End Get
            Set(ByVal value As Boolean)
                m_Properties.IsIconBarVisible = value
            End Set
        End Property
    End Class

    ''' <summary>The editor with its one text area inside textAreaPanel.</summary>
    Public Class TextEditorControl
        Inherits TextEditorControlBase

        Protected textAreaPanel As New Panel
        Private ReadOnly m_ActiveTextAreaControl As TextAreaControl

        Public Sub New()
            m_ActiveTextAreaControl = New TextAreaControl(Me)
            m_ActiveTextAreaControl.Dock = DockStyle.Fill
            textAreaPanel.Dock = DockStyle.Fill
            textAreaPanel.Controls.Add(m_ActiveTextAreaControl)
            Controls.Add(textAreaPanel)
            AddHandler Document.DocumentChanged, Sub() m_ActiveTextAreaControl.TextArea.Invalidate()
        End Sub

        Public ReadOnly Property ActiveTextAreaControl() As TextAreaControl
            Get
                Return m_ActiveTextAreaControl
            End Get
        End Property
    End Class

    Public Class TextAreaControl
        Inherits Panel

        Public ReadOnly TextArea As TextArea

        Public Sub New(ByVal mother As TextEditorControl)
            TextArea = New TextArea(mother)
            TextArea.Dock = DockStyle.Fill
            Controls.Add(TextArea)
        End Sub

        Public ReadOnly Property Caret() As Caret
            Get
                Return TextArea.Caret
            End Get
        End Property
    End Class

End Namespace

Namespace VIS.CodingWindow.Actions

    ''' <summary>Removes the selection, or with none the character (or line break) before the caret.</summary>
    Public Class Backspace
        Public Sub Execute(ByVal textArea As TextArea)
            If textArea.SelectionManager.HasSomethingSelected Then
                textArea.SelectionManager.RemoveSelectedText()
                Return
            End If
            Dim offset As Integer = textArea.Caret.Offset
            If offset = 0 Then Return
            Dim doc As Document.TextDocument = textArea.Document
            Dim n As Integer = If(offset > 1 AndAlso doc.GetText(offset - 2, 2) = ControlChars.CrLf, 2, 1)
            doc.Remove(offset - n, n)
            textArea.Caret.Offset = offset - n
        End Sub
    End Class

    ''' <summary>Types a tab, or spaces to the next tab stop when tabs are converted.</summary>
    Public Class Tab
        Public Sub Execute(ByVal textArea As TextArea)
            Dim indent As Integer = textArea.TextEditorProperties.TabIndent
            textArea.InsertString(If(textArea.TextEditorProperties.ConvertTabsToSpaces, New String(" "c, indent - textArea.Caret.Column Mod indent), ControlChars.Tab))
        End Sub
    End Class

End Namespace
