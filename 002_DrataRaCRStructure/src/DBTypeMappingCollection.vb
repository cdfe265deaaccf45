' Keeps DBTypeMapping entries in an untyped inner list and answers lookups by database name and
' VIS type. The VIS-type lookup and GetTypes return new DBTypeMapping copies built from four
' properties, so changing a result leaves the stored entry as it was. Item, ItemData and the index
' searches work on the stored instances. GetDatabaseList reduces the entries to the distinct
' database names.
Option Explicit On 
Option Strict On

#Region " DBTypeMappingCollection Collection "

<Serializable(), System.Xml.Serialization.XmlInclude(GetType(DBTypeMapping))> _
Public Class DBTypeMappingCollection
    Inherits CollectionBase

    ''' <summary>
    ''' The cast throws InvalidCastException when Value is not a DBTypeMapping, so other objects are
    ''' never stored.
    ''' </summary>
    Public Sub Add(ByVal Value As Object)
        InnerList.Add(CType(Value, DBTypeMapping))
    End Sub

    ''' <summary>
    ''' Returns the same instance it stored, so the caller can keep working on that entry.
    ''' </summary>
    Public Function Add(ByVal Value As DBTypeMapping) As DBTypeMapping
        InnerList.Add(Value)
        Return Value
    End Function

    Public Function DBTypesCount() As Integer
        Return InnerList.Count
    End Function

    Default Public Property Item(ByVal idx As Integer) As DBTypeMapping
        Get
            Return CType(InnerList(idx), DBTypeMapping)
        End Get
        Set(ByVal Value As DBTypeMapping)
            InnerList(idx) = Value
        End Set
    End Property

    ''' <summary>
    ''' Gives back the stored element that the list's equality check matches to t, not necessarily t
    ''' itself.
    ''' </summary>
    Public Function ItemData(ByVal t As DBTypeMapping) As DBTypeMapping
        Dim i As Integer = InnerList.IndexOf(t)
        Return CType(InnerList.Item(i), DBTypeMapping)
    End Function

    Public Function IndexOf(ByVal t As DBTypeMapping) As Integer
        Return InnerList.IndexOf(t)
    End Function

    ''' <summary>
    ''' Finds the first entry whose database name and VIS type both match, or -1 when none does.
    ''' </summary>
    Public Function IndexOf(ByVal sDBName As String, ByVal sVISType As String) As Integer
        Dim sCurrent As DBTypeMapping
        Dim iCurrent As Integer = -1
        For Each sCurrent In InnerList
            If sCurrent.DatabaseName = sDBName And _
            sCurrent.VISType = sVISType Then
                iCurrent = InnerList.IndexOf(sCurrent)
                Exit For
            End If

        Next
        Return iCurrent
    End Function

    ''' <summary>
    ''' Despite the name, this returns a copy of the first entry with this VIS type, or Nothing when
    ''' none matches.
    ''' </summary>
    Public Function IndexOf(ByVal sVISType As String) As DBTypeMapping
        Dim iCurrent As Integer = -1
        Dim returnT As DBTypeMapping = Nothing
        Dim workT As DBTypeMapping
        For Each workT In InnerList
            If workT.VISType = sVISType Then
                returnT = Nothing
                returnT = New DBTypeMapping
                returnT.DatabaseName = workT.DatabaseName
                returnT.DBType = workT.DBType
                returnT.IncludeSizing = workT.IncludeSizing
                returnT.VISType = workT.VISType

                Exit For
            End If
        Next
        Return returnT

    End Function

    ''' <summary>
    ''' An unmatched name yields an empty collection, not Nothing.
    ''' </summary>
    Public Function GetTypes(ByVal sDBName As String) As DBTypeMappingCollection
        Dim sSearch As New DBTypeMappingCollection
        Dim iCurrent As Integer = -1
        For Each dbt As DBTypeMapping In InnerList
            If dbt.DatabaseName = sDBName Then

                Dim returnT As DBTypeMapping = Nothing
                returnT = New DBTypeMapping
                returnT.DatabaseName = dbt.DatabaseName
                returnT.DBType = dbt.DBType
                returnT.IncludeSizing = dbt.IncludeSizing
                returnT.VISType = dbt.VISType
                sSearch.Add(returnT)
            End If

        Next
        Return sSearch

    End Function
    Public Function GetDatabaseList() As Hashtable
        Dim dbs As New Hashtable
        Dim iCurrent As Integer = -1
        For Each dbt As DBTypeMapping In InnerList

            ' Hashtable.Add throws on a repeated or Nothing key; swallowing it keeps each name
            ' once and drops Nothing names.
            Try
                dbs.Add(dbt.DatabaseName, dbt.DatabaseName)
            Catch ex As Exception
            End Try

        Next
        Return dbs
    End Function


    Public Sub Remove(ByVal t As DBTypeMapping)
        InnerList.Remove(t)
    End Sub

    Public Sub Remove(ByVal Index As Integer)
        ' Out-of-range indexes throw here; removing by value then takes out the first equal
        ' element.
        Dim t As DBTypeMapping = CType(InnerList.Item(Index), DBTypeMapping)
        If Not t Is Nothing Then
            InnerList.Remove(t)
        End If
    End Sub


End Class


#End Region
