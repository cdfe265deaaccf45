' ApplicationDoc is an Editor whose Path is its LibraryPath. Its tree queries first fetch
' documents by that path through DataStorageServiceManager, then filter each returned document's
' editors by type name. Its content record is the XML from ToXmlData.
Imports NorteVo.LanreVex
Imports QueryDesigner.DataStorageService.DSS
Imports QueryDesigner.DSS_Editors

Namespace DSS_Docs

#Region "Editors"
Partial Public Class ApplicationDoc
    Inherits Editor

#Region "Constructor"
    Public Sub New(ByVal inParentFolders As List(Of Folder))
        ' Passes an empty id list so that both constructors go through a single base call.
        Me.New(inParentFolders, New List(Of String))
    End Sub

    Public Sub New(ByVal inParentFolders As List(Of Folder), ByVal inParentFolderIds As List(Of String))
        MyBase.New(inParentFolders, inParentFolderIds)
    End Sub
#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Reads and writes LibraryPath, so Path and LibraryPath always hold the same value; the
    ''' manager lookups below are keyed on it.
    ''' </summary>
    Public Overrides Property Path As String
        Get
            Return LibraryPath
        End Get
        Set(ByVal value As String)
            LibraryPath = value
        End Set
    End Property

    Public ReadOnly Property ContentRecord() As String
        Get
            Return ToXmlData()
        End Get
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Uses Shadows rather than Overrides, so this typed list is returned only when the call is
    ''' made through an ApplicationDoc reference.
    ''' </summary>
    Public Overridable Shadows Function GetDescendents() As List(Of ApplicationDoc)
        Return QueryDesigner.DataStorageService.DataStorageServiceManager.GetApplicationDocDescendents(Path)
    End Function

    Public Overridable Shadows Function GetChildren() As List(Of ApplicationDoc)
        Return QueryDesigner.DataStorageService.DataStorageServiceManager.GetApplicationDocs(Path)
    End Function

    ''' <summary>
    ''' Descendent documents are fetched first, then each document's editors of the given type are
    ''' appended in the order the documents arrive; with no descendents the result is an empty list.
    ''' </summary>
    Public Overrides Function GetDescendentsOfType(ByVal inEditorType As String) As System.Collections.Generic.List(Of Editor)
        Dim outEditors As New List(Of Editor)

        For Each applicationDoc As ApplicationDoc In GetDescendents()
            outEditors.AddRange(applicationDoc.GetEditorsByType(inEditorType))
        Next applicationDoc

        Return outEditors
    End Function

    Public Overrides Function GetDescendentsOfTypes(ByVal inEditorTypes() As String) As System.Collections.Generic.List(Of Editor)
        Dim outEditors As New List(Of Editor)

        For Each applicationDoc As ApplicationDoc In GetDescendents()
            outEditors.AddRange(applicationDoc.GetEditorsByTypes(inEditorTypes))
        Next applicationDoc

        Return outEditors
    End Function

    ''' <summary>
    ''' Here "children" means this document's own editors of that type, not its child documents.
    ''' </summary>
    Public Overrides Function GetChildrenOfType(ByVal inEditorType As String) As System.Collections.Generic.List(Of Editor)
        Return GetEditorsByType(inEditorType)
    End Function

    Public Overrides Function GetChildrenOfTypes(ByVal inEditorTypes() As String) As System.Collections.Generic.List(Of Editor)
        Return GetEditorsByTypes(inEditorTypes)
    End Function
#End Region

#Region "Serialize / Deserialized"
    Public Overrides Function ToXmlData() As String
        Dim outXmlString As New System.Text.StringBuilder
        ' Produces, for example, <ApplicationDoc xmlns = "QueryDesigner.DSS_Docs.ApplicationDoc"
        ' Version ="1"></ApplicationDoc>, with no inner content.
        outXmlString.AppendFormat("<ApplicationDoc xmlns = ""{0}"" Version =""{1}"">", "QueryDesigner.DSS_Docs.ApplicationDoc", 1)
        outXmlString.Append("</ApplicationDoc>")
        Return outXmlString.ToString
    End Function

    Public Sub FromXMLData()
        Dim outXmlData As New Xml.XmlDocument
    End Sub

    Public Function Clone() As ApplicationDoc
        ' The clone is constructed with this document's parent folders and ids before FromXMLData
        ' is called on it.
        Dim outClonedApplicationDoc As New ApplicationDoc(ParentFolders, ParentFolderIds)
        outClonedApplicationDoc.FromXMLData()
        Return outClonedApplicationDoc
    End Function
#End Region

End Class
#End Region
End Namespace
