' ExcelerationTable holds a table's name, canonical name, tab name and order, and serializes those
' four values itself through ISerializable, keyed by the field names. ExcelerationTables is a
' typed list built on CollectionBase that stores these records and finds them by position, by
' object reference or by table name. Each name lookup scans the whole list and overwrites its
' result on every match, so with repeated names the last matching entry is the one returned or
' removed. Clone builds new records with the same field values, so changing a record in the copy
' leaves the original record alone.
Imports System.Runtime.Serialization

<Serializable()>
Public Class ExcelerationTable
       Implements ISerializable

#Region "Properties"
	Private m_TableName As String
	Public Property TableName() As String
		Get
			Return m_TableName
		End Get
		Set(ByVal Value As String)
			m_TableName = Value
		End Set
	End Property

	Private m_CanonicalTableName As String
	Public Property CanonicalTableName() As String
		Get
			Return m_CanonicalTableName
		End Get
		Set(ByVal Value As String)
			m_CanonicalTableName = Value
		End Set
	End Property

	Private m_TabName As String
	Public Property TabName() As String
		Get
			Return m_TabName
		End Get
		Set(ByVal Value As String)
			m_TabName = Value
		End Set
	End Property

	Private m_Order As Integer
	Public Property Order() As Integer
		Get
			Return m_Order
		End Get
		Set(ByVal Value As Integer)
			m_Order = Value
		End Set
	End Property
#End Region

#Region "Constructors"
	''' <summary>
	''' Leaves every string empty rather than Nothing, unlike the deserialization constructor, which
	''' falls back to Nothing for any string it cannot read.
	''' </summary>
	Public Sub New()
		m_TableName = ""
		m_CanonicalTableName = ""
		m_TabName = ""
		m_Order = 0
	End Sub

	Public Sub New(ByVal sTableName As String, ByVal sCanonicalTableName As String, ByVal sTabName As String, ByVal iOrder As Integer)
		m_TableName = sTableName
		m_CanonicalTableName = sCanonicalTableName
		m_TabName = sTabName
		m_Order = iOrder
	End Sub

#End Region

	''' <summary>
	''' Each value is read in its own Try, so a missing or unreadable entry resets only that field:
	''' strings become Nothing and Order becomes 0. The keys must match those written by
	''' GetObjectData.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		' Deserialization constructor.
		Try
			m_TableName = info.GetValue("m_TableName", GetType(String))
		Catch ex As Exception
			m_TableName = Nothing
		End Try
		Try
			m_CanonicalTableName = info.GetValue("m_CanonicalTableName", GetType(String))
		Catch ex As Exception
			m_CanonicalTableName = Nothing
		End Try
		Try
			m_TabName = info.GetValue("m_TabName", GetType(String))
		Catch ex As Exception
			m_TabName = Nothing
		End Try
		Try
			' GetValue returns Object, and assigning it straight to an Integer relies on VB's
			' implicit conversion.
			m_Order = info.GetValue("m_Order", GetType(Integer))
		Catch ex As Exception
			m_Order = 0
		End Try
	End Sub

	''' <summary>
	''' Writes the same four keys that the deserialization constructor reads. If a key is renamed on
	''' one side only, that field comes back as Nothing or 0.
	''' </summary>
	Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
		info.AddValue("m_TableName", m_TableName)
		info.AddValue("m_CanonicalTableName", m_CanonicalTableName)
		info.AddValue("m_TabName", m_TabName)
		info.AddValue("m_Order", m_Order)
	End Sub
End Class

<Serializable()>
Public Class ExcelerationTables : Inherits CollectionBase
#Region "Constructors"
	Public Sub New()
		MyBase.New()
	End Sub
#End Region

