''' <summary>
''' Represents a column
''' </summary>
''' <remarks></remarks>
<Serializable()>
Public Class HashFileStructure
    Implements System.Runtime.Serialization.ISerializable

    ''' <summary>
    ''' Fields start non-null. An empty Datatype falls to the Case Else branches, so its values
    ''' are handled as strings.
    ''' </summary>
    Public AliasColumnName As String = ""
    Public ActualColumnName As String = ""
    Public IsKey As Boolean = False
    Public Datatype As String = ""
    Public ColumnSize As Integer = 0
    Public ColumnDecs As Integer = 0

    Public Sub New()

    End Sub

    ' ISerializable requires this constructor
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal c As System.Runtime.Serialization.StreamingContext)
        ' Read the custom data here.

        Try
            ' Each field is read in its own Try, so a stream lacking one entry still loads,
            ' with that field at its default. GetString throws SerializationException for a
            ' missing name. These keys must match the names written in GetObjectData.
            AliasColumnName = info.GetString("AliasColumnName")
        Catch ex As Exception
            AliasColumnName = ""
        End Try

        Try
            ActualColumnName = info.GetString("ActualColumnName")
        Catch ex As Exception
            ActualColumnName = ""
        End Try

        Try
            IsKey = info.GetBoolean("IsKey")
        Catch ex As Exception
            IsKey = False
        End Try

        Try
            Datatype = info.GetString("Datatype")
        Catch ex As Exception
            Datatype = ""
        End Try

        Try
            ColumnSize = info.GetInt32("ColumnSize")
        Catch ex As Exception
            ColumnSize = 0
        End Try

        Try
            ColumnDecs = info.GetInt32("ColumnDecs")
        Catch ex As Exception
            ColumnDecs = 0
        End Try

    End Sub


    ' ISerializable requires this method
    Private Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        ' Add custom data.

        If AliasColumnName Is Nothing Then
            ' Null strings are written as "", so a round trip never yields Nothing for the
            ' name or type fields.
            info.AddValue("AliasColumnName", "")
        Else
            info.AddValue("AliasColumnName", AliasColumnName)
        End If

        If ActualColumnName Is Nothing Then
            info.AddValue("ActualColumnName", "")
        Else
            info.AddValue("ActualColumnName", ActualColumnName)
        End If

        ' IsKey, ColumnSize and ColumnDecs are value types, so IsNothing is never true for
        ' them and the field is always written as is.
        If IsNothing(IsKey) Then
            info.AddValue("IsKey", False)
        Else
            info.AddValue("IsKey", IsKey)
        End If

        If Datatype Is Nothing Then
            info.AddValue("Datatype", "")
        Else
            info.AddValue("Datatype", Datatype)
        End If

        If IsNothing(ColumnSize) Then
            info.AddValue("ColumnSize", 0)
        Else
            info.AddValue("ColumnSize", ColumnSize)
        End If

        If IsNothing(ColumnDecs) Then
            info.AddValue("ColumnDecs", 0)
        Else
            info.AddValue("ColumnDecs", ColumnDecs)
        End If

    End Sub

End Class


