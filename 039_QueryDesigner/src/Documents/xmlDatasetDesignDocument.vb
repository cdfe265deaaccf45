' Holds the saved state of a query design document and persists it through custom binary
' serialization. DatasetQueryCollection is a list of DatasetQuery objects that can be looked up by
' position, tag or alias, and Clone makes a deep copy by round-tripping it through a
' BinaryFormatter. xmlDatasetDesignDocument combines two such collections with join, parameter and
' list-of-values collections plus view and run settings. GetObjectData writes each of these under
' a string key, and the deserialization constructor reads them back one key at a time. Each read
' sits in its own Try, so a missing or unreadable entry falls back to a default while the other
' fields still load.
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports QueryDesigner.QueryDesignObjects

Namespace Documents
<Serializable()> _
Public Class DatasetQueryCollection
    Inherits System.Collections.CollectionBase

    ''' <summary>
    ''' The cast makes a value that is not a DatasetQuery throw InvalidCastException before anything
    ''' is inserted. Nothing passes the cast and is stored as an item.
    ''' </summary>
    Public Sub Add(ByVal Value As Object)
        InnerList.Add(CType(Value, DatasetQuery))
    End Sub


    ''' <summary>
    ''' Returns the same reference that was added, so a caller can create, add and keep the query in
    ''' one expression.
    ''' </summary>
    Public Function Add(ByVal Value As DatasetQuery) As DatasetQuery
        InnerList.Add(Value)

        Return Value
    End Function

    ''' <summary>
    ''' Every DatasetQuery in the copy is a new instance, so editing the clone leaves this
    ''' collection untouched. Serialize throws if any item, or anything it references, is not
    ''' serializable.
    ''' </summary>
    Public Function Clone() As DatasetQueryCollection
        Dim bf As New BinaryFormatter
        Dim ms As New MemoryStream
        bf.Serialize(ms, Me)
        ' Serialize leaves the stream positioned at its end, so it must be rewound before
        ' Deserialize can read from the start.
        ms.Seek(0, SeekOrigin.Begin)
        Return CType(bf.Deserialize(ms), DatasetQueryCollection)
    End Function

    Public Overloads Sub Clear()
        InnerList.Clear()
    End Sub

    ''' <summary>
    ''' Gives the same number as the inherited Count.
    ''' </summary>
    Public Function QueryCount() As Integer
        Return Me.InnerList.Count
    End Function

    ''' <summary>
    ''' An index outside 0 to Count-1 throws ArgumentOutOfRangeException from the underlying
    ''' ArrayList.
    ''' </summary>
    Default Public Property Item(ByVal idx As Integer) As DatasetQuery
        Get
            Return CType(InnerList(idx), DatasetQuery)
        End Get
        Set(ByVal Value As DatasetQuery)
            InnerList(idx) = Value
        End Set
    End Property

    Public Function ItemData(ByVal Index As String) As DatasetQuery
        Dim index1 As Integer = -1
        Dim st As DatasetQuery
        ' The loop does not stop at a match, so the last query with this tag wins. With no match,
        ' including an empty list, Nothing comes back.
        For Each st In InnerList
            ' The VB = operator on strings treats Nothing and "" as equal, so an empty Index
            ' matches a query whose Tag is Nothing.
            If st.Tag = Index Then
                index1 = InnerList.IndexOf(st)
            End If
        Next
        If index1 < 0 Then Return Nothing
        st = CType(InnerList(index1), DatasetQuery)
        Return st
    End Function

    Public Function ItemByAlias(ByVal AliasName As String) As DatasetQuery
        Dim index1 As Integer = -1
        Dim st As DatasetQuery
        ' Same rule as ItemData: the last alias match wins, and no match or an empty list gives
        ' Nothing.
        For Each st In InnerList
            If st.Alias = AliasName Then
                index1 = InnerList.IndexOf(st)
            End If
        Next
        If index1 < 0 Then Return Nothing
        st = CType(InnerList(index1), DatasetQuery)
        Return st
    End Function

    ''' <summary>
    ''' Returns the stored item at st's position. If st is not in the list, IndexOf gives -1 and the
    ''' indexer throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Function ItemData(ByVal st As DatasetQuery) As DatasetQuery
        Dim index As Integer
        index = InnerList.IndexOf(st)
        st = CType(InnerList(index), DatasetQuery)
        Return st
    End Function

    Function IndexOf(ByVal st As DatasetQuery) As Integer
        Return InnerList.IndexOf(st)
    End Function

    Sub Remove(ByVal st As DatasetQuery)
        InnerList.Remove(st)
    End Sub


    ''' <summary>
    ''' Matches by tag the same way ItemData does and removes only the last matching query. When
    ''' nothing matches, the list is left unchanged.
    ''' </summary>
    Public Sub Remove(ByVal index As String)
        Dim index1 As Integer = -1
        Dim st As DatasetQuery
        For Each st In InnerList
            If st.Tag = index Then
                index1 = InnerList.IndexOf(st)
            End If
        Next
        If index1 >= 0 Then
            st = CType(InnerList(index1), DatasetQuery)
            If st Is Nothing = False Then
                InnerList.RemoveAt(index1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' An out-of-range index throws inside the Try and is swallowed, so the call does nothing.
    ''' Remove(st) deletes the first item equal to the one found at Index.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        Try
            Dim st As DatasetQuery
            st = CType(InnerList(Index), DatasetQuery)
            If st Is Nothing = False Then
                InnerList.Remove(st)
            End If
        Catch ex As Exception

        End Try

    End Sub
