Imports System.Runtime.Serialization

Namespace Documents

    ''' <summary>
	''' Represents a FieldName with a specific Value
	''' </summary>
	''' <remarks>Used for secondary context; i.e. Associated with a Sort.Ordinal value, it contains the FieldName/Value
	''' combinations that represent a specific secondary context in the sort.
	''' A record that represents context will place each of it's SortConditions in a collection in SortObject, thus
	''' enabling refresh to not refresh with the context conditions when a user clicks on another branch.
	''' Contextual branches are used to denote selected branches in a sort whereas non-contextual branches are only
	''' expanded and not selected.
	''' Primary context is determined by the node that is selected (maybe Sort_1 = "Year = 2003").
	''' Context then, is actually the root node and child nodes that are selected (contextual).</remarks>
	<Serializable()> _
	Public Class SortCondition : Implements ISerializable

        Private m_FieldName As String = Nothing
        Private m_Value As Object = Nothing

#Region "Constructor"
        Sub New()

		End Sub
        Sub New(ByVal sFieldName As String, ByVal oValue As Object)

            m_FieldName = sFieldName
            m_Value = oValue

        End Sub

#End Region

#Region "ISerialize"
        ''' <summary>
        ''' Called to deserialize this object
        ''' </summary>
        ''' <param name="info"></param>
        ''' <param name="context"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal info As SerializationInfo, _
                       ByVal context As StreamingContext)

            ' Each entry is read in its own Try, so a stream missing one key still restores the
            ' other.
            Try
                m_FieldName = CType(info.GetValue("m_FieldName", GetType(String)), String)
            Catch ex As Exception
                m_FieldName = Nothing ' Column name in the coltypes table; i.e. HLO_I
            End Try
            Try
                m_Value = info.GetValue("m_Value", GetType(Object))
            Catch ex As Exception
                m_Value = Nothing
            End Try

        End Sub

		''' <summary>
		''' Called to serialize this object
		''' </summary>
		''' <param name="info"></param>
		''' <param name="context"></param>
		''' <remarks></remarks>
		Public Sub GetObjectData(ByVal info As SerializationInfo, _
								 ByVal context As StreamingContext) Implements ISerializable.GetObjectData

            ' These key strings must stay identical to the ones read in the deserializing
            ' constructor.
            info.AddValue("m_FieldName", m_FieldName)
            info.AddValue("m_Value", m_Value)

        End Sub
#End Region

#Region "Properties"
        Property FieldName() As String
            Get
                Return m_FieldName
            End Get
            Set(ByVal Value As String)
                m_FieldName = Value
            End Set
        End Property
        Property Value() As Object
            Get
                Return m_Value
            End Get
            Set(ByVal Value As Object)
                m_Value = Value
            End Set
        End Property


#End Region

    End Class