''' <summary>
''' Represents a layout
''' </summary>
''' <remarks></remarks>
<Serializable()>
Public Class EvvaRelFileStructure
    Inherits System.Collections.CollectionBase


    ''' <summary>
    ''' Add a File Structure element
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Add(ByVal Value As HashFileStructure) As HashFileStructure
        ' Element order sets the column order of rows built from this structure and the order
        ' of parts in BuildKey. Duplicate aliases are not checked.
        MyBase.InnerList.Add(Value)
        Return Value
    End Function

    ''' <summary>
    ''' Add a File Structure element
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Add(ByVal AliasColumnName As String, ByVal ActualColumnName As String, ByVal IsKey As Boolean, ByVal Datatype As String, ByVal ColumnSize As Integer, ByVal ColumnDecs As Integer) As HashFileStructure

        Dim str As HashFileStructure
        str = New HashFileStructure
        str.ActualColumnName = ActualColumnName
        str.AliasColumnName = AliasColumnName
        str.IsKey = IsKey
        str.ColumnDecs = ColumnDecs
        str.ColumnSize = ColumnSize
        str.Datatype = Datatype

        MyBase.InnerList.Add(str)
        Return str

    End Function

    ''' <summary>
    ''' Returns the number of file structure elements
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function StructureItemCount() As Integer
        Return MyBase.InnerList.Count
    End Function

    ''' <summary>
    ''' Locate a specific element in the collection
    ''' </summary>
    ''' <param name="idx"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public Property Item(ByVal idx As Integer) As HashFileStructure
        Get
            Return DirectCast(MyBase.InnerList.Item(idx), HashFileStructure)
        End Get
        Set(ByVal Value As HashFileStructure)
            MyBase.InnerList.Item(idx) = Value
        End Set
    End Property

    ''' <summary>
    ''' Locate by name a specific element in the collection
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ItemData(ByVal Index As String) As HashFileStructure

        ' With duplicate aliases the last match is returned, as in the row lookups.
        Dim i As Integer = -1
        Dim str As HashFileStructure = Nothing
        For Each str In MyBase.InnerList
            If str.AliasColumnName = Index Then
                i = MyBase.InnerList.IndexOf(str)
            End If
        Next
        If i < 0 Then
            Return Nothing
        End If
        str = DirectCast(MyBase.InnerList.Item(i), HashFileStructure)
        Return str

    End Function

    ''' <summary>
    ''' Find the index of a element in the collection
    ''' </summary>
    ''' <param name="str"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IndexOf(ByVal str As HashFileStructure) As Integer
        ' Matches by reference, since HashFileStructure does not override Equals, so a copy
        ' with the same fields gives -1.
        Dim i As Integer
        i = MyBase.InnerList.IndexOf(str)
        Return i
    End Function

    ''' <summary>
    ''' Locate by an instance of the same object a specific element in
    ''' the collection.
    ''' </summary>
    ''' <param name="str"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ItemData(ByVal str As HashFileStructure) As HashFileStructure
        ' Returns the stored instance. An element not in the list gives index -1, and Item
        ' then throws ArgumentOutOfRangeException.
        Dim i As Integer
        i = MyBase.InnerList.IndexOf(str)
        Return DirectCast(MyBase.InnerList.Item(i), HashFileStructure)
    End Function

    ''' <summary>
    ''' Remove a element from the list
    ''' </summary>
    ''' <param name="str"></param>
    ''' <remarks></remarks>
    Public Sub Remove(ByVal str As HashFileStructure)
        MyBase.InnerList.Remove(str)
    End Sub

    ''' <summary>
    ''' Remove a element by name from list
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <remarks></remarks>
    Public Function Remove(ByVal Index As String) As HashFileStructure
        ' The result is Nothing whether or not an element was removed. Columns already created
        ' in rows from this definition stay in those rows.
        Dim i As Integer = -1
        Dim str As HashFileStructure
        For Each str In MyBase.InnerList
            If str.AliasColumnName = Index Then
                i = MyBase.InnerList.IndexOf(str)
            End If
        Next
        If i < 0 Then
            Return Nothing
        End If
        str = DirectCast(MyBase.InnerList.Item(i), HashFileStructure)
        If Not str Is Nothing Then
            MyBase.InnerList.Remove(str)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Remove an element by index from the list
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <remarks></remarks>
    Public Sub Remove(ByVal Index As Integer)
        ' An index outside the list throws ArgumentOutOfRangeException. Removal is by
        ' reference, so a repeated instance is removed at its first position.
        Dim str As HashFileStructure
        str = DirectCast(MyBase.InnerList.Item(Index), HashFileStructure)
        If Not str Is Nothing Then
            MyBase.InnerList.Remove(str)
        End If
    End Sub


End Class
