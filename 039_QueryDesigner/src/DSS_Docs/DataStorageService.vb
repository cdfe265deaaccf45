Imports System.Collections.Generic
Imports System.IO
Imports QueryDesigner.DataStorageService.DSS
Imports QueryDesigner.DSS_Editors

Namespace DataStorageService.DSS

    ''' <summary>A folder of the data storage library; Path is its library path.</summary>
    Public Class Folder
        Public Property Path As String = ""
    End Class

End Namespace

Namespace DSS_Editors

    ''' <summary>
    ''' A document kept in the data storage library: its place (library path, the folders above it) and the editors it
    ''' holds, looked up by type name (the class name, e.g. "ApplicationDoc").
    ''' </summary>
    Public MustInherit Class Editor
        Private ReadOnly m_ParentFolders As List(Of Folder)
        Private ReadOnly m_ParentFolderIds As List(Of String)
        Private ReadOnly m_Editors As New List(Of Editor)

        Public Property LibraryPath As String = ""

        Protected Sub New(ByVal inParentFolders As List(Of Folder), ByVal inParentFolderIds As List(Of String))
            m_ParentFolders = If(inParentFolders, New List(Of Folder))
            m_ParentFolderIds = If(inParentFolderIds, New List(Of String))
        End Sub

        Public ReadOnly Property ParentFolders As List(Of Folder)
            Get
                Return m_ParentFolders
            End Get
        End Property

        Public ReadOnly Property ParentFolderIds As List(Of String)
            Get
                Return m_ParentFolderIds
            End Get
        End Property

        Public Overridable Property Path As String = ""

        ''' <summary>The editors this one holds directly whose type name is the one given.</summary>
        Public Function GetEditorsByType(ByVal inEditorType As String) As List(Of Editor)
            Return m_Editors.FindAll(Function(e) e.GetType.Name = inEditorType)
        End Function

        Public Function GetEditorsByTypes(ByVal inEditorTypes() As String) As List(Of Editor)
            Return m_Editors.FindAll(Function(e) Array.IndexOf(inEditorTypes, e.GetType.Name) >= 0)
        End Function

        Public Overridable Function GetChildrenOfType(ByVal inEditorType As String) As List(Of Editor)
            Return GetEditorsByType(inEditorType)
        End Function

        Public Overridable Function GetChildrenOfTypes(ByVal inEditorTypes() As String) As List(Of Editor)
            Return GetEditorsByTypes(inEditorTypes)
        End Function

        ''' <summary>The editors of that type at any depth below this one.</summary>
        Public Overridable Function GetDescendentsOfType(ByVal inEditorType As String) As List(Of Editor)
            Return GetDescendentsOfTypes(New String() {inEditorType})
        End Function

        Public Overridable Function GetDescendentsOfTypes(ByVal inEditorTypes() As String) As List(Of Editor)
            Dim found As New List(Of Editor)(GetEditorsByTypes(inEditorTypes))
            For Each e As Editor In m_Editors
                found.AddRange(e.GetDescendentsOfTypes(inEditorTypes))
            Next
            Return found
        End Function

        ''' <summary>The content record the library stores for the editor.</summary>
        Public MustOverride Function ToXmlData() As String
    End Class

End Namespace

Namespace DataStorageService

    ''' <summary>
    ''' The data storage library on disk: a library path is a folder under LibraryRoot, each application document an .xml
    ''' file there whose content record is an ApplicationDoc element; a document's own path is the folder of its name
    ''' (beside the file), which holds the documents below it.
    ''' </summary>
    Public NotInheritable Class DataStorageServiceManager

        Private Sub New()
        End Sub

        Public Shared Property LibraryRoot As String = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DataStorage")

        ''' <summary>The application documents directly in the folder of that library path.</summary>
        Public Shared Function GetApplicationDocs(ByVal LibraryPath As String) As List(Of DSS_Docs.ApplicationDoc)
            Return FindDocs(LibraryPath, SearchOption.TopDirectoryOnly)
        End Function

        ''' <summary>The application documents in that folder and all folders below it.</summary>
        Public Shared Function GetApplicationDocDescendents(ByVal LibraryPath As String) As List(Of DSS_Docs.ApplicationDoc)
            Return FindDocs(LibraryPath, SearchOption.AllDirectories)
        End Function

        Private Shared Function FindDocs(ByVal LibraryPath As String, ByVal Depth As SearchOption) As List(Of DSS_Docs.ApplicationDoc)
            Dim docs As New List(Of DSS_Docs.ApplicationDoc)
            Dim root As String = System.IO.Path.GetFullPath(LibraryRoot)
            Dim dir As String = System.IO.Path.Combine(root, If(LibraryPath, "").Replace("\", "/").Trim("/"c))
            If Not Directory.Exists(dir) Then Return docs
            For Each file As String In Directory.GetFiles(dir, "*.xml", Depth)
                Dim xml As New Xml.XmlDocument
                Try
                    xml.Load(file)
                Catch ex As Xml.XmlException
                    Continue For
                End Try
                If xml.DocumentElement.Name <> "ApplicationDoc" Then Continue For
                Dim folders As New List(Of Folder)
                Dim ids As New List(Of String)
                Dim relative As String = System.IO.Path.GetDirectoryName(file).Substring(root.Length).Trim(System.IO.Path.DirectorySeparatorChar)
                Dim folderPath As String = ""
                For Each part As String In relative.Split(New Char() {System.IO.Path.DirectorySeparatorChar}, StringSplitOptions.RemoveEmptyEntries)
                    folderPath &= "/" & part
                    folders.Add(New Folder With {.Path = folderPath})
                    ids.Add(folderPath)
                Next
                Dim doc As New DSS_Docs.ApplicationDoc(folders, ids)
                doc.Path = folderPath & "/" & System.IO.Path.GetFileNameWithoutExtension(file)
                docs.Add(doc)
            Next
            Return docs
        End Function

    End Class

End Namespace