#Region "sortConditions"

    ''' <summary>
    ''' A class that represents a collection of contextual sort conditions
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    <Xml.Serialization.XmlInclude(GetType(SortCondition))> _
    Public Class SortConditions : Inherits CollectionBase

        ''' <summary>
        ''' Add a node to the collection
        ''' </summary>
        ''' <param name="Value"></param>
        ''' <remarks></remarks>
        Sub Add(ByVal Value As Object)
            ' The cast throws InvalidCastException for anything that is not a SortCondition, so
            ' this overload stores only SortCondition items or Nothing. Writing through InnerList
            ' skips the CollectionBase OnInsert and OnValidate hooks.
            Me.InnerList.Add(CType(Value, SortCondition))
        End Sub
        ''' <summary>
        ''' This returns the same instance it stored, so the caller can keep editing it in place.
        ''' </summary>
        Function Add(ByVal Value As SortCondition) As SortCondition
            Me.InnerList.Add(Value)
            Return Value
        End Function
        ''' <summary>
        ''' Each entry becomes a new SortCondition, so the two lists can be edited independently.
        ''' Value is passed on by reference, so a mutable object in Value is shared with the
        ''' original. Every entry must be non-Nothing, or reading FieldName throws
        ''' NullReferenceException.
        ''' </summary>
        Function Clone() As SortConditions
            Dim lcSortConditions As SortCondition
            Dim lcSortCondition As SortCondition
            Dim fc As SortConditions
            fc = New SortConditions
            For Each lcSortCondition In Me.InnerList
                lcSortConditions = New SortCondition(lcSortCondition.FieldName, lcSortCondition.Value)
                fc.Add(lcSortConditions)
            Next
            Return fc
        End Function
        ''' <summary>
        ''' This gives the same value as the inherited Count.
        ''' </summary>
        Function SortConditionsCount() As Integer
            'returns the count of items in the list
            Return InnerList.Count()
        End Function
        ''' <summary>
        ''' Returns the item at the index position
        ''' </summary>
        ''' <param name="idx"></param>
        ''' <value></value>
        ''' <returns>A sortCondition object</returns>
        ''' <remarks></remarks>
        Default Property Item(ByVal idx As Integer) As SortCondition
            Get
                ' An idx outside 0 to Count - 1 throws ArgumentOutOfRangeException.
                Return CType(Me.InnerList(idx), SortCondition)
            End Get
            Set(ByVal Value As SortCondition)
                Me.InnerList(idx) = Value
            End Set
        End Property
        ''' <summary>
        ''' Returns an item data based on the FieldName value
        ''' </summary>
        ''' <param name="FieldName"></param>
        ''' <returns>A sortCondition object</returns>
        ''' <remarks></remarks>
        Function ItemData(ByVal FieldName As String) As SortCondition
            ' The loop does not stop at the first match, so when field names repeat the last match
            ' is returned. VB String = treats Nothing and an empty string as equal.
            Dim tIdx As Integer = -1
            Dim obj As SortCondition = Nothing
            For Each obj In Me.InnerList
                Dim ltGrid As SortCondition = obj
                If ltGrid.FieldName = FieldName Then
                    tIdx = InnerList.IndexOf(obj)
                End If
            Next
            If tIdx = -1 Then Return Nothing
            obj = CType(Me.InnerList(tIdx), SortCondition)
            Return obj
        End Function

        ''' <summary>
        ''' Returns the item data for a given SortCondition object
        ''' </summary>
        ''' <param name="so"></param>
        ''' <returns>A sortCondition object</returns>
        ''' <remarks></remarks>

        Function ItemData(ByVal so As SortCondition) As SortCondition
            ' Equals is not overridden, so IndexOf matches by reference. When so is in the list
            ' the result is so itself. When it is absent, IndexOf gives -1 and the indexer throws
            ' ArgumentOutOfRangeException.
            Dim tIdx As Integer = Me.InnerList.IndexOf(so)
            Return CType(Me.InnerList(tIdx), SortCondition)
        End Function
        ''' <summary>
        ''' Returns the index of the SortCondition object in the collection
        ''' </summary>
        ''' <param name="so"></param>
        ''' <returns>An integer value</returns>
        ''' <remarks></remarks>
        Function IndexOf(ByVal so As SortCondition) As Integer
            'returns the index to the list object
            ' The result is -1 when so is not in the collection.
            Return Me.InnerList.IndexOf(so)
        End Function
        ''' <summary>
        ''' Removes a SortCondition object from the collection
        ''' </summary>
        ''' <param name="so">A SortCondition</param>
        ''' <remarks></remarks>
        Sub Remove(ByVal so As SortCondition)
            'removes the item from the list
            Me.InnerList.Remove(so)
        End Sub
        ''' <summary>
        ''' The match works as in ItemData: the last condition with a matching field name is
        ''' removed, and only that one even when several match.
        ''' </summary>
        Sub Remove(ByVal FieldName As String)
            Dim tIdx As Integer = -1
            Dim ltGrid As SortCondition
            For Each ltGrid In Me.InnerList
                If ltGrid.FieldName = FieldName Then
                    tIdx = InnerList.IndexOf(ltGrid)
                End If
            Next
            If tIdx = -1 Then Exit Sub
            Dim obj As SortCondition
            obj = CType(Me.InnerList(tIdx), SortCondition)
            If Not obj Is Nothing Then
                Me.InnerList.Remove(obj)
            End If
        End Sub
        Sub Remove(ByVal Index As Integer)
            Dim obj As SortCondition
            ' InnerList.Remove drops the first reference-equal occurrence. If one instance sits at
            ' two positions, the earlier one goes, which is not necessarily the one at Index. An
            ' Index outside 0 to Count - 1 throws ArgumentOutOfRangeException.
            obj = CType(Me.InnerList(Index), SortCondition)
            If Not obj Is Nothing Then
                Me.InnerList.Remove(obj)
            End If
        End Sub

    End Class
#End Region

    ''' <summary>
    ''' Represents a SortObject, which contains information relative to a single Sort component
    ''' </summary>
    ''' <remarks>Each SortObject is placed into an ArrayList in ItemsData of the DefaultConditionDO</remarks>
    <Serializable()> _
    Public Class SortObject : Implements ISerializable

        Private m_NodeText As String = Nothing ' Column name in the coltypes table; i.e. HLO_I
        Private m_SortDirection As String = "ASC"
        '** DO NOT TOUCH m_Tag, ever!! Used to distinguish unique SortObject throughout the STUDY
        Private m_NodeTag As Object = Nothing ' ColumnText in the coltypes table; i.e. HOSPITAL IDENTIFIER
        Private m_NodeImageIndex As Integer = -1
        Private m_Ordinal As Integer = 0

        Sub New()

        End Sub
#Region "ISerialize"
        ''' <summary>
        ''' Called to deserialize this object
        ''' </summary>
        ''' <param name="info"></param>
        ''' <param name="context"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal info As SerializationInfo, _
                       ByVal context As StreamingContext)

            ' Each entry is read in its own Try so that a missing key falls back to a default
            ' without losing the others. m_NodeText falls back to an empty string, although a new
            ' object starts with Nothing.
            Try
				m_NodeText = CType(info.GetValue("m_NodeText", GetType(String)), String)
            Catch ex As Exception
				m_NodeText = ""
			End Try
			Try
				m_SortDirection = CType(info.GetValue("m_SortDirection", GetType(String)), String)
			Catch ex As Exception
				m_SortDirection = "ASC"
			End Try
            Try
                ' The object held in NodeTag is serialized along with this object, so it must be
                ' of a serializable type.
                m_NodeTag = info.GetValue("m_NodeTag", GetType(Object))
            Catch ex As Exception
                m_NodeTag = Nothing
            End Try
            Try
                m_NodeImageIndex = info.GetValue("m_NodeImageIndex", GetType(Integer))
            Catch ex As Exception
                m_NodeImageIndex = -1
            End Try
            Try
                m_Ordinal = info.GetValue("m_Ordinal", GetType(Integer))
            Catch ex As Exception
                m_Ordinal = 0
            End Try

        End Sub

        ''' <summary>
        ''' Called to serialize this object
        ''' </summary>
        ''' <param name="info"></param>
        ''' <param name="context"></param>
        ''' <remarks></remarks>
        Public Sub GetObjectData(ByVal info As SerializationInfo, _
                                 ByVal context As StreamingContext) Implements ISerializable.GetObjectData

			' These key strings must stay identical to the ones read in the deserializing
			' constructor.
			info.AddValue("m_NodeText", m_NodeText)
			info.AddValue("m_SortDirection", m_SortDirection)
			info.AddValue("m_NodeTag", m_NodeTag)
			info.AddValue("m_NodeImageIndex", m_NodeImageIndex)
            info.AddValue("m_Ordinal", m_Ordinal)

        End Sub
