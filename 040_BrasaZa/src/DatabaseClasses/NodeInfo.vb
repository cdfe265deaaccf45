Namespace DatabaseClasses
''' <summary>
''' One favourite table of the database tree (DBTreeView): the section, connection-type, server and
''' catalog node texts it sits under, and its TableObject. Saved to DBFavorites.xml/RPFavorites.xml.
''' </summary>
<Serializable()> _
Public Class NodeInfo
    Public Section As String = ""
    Public ConnectionType As String = ""
    Public Server As String = ""
    Public Catalog As String = ""
    Public TableObj As TableObject
End Class

<Serializable()> _
Public Class NodeInfoCollection
    Inherits CollectionBase

    Public Function Add(ByVal Value As NodeInfo) As NodeInfo
        InnerList.Add(Value)
        Return Value
    End Function

    Default Public ReadOnly Property Item(ByVal idx As Integer) As NodeInfo
        Get
            Return CType(InnerList.Item(idx), NodeInfo)
        End Get
    End Property
End Class
End Namespace
