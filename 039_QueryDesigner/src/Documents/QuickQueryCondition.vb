' A query condition record and a typed list of such records. Each condition holds a field name,
' tag and type, an ERDocument, a URL string, an array of selected values and two where strings.
' Binary serialization goes through GetObjectData and the matching constructor, which read and
' write the same eight named entries. Any entry that cannot be read falls back to Nothing, or to
' StringValue for the type, instead of failing the whole object. The collection's Clone uses that
' serialization path, and its tag-based lookups and removals scan the list in order.
Imports System
Imports System.Xml
Imports System.Runtime.Serialization
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports QueryDesigner.Documents

Namespace Documents
<Serializable()> Public Class QuickQueryCondition
    Implements ISerializable
    Private m_FieldName As String = ""
    ''' <summary>
    ''' StringValue is also the enum's zero value, so an unassigned field already reads as
    ''' StringValue.
    ''' </summary>
    Private m_FieldType As FieldTypes

    Public Sub New()
        m_FieldType = FieldTypes.StringValue
    End Sub 'New

    Public Enum FieldTypes
        StringValue = 0
        NumericValue = 1
        DateTimeValue = 2
    End Enum
    ''' <summary>
    ''' Where1 and Where2 are not set here and stay Nothing until assigned.
    ''' </summary>
    Public Sub New(ByVal FieldName As String, ByVal FieldTag As String, ByVal FieldType As FieldTypes, ByVal TheWorld As ERDocument, ByVal WebServiceURL As String)
        m_FieldName = FieldName
        m_FieldTag = FieldTag
        m_World = TheWorld
        m_WebServiceURL = WebServiceURL
        m_SelectedValues = Nothing
        m_FieldType = FieldType
    End Sub
    ''' <summary>
    ''' Each entry is read in its own Try, so data missing one key still restores the others. Only
    ''' that field becomes Nothing, or StringValue for the type.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Try
            m_FieldName = CType(info.GetValue("m_FieldName", GetType(String)), String)
        Catch ex As Exception
            m_FieldName = Nothing
        End Try
        Try
            ' The value is preset and then also reset in the Catch, so a failed read always leaves
            ' StringValue.
            m_FieldType = FieldTypes.StringValue
            m_FieldType = CType(info.GetValue("m_FieldType", GetType(FieldTypes)), FieldTypes)
        Catch ex As Exception
            m_FieldType = FieldTypes.StringValue
        End Try
        Try
            m_FieldTag = CType(info.GetValue("m_FieldTag", GetType(String)), String)
        Catch ex As Exception
            m_FieldTag = Nothing
        End Try
        Try
            ' The new ERDocument is replaced by the stored one on success and by Nothing on
            ' failure, so it never survives.
            m_World = New ERDocument()
            m_World = CType(info.GetValue("m_World", GetType(ERDocument)), ERDocument)
        Catch ex As Exception
            m_World = Nothing
        End Try
        Try
            m_WebServiceURL = CType(info.GetValue("m_WebServiceURL", GetType(String)), String)
        Catch ex As Exception
            m_WebServiceURL = Nothing
        End Try
        Try
            m_SelectedValues = CType(info.GetValue("m_SelectedValues", GetType(String())), String())
        Catch ex As Exception
            m_SelectedValues = Nothing
        End Try
        Try
            m_Where1 = CType(info.GetValue("m_Where1", GetType(String)), String)
        Catch ex As Exception
            m_Where1 = Nothing
        End Try
        Try
            m_Where2 = CType(info.GetValue("m_Where2", GetType(String)), String)
        Catch ex As Exception
            m_Where2 = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' The key strings must match those read in the deserialization constructor; a renamed key
    ''' silently restores as Nothing.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) _
    Implements ISerializable.GetObjectData

        info.AddValue("m_FieldName", m_FieldName)
        info.AddValue("m_FieldType", m_FieldType)
        info.AddValue("m_FieldTag", m_FieldTag)
        info.AddValue("m_World", m_World)
        info.AddValue("m_WebServiceURL", m_WebServiceURL)
        info.AddValue("m_SelectedValues", m_SelectedValues)
        info.AddValue("m_Where1", m_Where1)
        info.AddValue("m_Where2", m_Where2)
    End Sub
    Public Property FieldName() As String
        Get
            Return m_FieldName
        End Get
        Set(ByVal value As String)
            m_FieldName = value
        End Set
    End Property
    Public Property FieldType() As FieldTypes
        Get
            Return m_FieldType
        End Get
        Set(ByVal value As FieldTypes)
            m_FieldType = value
        End Set
    End Property
    Private m_FieldTag As String = ""
    Public Property FieldTag() As String
        Get
            Return m_FieldTag
        End Get
        Set(ByVal value As String)
            m_FieldTag = value
        End Set
    End Property
    Private m_World As ERDocument = Nothing
    ''' <summary>
    ''' XmlIgnore keeps World and WebServiceURL out of XML output only; GetObjectData still writes
    ''' both for binary serialization.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property World() As ERDocument
        Get
            Return m_World
        End Get
        Set(ByVal value As ERDocument)
            m_World = value
        End Set
    End Property
    Private m_WebServiceURL As String = ""
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property WebServiceURL() As String
        Get
            Return m_WebServiceURL
        End Get
        Set(ByVal value As String)
            m_WebServiceURL = value
        End Set
    End Property
    Private m_SelectedValues() As String = Nothing
    Public Property SelectedValues() As String()
        Get
            Return m_SelectedValues
        End Get
        Set(ByVal value() As String)
            m_SelectedValues = value
        End Set
    End Property
    Private m_Where1 As String
    Public Property Where1() As String
        Get
            Return m_Where1
        End Get
        Set(ByVal value As String)
            m_Where1 = value
        End Set
    End Property
    Private m_Where2 As String
    Public Property Where2() As String
        Get
            Return m_Where2
        End Get
        Set(ByVal value As String)
            m_Where2 = value
        End Set
    End Property
    ''' <summary>
    ''' A Nothing argument leaves the current values untouched. A list of 3 items gives ReDim (2),
    ''' filling indices 0 to 2. An empty list gives ReDim (-1), a zero-length array.
    ''' </summary>
    Public Sub SetSelectedValues(ByVal al As ArrayList)
        Dim i As Integer = 0
        If Not al Is Nothing Then
            m_SelectedValues = Nothing
            ReDim m_SelectedValues(al.Count - 1)
            For i = 0 To al.Count - 1
                m_SelectedValues(i) = CType(al.Item(i), String)
            Next
        End If
    End Sub
    ''' <summary>
    ''' A new ArrayList is built on each call, so callers can change it without touching the stored
    ''' array. It is empty when no values are set.
    ''' </summary>
    Public Function GetSelectedValues() As ArrayList
        Dim i As Integer = 0
        Dim al As ArrayList = New ArrayList()
        If Not m_SelectedValues Is Nothing Then
            For i = 0 To m_SelectedValues.GetUpperBound(0)
                al.Add(m_SelectedValues(i))
            Next
        End If
        Return al
    End Function
