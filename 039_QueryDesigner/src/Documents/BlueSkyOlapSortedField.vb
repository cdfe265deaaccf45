' Defines a serializable sort entry, holding a sort field, the field it applies to, a direction
' string and a SortConditions object, and a CollectionBase list of such entries. Entries come
' either from the constructors or from .NET custom serialization, which reads and writes the four
' values under fixed key names. The collection finds and removes entries by SortField, and when
' several entries share a SortField, those lookups settle on the last match. Clone rebuilds each
' entry through the four-argument constructor and gives every copy its own cloned SortConditions.
#Region "System NameSpaces"
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Imports QueryDesigner.QueryDesignObjects
Imports QueryDesigner.QueryDesignObjects.Reporting

#End Region

Namespace Documents

    <Serializable()> _
    Public Class BlueSkyOlapSortedField
        Implements ISerializable

#Region " Local Variables "
        Private m_SortField As String                           ' Sort ID field
        Private m_SortFieldAppliedTo As String                  ' Sort name field
        Private m_Direction As String                           ' Sort Direction
        Private m_SortConditions As SortConditions
#End Region

#Region " New / Inialization "
        Public Sub New()
            m_SortField = ""
            m_SortFieldAppliedTo = ""
            ' A parameterless entry defaults to "Descending" with empty field strings and an empty
            ' SortConditions.
            m_Direction = "Descending"
            m_SortConditions = New SortConditions()
        End Sub
        Public Sub New(ByVal Field As String, _
                       ByVal FieldAppliedTo As String, _
                       ByVal SortDirection As String, _
                       ByVal Conditions As SortConditions)
            m_SortField = Field
            m_SortFieldAppliedTo = FieldAppliedTo
            m_Direction = SortDirection
            ' Conditions is stored exactly as passed in, so Clone in the collection passes a
            ' cloned instance to keep copies apart.
            m_SortConditions = Conditions
        End Sub
#End Region

#Region " Serialization / Deserialization "
        ''' <summary>
        ''' Called by the formatter when deserializing; each value is read in its own Try, so a
        ''' missing or mismatched key leaves only that field as Nothing rather than the "" or
        ''' "Descending" defaults of New().
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            'Desirializing
            Try
                Me.m_SortField = CType(info.GetValue("m_SortField", GetType(System.String)), String)
            Catch e As Exception
                m_SortField = Nothing
            End Try

            Try
                Me.m_SortFieldAppliedTo = CType(info.GetValue("m_SortFieldAppliedTo", GetType(System.String)), String)
            Catch e As Exception
                m_SortFieldAppliedTo = Nothing
            End Try

            Try
                Me.m_Direction = CType(info.GetValue("m_Direction", GetType(System.String)), String)
            Catch e As Exception
                m_Direction = Nothing
            End Try

            ' If reading fails, m_SortConditions ends as Nothing, not as an empty SortConditions.
            Try
                m_SortConditions = New SortConditions
                Me.m_SortConditions = CType(info.GetValue("m_SortConditions", GetType(SortConditions)), SortConditions)
            Catch e As Exception
                m_SortConditions = Nothing
            End Try
        End Sub
        ''' <summary>
        ''' The key strings here must match those read in the deserializing constructor, or that
        ''' field comes back as Nothing.
        ''' </summary>
        Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
            'Serializing
            info.AddValue("m_SortField", m_SortField)
            info.AddValue("m_SortFieldAppliedTo", m_SortFieldAppliedTo)
            info.AddValue("m_Direction", m_Direction)
            info.AddValue("m_SortConditions", m_SortConditions)
        End Sub
#End Region

#Region " Properties "
        Public Property SortField() As String
            Get
                Return m_SortField
            End Get
            Set(ByVal value As String)
                m_SortField = value
            End Set
        End Property
        Public Property SortFieldAppliedTo() As String
            Get
                Return m_SortFieldAppliedTo
            End Get
            Set(ByVal value As String)
                m_SortFieldAppliedTo = value
            End Set
        End Property
        Public Property Direction() As String
            Get
                Return m_Direction
            End Get
            Set(ByVal value As String)
                m_Direction = value
            End Set
        End Property
        Public Property SortConditions() As SortConditions
            Get
                Return m_SortConditions
            End Get
            Set(ByVal value As SortConditions)
                m_SortConditions = value
            End Set
        End Property
#End Region

    End Class