#Region "Collection Functions"
	Public Function Add(ByVal Value As ExcelerationTable) As ExcelerationTable
		InnerList.Add(Value)
		Return Value
	End Function

	Public Sub AppendCollection(ByVal Tables As ExcelerationTables)
		' AddRange adds the other collection's object references, so both collections then share
		' the same ExcelerationTable instances.
		InnerList.AddRange(Tables)
	End Sub

	Public Function Clone() As ExcelerationTables
		Dim eTableO As ExcelerationTable
		Dim newTables As New ExcelerationTables
		Dim newTable As ExcelerationTable

		For Each eTableO In InnerList
			newTable = New ExcelerationTable
			newTable.CanonicalTableName = eTableO.CanonicalTableName
			newTable.TableName = eTableO.TableName
			newTable.TabName = eTableO.TabName
			newTable.Order = eTableO.Order
			newTables.Add(newTable)
		Next eTableO

		Return newTables
	End Function

	Public Function TableCount() As Integer
		Return InnerList.Count
	End Function

	Default Public Property Item(ByVal idx As Integer) As ExcelerationTable
		Get
			Return CType(InnerList(idx), ExcelerationTable)
		End Get
		Set(ByVal Value As ExcelerationTable)
			InnerList(idx) = Value
		End Set
	End Property

	' ItemData(string TableName) 
	Public Function ItemData(ByVal TableName As String) As ExcelerationTable
		Dim idx As Integer = -1
		Dim eTableO As ExcelerationTable
		For Each eTableO In InnerList
			' Case is ignored by uppercasing both sides. An entry whose TableName is Nothing
			' is skipped, and that can happen after deserialization.
			If eTableO.TableName IsNot Nothing AndAlso eTableO.TableName.ToUpper = TableName.ToUpper Then
				' The loop keeps scanning after a match, so a later match replaces the earlier
				' index. For example, with names "A", "b", "a", a lookup of "a" ends with idx 2.
				idx = InnerList.IndexOf(eTableO)
			End If
		Next eTableO
		If idx <> -1 Then
			eTableO = CType(InnerList(idx), ExcelerationTable)
		Else
			eTableO = Nothing
		End If
		Return eTableO
	End Function
	Public Function IndexOf(ByVal TableObj As ExcelerationTable) As Integer
		Return InnerList.IndexOf(TableObj)
	End Function
	''' <summary>
	''' Compares with VB string equality rather than uppercasing, so case handling follows the
	''' Option Compare setting. Under that equality, an entry whose TableName is Nothing matches a
	''' search for "" instead of failing.
	''' </summary>
	Public Function IndexOf(ByVal TableName As String) As Integer
		Dim idx As Integer = -1
		Dim eTableO As ExcelerationTable
		For Each eTableO In InnerList
			If eTableO.TableName = TableName Then
				idx = InnerList.IndexOf(eTableO)
			End If
		Next eTableO
		Return idx
	End Function

	' ItemData(ExcelerationTable TableObj) 
	Public Function ItemData(ByVal TableObj As ExcelerationTable) As ExcelerationTable
		Dim eTableO As ExcelerationTable
		' If TableObj is not in the list, IndexOf gives -1 and Nothing is returned.
		Dim idx As Integer = InnerList.IndexOf(TableObj)
		If idx = -1 Then Return Nothing
		eTableO = CType(InnerList(idx), ExcelerationTable)
		Return eTableO
	End Function

	' Remove(ExcelerationTable TableObj) 
	Public Sub Remove(ByVal TableObj As ExcelerationTable)
		InnerList.Remove(TableObj)
	End Sub

	' Remove(string TableName) 
	Public Function Remove(ByVal TableName As String) As Boolean
		' Returns False when no entry has this name. Otherwise it removes the last matching entry
		' and leaves earlier entries with the same name in place.
		Dim successful As Boolean = True
		Dim idx As Integer = -1
		Dim eTableO As ExcelerationTable
		Dim tTable As ExcelerationTable
		For Each eTableO In InnerList
			If eTableO.TableName = TableName Then
				idx = InnerList.IndexOf(eTableO)
			End If
		Next eTableO
		If idx <> -1 Then
			tTable = CType(InnerList(idx), ExcelerationTable)
		Else
			tTable = Nothing
		End If
		If Not tTable Is Nothing Then
			InnerList.Remove(tTable)
		Else
			successful = False
		End If
		Return successful
	End Function

	''' <summary>
	''' An out-of-range Index throws from InnerList before anything is removed. Removal goes by
	''' reference, so if the same object was added twice, its first occurrence is removed, which may
	''' not be the one at Index.
	''' </summary>
	Public Sub Remove(ByVal Index As Integer)
		Dim TableObj As ExcelerationTable = CType(InnerList(Index), ExcelerationTable)
		If Not TableObj Is Nothing Then
			InnerList.Remove(TableObj)
		End If
	End Sub
#End Region

End Class
