' Stand-in for ActiproSoftware SyntaxEditor (no registry serves it): the editor is a multi-line text box that shows
' and edits the text of its Document; the VB language add-on is a component with nothing to highlight here.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace ActiproSoftware.SyntaxEditor

    ''' <summary>The text an editor shows.</summary>
    Public Class Document
        Private m_Text As String = ""
        Friend Event TextChanged As EventHandler

        Friend Property Text As String
            Get
                Return m_Text
            End Get
            Set(value As String)
                m_Text = If(value, "")
                RaiseEvent TextChanged(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

    ''' <summary>A code editor over a Document: typing changes the document's text, and a new text shows at once.</summary>
    Public Class SyntaxEditor
        Inherits TextBox

        Private m_Document As Document
        Private m_Showing As Boolean

        Public Sub New()
            Multiline = True
            ScrollBars = ScrollBars.Both
            WordWrap = False
            AcceptsTab = True
            Font = New Font(FontFamily.GenericMonospace, 9.0F)
            Document = New Document
        End Sub

        Public Property Document As Document
            Get
                Return m_Document
            End Get
            Set(value As Document)
                If m_Document IsNot Nothing Then RemoveHandler m_Document.TextChanged, AddressOf Document_TextChanged
                m_Document = If(value, New Document)
                AddHandler m_Document.TextChanged, AddressOf Document_TextChanged
                Document_TextChanged(m_Document, EventArgs.Empty)
            End Set
        End Property

        Private Sub Document_TextChanged(sender As Object, e As EventArgs)
            If m_Showing Then Return
            m_Showing = True
            MyBase.Text = m_Document.Text
            m_Showing = False
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            If m_Showing OrElse m_Document Is Nothing Then Return
            m_Showing = True
            m_Document.Text = MyBase.Text
            m_Showing = False
        End Sub
    End Class

End Namespace

Namespace ActiproSoftware.SyntaxEditor.Addons.VB

    ''' <summary>The Visual Basic language definition, a designer component.</summary>
    Public Class VBSyntaxLanguage
        Inherits Component

        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
    End Class

End Namespace
