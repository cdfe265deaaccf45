Option Strict On

Imports System.Xml.Serialization

''' <summary>
''' One field of a segment: where it stands in the record (position, 0 being the segment id), the
''' output column it goes to (text unless dataType says otherwise), and the flags that write a row
''' or clear the column.
''' </summary>
<Serializable()> _
Public Class Element
    <XmlAttribute()> Public name As String
    <XmlAttribute()> Public elementID As String
    <XmlAttribute()> Public position As Integer
    <XmlAttribute()> Public size As Integer
    <XmlAttribute()> Public dataType As String = "String"
    <XmlAttribute()> Public lineNumber As Integer
    <XmlAttribute()> Public mappedColumnName As String
    <XmlAttribute()> Public writeflag As Boolean
    <XmlAttribute()> Public OutputIfFlag As Boolean
    <XmlAttribute()> Public IfEquals As String
    <XmlAttribute()> Public IfPosition As Integer
    <XmlAttribute()> Public clearonsegment As String
    <XmlAttribute()> Public clearvalue As Boolean

    ''' <summary>
    ''' Set from the schema tree before a conversion, not read from the file.
    ''' </summary>
    <XmlIgnore()> Public ParentSegment As String

    Public Sub New()
    End Sub

    Public Sub New(ByVal name As String, ByVal elementID As String, ByVal position As Integer, ByVal mappedColumnName As String, ByVal lineNumber As Integer, ByVal dataType As String, ByVal size As Integer, ByVal writeflag As Boolean, ByVal clearvalue As Boolean, ByVal clearonsegment As String)
        Me.name = name
        Me.elementID = elementID
        Me.position = position
        Me.mappedColumnName = mappedColumnName
        Me.lineNumber = lineNumber
        Me.dataType = dataType
        Me.size = size
        Me.writeflag = writeflag
        Me.clearvalue = clearvalue
        Me.clearonsegment = clearonsegment
    End Sub
End Class

<Serializable(), _
XmlInclude(GetType(Element))> _
Public Class Elements
    Inherits CollectionBase

    Default Public Property Item(ByVal Index As Integer) As Element
        Get
            Return CType(InnerList(Index), Element)
        End Get
        Set(ByVal Value As Element)
            InnerList(Index) = Value
        End Set
    End Property

    Public Sub Add(ByVal Item As Element)
        InnerList.Add(Item)
    End Sub
End Class
