Imports System.Xml.Serialization
Imports System.ComponentModel

Namespace Reports

''' <summary>
''' The chart element of a quadrant: its chart type, the field its multiples are grouped by, its
''' producer/consumer events and its x/y series. Written in the pattern of overlay.
''' </summary>
<Serializable(), XmlType("chart")> Public Class chart


    <XmlAttribute(AttributeName:="chartType", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="string"), EditorBrowsable(EditorBrowsableState.Advanced)> Public __chartType As String
    <XmlAttribute(AttributeName:="multiplesBy", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="string"), EditorBrowsable(EditorBrowsableState.Advanced)> Public __multiplesBy As String
    <XmlElement(type:=GetType(events), ElementName:="events", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), EditorBrowsable(EditorBrowsableState.Advanced)> Public __events As events
    <XmlElement(type:=GetType(series), ElementName:="series", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), EditorBrowsable(EditorBrowsableState.Advanced)> Public __series As series

    <XmlIgnore()> Public Property chartType() As String
        Get
            Return __chartType
        End Get
        Set(ByVal Value As String)
            __chartType = Value
        End Set
    End Property

    <XmlIgnore()> Public Property multiplesBy() As String
        Get
            Return __multiplesBy
        End Get
        Set(ByVal Value As String)
            __multiplesBy = Value
        End Set
    End Property

    <XmlIgnore()> Public Property events() As events
        Get
            If __events Is Nothing Then
                __events = New events()
            End If
            Return __events
        End Get
        Set(ByVal Value As events)
            __events = Value
        End Set
    End Property

    <XmlIgnore()> Public Property series() As series
        Get
            If __series Is Nothing Then
                __series = New series()
            End If
            Return __series
        End Get
        Set(ByVal Value As series)
            __series = Value
        End Set
    End Property


    Public Sub New()
        Me.chartType = String.Empty
    End Sub

    Public Sub MakeSchemaCompliant()
        Me.events.MakeSchemaCompliant()
        Me.series.MakeSchemaCompliant()
    End Sub

    Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate

    Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
        RaiseEvent DepthFirstTraversalEvent(Me, parent, context)

        If Not (__events Is Nothing) Then
            __events.DepthFirstTraversal(Me, context)
        End If

        If Not (__series Is Nothing) Then
            __series.DepthFirstTraversal(Me, context)
        End If

    End Sub

End Class

End Namespace