End Class
''' <summary>
''' XmlInclude lets the XmlSerializer recognise QuickQueryCondition items held in this untyped
''' collection.
''' </summary>
<Serializable(), System.Xml.Serialization.XmlInclude(GetType(QuickQueryCondition))> _
Public Class QuickQueryConditions
    Inherits CollectionBase

    ''' <summary>
    ''' The cast rejects objects that are not QuickQueryCondition with an InvalidCastException,
    ''' while Nothing is added as is.
    ''' </summary>
    Public Overloads Sub Add(ByVal Value As Object)
        Me.InnerList.Add(CType(Value, QuickQueryCondition))
    End Sub
    Public Overloads Function Add(ByVal Value As QuickQueryCondition) As QuickQueryCondition
        Me.InnerList.Add(Value)
        Return Value
    End Function
    ''' <summary>
    ''' Cloning serializes the whole list, including each condition's ERDocument, into memory and
    ''' reads it back. The result therefore holds new condition objects, not the originals.
    ''' </summary>
    Public Function Clone() As QuickQueryConditions
        Dim binFormatter As New BinaryFormatter
        Dim mStream As New MemoryStream()
        binFormatter.Serialize(mStream, Me)
        mStream.Seek(0, SeekOrigin.Begin)
        Return CType(binFormatter.Deserialize(mStream), QuickQueryConditions)
    End Function
    Public Function ConditionCount() As Integer
        Return InnerList.Count()
    End Function
    Default Public Property Item(ByVal idx As Integer) As QuickQueryCondition
        Get
            Return CType(InnerList(idx), QuickQueryCondition)
        End Get
        Set(ByVal value As QuickQueryCondition)
            InnerList(idx) = value
        End Set
    End Property
    ''' <summary>
    ''' The loop does not stop at a match, so with duplicate tags i ends at the last match. That
    ''' last condition is returned, and Nothing is returned when no tag matches.
    ''' </summary>
    Public Function ItemData(ByVal FieldTag As String) As QuickQueryCondition
        Dim o As QuickQueryCondition = Nothing
        Dim i As Integer = -1
        For Each o In InnerList
            If o.FieldTag = FieldTag Then
                i = InnerList.IndexOf(o)
            End If
        Next
        If i <> -1 Then
            o = CType(InnerList(i), QuickQueryCondition)
        Else
            o = Nothing
        End If
        Return o
    End Function
    Public Function ItemData(ByVal so As QuickQueryCondition) As QuickQueryCondition
        ' IndexOf gives -1 for a condition not in the list, and InnerList(-1) then throws
        ' ArgumentOutOfRangeException.
        Dim i As Integer = InnerList.IndexOf(so)
        Return CType(InnerList(i), QuickQueryCondition)
    End Function
    Public Function IndexOf(ByVal so As QuickQueryCondition) As Integer
        Return InnerList.IndexOf(so)
    End Function
    Public Overloads Sub Remove(ByVal so As QuickQueryCondition)
        InnerList.Remove(so)
    End Sub
    ''' <summary>
    ''' Like ItemData, this finds the last condition with the tag and removes only that one; an
    ''' unknown tag does nothing.
    ''' </summary>
    Public Overloads Sub Remove(ByVal FieldTag As String)
        Dim o As QuickQueryCondition = Nothing
        Dim i As Integer = -1
        For Each o In InnerList
            If o.FieldTag = FieldTag Then
                i = InnerList.IndexOf(o)
            End If
        Next
        If i <> -1 Then
            o = CType(InnerList(i), QuickQueryCondition)
            If Not o Is Nothing Then
                InnerList.Remove(o)
            End If
        End If
    End Sub
    Public Overloads Sub Remove(ByVal Index As Integer)
        ' Removal is by reference, so if the same object sits at several positions, the first
        ' occurrence is removed, not necessarily the one at Index.
        Dim so As QuickQueryCondition = CType(InnerList(Index), QuickQueryCondition)
        If Not so Is Nothing Then
            InnerList.Remove(so)
        End If
    End Sub
End Class
End Namespace