End Class

''' <summary>
''' Because the class implements ISerializable, the formatter calls GetObjectData when writing and
''' the (info, context) constructor when reading, instead of copying fields itself.
''' </summary>
<Serializable()> Public Class xmlDatasetDesignDocument
    Implements ISerializable

    Public DatasetArray As DatasetQueryCollection
    Public ConnectionArray As JoinObjects
    Public Parameters As BSParametersCollection
    Public LOVQueries As QueryDocuments

    Public LocalLOVQueries As DatasetQueryCollection     'temporaryily needed for backward functionality

    Public DatasetKeyIndex As Long
    Public m_FileName As String
    Public m_DesignName As String
    Public m_GridSize As Integer
    Public m_LineButtonStatus As Boolean
    Public m_SmallLargeIconFlag As DatasetDocument.IconSize
    Public m_ValtaTecOfficeQueryType As DatasetDocument.ValtaTecOfficeQueryTypes
    Public m_Id As Integer
    Public m_BuildPivotTable As Boolean
    Public m_RunViaZENTAVIO As Boolean
    Public m_Description As String
    Public m_DownloadZENTAVIOLog As Boolean
    ''' <summary>
    ''' These four defaults match the fallbacks used in the deserialization constructor. A stream
    ''' without those keys therefore loads with the same values as a freshly created document.
    ''' </summary>
    Sub New()
        m_BuildPivotTable = True
        m_RunViaZENTAVIO = True
        m_DownloadZENTAVIOLog = True
        m_Description = ""
    End Sub

    ''' <summary>
    ''' info.GetValue throws when a key is absent or cannot be converted, and the Catch assigns a
    ''' default. A stream lacking any of these keys still loads, for example one where m_Description
    ''' is missing comes back as "".
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

        Try
            ' The object created here is replaced whenever GetValue succeeds, and the Catch builds
            ' a fresh one on failure. A value stored as Nothing is read back as Nothing, not as an
            ' empty collection.
            DatasetArray = New DatasetQueryCollection
            DatasetArray = CType(info.GetValue("DatasetArray", GetType(DatasetQueryCollection)), DatasetQueryCollection)
        Catch ex As Exception
            DatasetArray = New DatasetQueryCollection
        End Try

        Try
            ConnectionArray = New JoinObjects
            ConnectionArray = CType(info.GetValue("ConnectionArray", GetType(JoinObjects)), JoinObjects)
        Catch ex As Exception
            ConnectionArray = New JoinObjects
        End Try

        Try
            Parameters = New BSParametersCollection
            Parameters = CType(info.GetValue("Parameters", GetType(BSParametersCollection)), BSParametersCollection)
        Catch ex As Exception
            Parameters = New BSParametersCollection
        End Try

        Try
            LOVQueries = New QueryDocuments
            LOVQueries = CType(info.GetValue("LOVQueries", GetType(QueryDocuments)), QueryDocuments)
        Catch ex As Exception
            LOVQueries = New QueryDocuments
        End Try

        Try
            DatasetKeyIndex = CType(info.GetValue("DatasetKeyIndex", GetType(Long)), Long)
        Catch ex As Exception
            DatasetKeyIndex = 0
        End Try

        Try
            m_FileName = CType(info.GetValue("m_FileName", GetType(String)), String)
        Catch ex As Exception
            m_FileName = Nothing
        End Try

        Try
            m_DesignName = CType(info.GetValue("m_DesignName", GetType(String)), String)
        Catch ex As Exception
            m_DesignName = Nothing
        End Try

        Try
            ' The enum fields are written as Integer by CInt in GetObjectData and are read back as
            ' Integer before the conversion. An integer with no matching enum member still
            ' converts without error.
            m_SmallLargeIconFlag = CType(CType(info.GetValue("m_SmallLargeIconFlag", GetType(Integer)), Integer), DatasetDocument.IconSize)
        Catch ex As Exception
            m_SmallLargeIconFlag = DatasetDocument.IconSize.LargeIcons
        End Try

        Try
            m_GridSize = CType(info.GetValue("m_GridSize", GetType(Integer)), Integer)
        Catch ex As Exception
            m_GridSize = 0
        End Try

        Try
            m_LineButtonStatus = CType(info.GetValue("m_LineButtonStatus", GetType(Boolean)), Boolean)
        Catch ex As Exception
            m_LineButtonStatus = False
        End Try
        Try
            LocalLOVQueries = New DatasetQueryCollection
            LocalLOVQueries = CType(info.GetValue("LocalLOVQueries", GetType(DatasetQueryCollection)), DatasetQueryCollection)
        Catch ex As Exception
            LocalLOVQueries = New DatasetQueryCollection
        End Try

        Try
            m_ValtaTecOfficeQueryType = CType(CType(info.GetValue("m_ValtaTecOfficeQueryType", GetType(Integer)), Integer), DatasetDocument.ValtaTecOfficeQueryTypes)
        Catch ex As Exception
            m_ValtaTecOfficeQueryType = DatasetDocument.ValtaTecOfficeQueryTypes.NotApplicable
        End Try

        Try
            m_Id = CType(info.GetValue("m_Id", GetType(Integer)), Integer)
        Catch ex As Exception
            m_Id = 0
        End Try

        Try
            m_BuildPivotTable = CType(info.GetValue("m_BuildPivotTable", GetType(Boolean)), Boolean)
        Catch ex As Exception
            m_BuildPivotTable = True
        End Try

        Try
            m_RunViaZENTAVIO = CType(info.GetValue("m_RunViaZENTAVIO", GetType(Boolean)), Boolean)
        Catch ex As Exception
            m_RunViaZENTAVIO = True
        End Try

        Try
            m_Description = CType(info.GetValue("m_Description", GetType(String)), String)
        Catch ex As Exception
            m_Description = ""
        End Try
        Try
            m_DownloadZENTAVIOLog = CType(info.GetValue("m_DownloadZENTAVIOLog", GetType(Boolean)), Boolean)
        Catch ex As Exception
            m_DownloadZENTAVIOLog = True
        End Try
    End Sub

    ''' <summary>
    ''' Each key string must match the one read in the constructor exactly, or that field silently
    ''' falls back to its default on load. The order of the AddValue calls does not matter, because
    ''' values are read by name.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData

        ' Nested collections are written as whole objects, so their own types must be serializable
        ' for this document to save.
        info.AddValue("DatasetArray", DatasetArray)
        info.AddValue("ConnectionArray", ConnectionArray)
        info.AddValue("Parameters", Parameters)
        info.AddValue("LOVQueries", LOVQueries)
        info.AddValue("DatasetKeyIndex", DatasetKeyIndex)
        info.AddValue("m_FileName", m_FileName)
        info.AddValue("m_DesignName", m_DesignName)
        info.AddValue("m_SmallLargeIconFlag", CInt(m_SmallLargeIconFlag))
        info.AddValue("m_GridSize", m_GridSize)
        info.AddValue("m_LineButtonStatus", m_LineButtonStatus)
        info.AddValue("LocalLOVQueries", LocalLOVQueries)
        info.AddValue("m_ValtaTecOfficeQueryType", CInt(m_ValtaTecOfficeQueryType))
        info.AddValue("m_Id", m_Id)
        info.AddValue("m_BuildPivotTable", m_BuildPivotTable)
        info.AddValue("m_RunViaZENTAVIO", m_RunViaZENTAVIO)
        info.AddValue("m_Description", m_Description)
        info.AddValue("m_DownloadZENTAVIOLog", m_DownloadZENTAVIOLog)
    End Sub
End Class
End Namespace
