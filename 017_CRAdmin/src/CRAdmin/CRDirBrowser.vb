' Shows a folder picker through FolderNameEditor's nested FolderBrowser and keeps the chosen
' directory in ReturnPath, which is empty after a cancelled dialog.
Imports System
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports System.ComponentModel

Namespace CRAdmin

    Public Class CRDirBrowser
        Inherits FolderNameEditor

#Region "Declarations"

        Private _desc As String
        Private _returnPath As String

#End Region

#Region "Constructors and Destructor"

        Public Sub New()
            Me._desc = "Select a directory..."
            Me._returnPath = String.Empty
        End Sub

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Declared Shadows, so only code holding a CRDirBrowser reference reaches this property
        ''' and the ShowDialog below.
        ''' </summary>
        Public Shadows Property Description() As String
            Get
                Return Me._desc
            End Get
            Set(ByVal Value As String)
                Me._desc = Value
            End Set
        End Property

        Public ReadOnly Property ReturnPath() As String
            Get
                Return Me._returnPath
            End Get
        End Property

        ''' <summary>
        ''' Builds a new browser on each call, so a changed Description shows the next time. Any
        ''' result other than OK clears ReturnPath.
        ''' </summary>
        Public Shadows Function ShowDialog() As DialogResult

            Dim folderBrowser As New FolderBrowser()
            Dim result As DialogResult
            folderBrowser.Description = Me._desc

            result = folderBrowser.ShowDialog()

            If result = DialogResult.OK Then
                Me._returnPath = folderBrowser.DirectoryPath
            Else
                Me._returnPath = String.Empty
            End If

            ShowDialog = result

        End Function

#End Region

    End Class

End Namespace