#Region "Sorted Fields Class"

    ''' <summary>
    ''' XmlInclude tells XmlSerializer about the element type held in this untyped list.
    ''' </summary>
    <Serializable()> <XmlInclude(GetType(BlueSkyOlapSortedField))> _
    Public Class BlueSkyOlapSortedFields
        Inherits CollectionBase

#Region " New "
        Public Sub New()
            MyBase.New()
        End Sub
#End Region

#Region " Collection Methods "
        ''' <summary>
        ''' The Object overload casts first, so a value of another type throws InvalidCastException,
        ''' while Nothing is added as Nothing.
        ''' </summary>
        Public Sub Add(ByVal Value As Object)
            Me.InnerList.Add(CType(Value, BlueSkyOlapSortedField))
        End Sub
        ''' <summary>
        ''' Returns the same instance it added, so callers can keep working with it.
        ''' </summary>
        Public Function Add(ByVal Value As BlueSkyOlapSortedField) As BlueSkyOlapSortedField
            Me.InnerList.Add(Value)
            Return Value
        End Function
        Public Function Clone() As BlueSkyOlapSortedFields
            Dim ret As New BlueSkyOlapSortedFields
            Dim cloneItem As BlueSkyOlapSortedField
            For Each item As BlueSkyOlapSortedField In Me.InnerList
                cloneItem = New BlueSkyOlapSortedField(item.SortField, item.SortFieldAppliedTo, item.Direction, item.SortConditions.Clone)
                ret.Add(cloneItem)
            Next
            Return ret
        End Function
        ''' <summary>
        ''' Gives the same number as the inherited Count.
        ''' </summary>
        Public Function SortCount() As Integer
            Return Me.InnerList.Count
        End Function

        Default Public Property Item(ByVal idx As Integer) As BlueSkyOlapSortedField
            Get
                Return CType(Me.InnerList(idx), BlueSkyOlapSortedField)
            End Get
            Set(ByVal Value As BlueSkyOlapSortedField)
                Me.InnerList(idx) = Value
            End Set
        End Property
        ''' <summary>
        ''' Scans the whole list and keeps the last match, so for SortFields "A", "B", "A" a search
        ''' for "A" gives index 2; no match returns Nothing. VB string "=" treats Nothing and "" as
        ''' equal, so "" also finds entries whose SortField is Nothing.
        ''' </summary>
        Public Function ItemData(ByVal FieldName As String) As BlueSkyOlapSortedField
            Dim idx As Integer = -1
            For Each item As BlueSkyOlapSortedField In Me.InnerList
                If item.SortField = FieldName Then
                    idx = Me.InnerList.IndexOf(item)
                End If
            Next
            Dim ret As BlueSkyOlapSortedField = Nothing
            If idx >= 0 Then
                ret = CType(Me.InnerList(idx), BlueSkyOlapSortedField)
            End If
            Return ret
        End Function

        ''' <summary>
        ''' When so is not in the list, IndexOf gives -1 and the indexer throws
        ''' ArgumentOutOfRangeException instead of returning Nothing.
        ''' </summary>
        Public Function ItemData(ByVal so As BlueSkyOlapSortedField) As BlueSkyOlapSortedField
            Dim idx As Integer = Me.InnerList.IndexOf(so)
            Return CType(Me.InnerList(idx), BlueSkyOlapSortedField)
        End Function
        Public Function IndexOf(ByVal so As BlueSkyOlapSortedField) As Integer
            Return Me.InnerList.IndexOf(so)
        End Function
        Public Sub Remove(ByVal so As BlueSkyOlapSortedField)
            Me.InnerList.Remove(so)
        End Sub
        ''' <summary>
        ''' Uses the same last-match search as ItemData by name; nothing happens when no SortField
        ''' matches.
        ''' </summary>
        Public Sub Remove(ByVal FieldName As String)
            Dim ret As BlueSkyOlapSortedField = Nothing
            Dim idx As Integer = -1
            For Each item As BlueSkyOlapSortedField In Me.InnerList
                If item.SortField = FieldName Then
                    idx = Me.InnerList.IndexOf(item)
                End If
            Next
            If idx >= 0 Then
                ret = CType(Me.InnerList(idx), BlueSkyOlapSortedField)
            End If
            If Not ret Is Nothing Then
                Me.InnerList.Remove(ret)
            End If
        End Sub
        ''' <summary>
        ''' An out-of-range Index throws in the indexer before the Nothing check is reached.
        ''' </summary>
        Public Sub Remove(ByVal Index As Integer)
            ' Check to see if there is an item at the supplied index. 
            Dim item As BlueSkyOlapSortedField = CType(Me.InnerList(Index), BlueSkyOlapSortedField)
            If Not IsNothing(item) Then
                ' Remove drops the first element equal to item, so if the same instance sits at
                ' indexes 0 and 2, Remove(2) takes out index 0.
                Me.InnerList.Remove(item)
            End If
        End Sub
#End Region

    End Class


#End Region  ' Sorted Fields Class
End Namespace
