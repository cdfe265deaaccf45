''' <summary>
''' The name dialog (GetNameForm) asking for a new folder's name; Status is True after OK.
''' </summary>
Public Class EnterFolderName
    Inherits GetNameForm

    Public Sub New()
        MyBase.New()
        Setup("New folder name: ", "New Folder")
    End Sub

    Public ReadOnly Property SelectedFolderName() As String
        Get
            Return NewName
        End Get
    End Property
End Class