#End Region

#Region "Properties"
        Public Property NodeText() As String
            Get
                Return m_NodeText
            End Get
            Set(ByVal Value As String)
                m_NodeText = Value
            End Set
        End Property
		Public Property SortDirection() As String
			Get
				Return m_SortDirection
			End Get
			Set(ByVal Value As String)
				m_SortDirection = Value
			End Set
		End Property
        Public Property NodeTag() As Object
            Get
                Return m_NodeTag
            End Get
            Set(ByVal Value As Object)
                m_NodeTag = Value
            End Set
        End Property
        Public Property NodeImageIndex() As Integer
            Get
                Return m_NodeImageIndex
            End Get
            Set(ByVal Value As Integer)
                m_NodeImageIndex = Value
            End Set
        End Property
        Public Property Ordinal() As Integer
            Get
                Return m_Ordinal
            End Get
            Set(ByVal Value As Integer)
                m_Ordinal = Value
            End Set
        End Property
#End Region

    End Class

#Region "SortObjects"

    ''' <summary>
    ''' A class that represents a collection of sort objects
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    <Xml.Serialization.XmlInclude(GetType(SortObject))> _
    Public Class SortObjects : Inherits CollectionBase

        ''' <summary>
        ''' Add a node to the collection
        ''' </summary>
        ''' <param name="Value"></param>
        ''' <remarks></remarks>

        Sub Add(ByVal Value As Object)
            Me.InnerList.Add(CType(Value, SortObject))
        End Sub
        Function Add(ByVal Value As SortObject) As SortObject
            Me.InnerList.Add(Value)
            Return Value
        End Function
        Function Clone() As SortObjects
            Dim sos As New SortObjects
            Dim so As SortObject
            Dim soCopy As SortObject
            For Each so In Me.InnerList
                ' The copy is reset on each pass so a Nothing entry is copied as Nothing, which
                ' keeps the indexes in the clone aligned with the original.
                soCopy = Nothing
                If Not so Is Nothing Then
                    soCopy = New SortObject
                    soCopy.NodeText = so.NodeText
                    soCopy.SortDirection = so.SortDirection
                    ' NodeTag is copied by reference, so the clone keeps the same tag as its
                    ' original, and a lookup by NodeTag finds the same position in either list.
                    soCopy.NodeTag = so.NodeTag
                    soCopy.NodeImageIndex = so.NodeImageIndex
                    soCopy.Ordinal = so.Ordinal
                End If
                sos.Add(soCopy)
            Next
            Return sos

        End Function
        ''' <summary>
        ''' This gives the same value as the inherited Count.
        ''' </summary>
        Function SortCount() As Integer
            'returns the count of items in the list
            Return InnerList.Count()
        End Function
        ''' <summary>
        ''' Returns the item at the index position
        ''' </summary>
        ''' <param name="idx"></param>
        ''' <value></value>
        ''' <returns>A sortObject object</returns>
        ''' <remarks></remarks>
        Default Property Item(ByVal idx As Integer) As SortObject
            Get
                Return CType(Me.InnerList(idx), SortObject)
            End Get
            Set(ByVal Value As SortObject)
                Me.InnerList(idx) = Value
            End Set
        End Property
        ''' <summary>
        ''' Returns an item data based on its NodeTag value
        ''' </summary>
        ''' <param name="NodeTag"></param>
        ''' <returns>A sortObject object</returns>
        ''' <remarks></remarks>
        Function ItemData(ByVal NodeTag As String) As SortObject
            Dim tIdx As Integer = -1
            Dim obj As SortObject = Nothing
            For Each obj In Me.InnerList
                Dim ltGrid As SortObject = obj
                ' NodeTag is an Object, so this = is a late-bound comparison resolved at run time.
                ' The scan keeps going after a match, so with repeated tags the last match wins. A
                ' Nothing entry in the list throws here.
                If ltGrid.NodeTag = NodeTag Then
                    tIdx = InnerList.IndexOf(obj)
                End If
            Next
            If tIdx = -1 Then Return Nothing
            obj = CType(Me.InnerList(tIdx), SortObject)
            Return obj
        End Function

        ''' <summary>
        ''' Returns the item data for a given SortObject object
        ''' </summary>
        ''' <param name="so"></param>
        ''' <returns>A sortObject object</returns>
        ''' <remarks></remarks>

        Function ItemData(ByVal so As SortObject) As SortObject
            Dim tIdx As Integer = Me.InnerList.IndexOf(so)
            Return CType(Me.InnerList(tIdx), SortObject)
        End Function
        ''' <summary>
        ''' Returns the index of the sortObject object in the collection
        ''' </summary>
        ''' <param name="so"></param>
        ''' <returns>An integer value</returns>
        ''' <remarks></remarks>
        Function IndexOf(ByVal so As SortObject) As Integer
            'returns the index to the list object
            Return Me.InnerList.IndexOf(so)
        End Function
        ''' <summary>
        ''' Removes a sortObject object from the collection
        ''' </summary>
        ''' <param name="so">A sortObject</param>
        ''' <remarks></remarks>
        Sub Remove(ByVal so As SortObject)
            'removes the item from the list
            Me.InnerList.Remove(so)
        End Sub
        Sub Remove(ByVal NodeTag As String)
            Dim tIdx As Integer = -1
            Dim ltGrid As SortObject
            For Each ltGrid In Me.InnerList
                ' The match works as in ItemData(NodeTag): a late-bound comparison, and the last
                ' matching object is the one removed.
                If ltGrid.NodeTag = NodeTag Then
                    tIdx = InnerList.IndexOf(ltGrid)
                End If
            Next
            If tIdx = -1 Then Exit Sub
            Dim obj As SortObject
            obj = CType(Me.InnerList(tIdx), SortObject)
            If Not obj Is Nothing Then
                Me.InnerList.Remove(obj)
            End If
        End Sub
        Sub Remove(ByVal Index As Integer)
            Dim obj As SortObject
            ' InnerList.Remove drops the first occurrence of this instance, which may sit at a
            ' lower position than Index if the same object was added twice.
            obj = CType(Me.InnerList(Index), SortObject)
            If Not obj Is Nothing Then
                Me.InnerList.Remove(obj)
            End If
        End Sub

    End Class
#End Region

End Namespace
