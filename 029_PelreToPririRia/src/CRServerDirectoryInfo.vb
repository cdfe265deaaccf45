Imports System.IO

''' <summary>
''' The folders and files of one server folder. Both stay Nothing when the folder cannot be read,
''' which the client reports as a drive that is not ready.
''' </summary>
<Serializable()> _
Public Class CRServerDirectoryInfo
    Public ServerDirectories As DirectoryInfo()
    Public ServerFiles As FileInfo()

    Public Sub New(ByVal path As String)
        Try
            Dim dir As New DirectoryInfo(path)
            ServerDirectories = dir.GetDirectories()
            ServerFiles = dir.GetFiles()
        Catch ex As Exception
            ServerDirectories = Nothing
            ServerFiles = Nothing
        End Try
    End Sub
End Class
