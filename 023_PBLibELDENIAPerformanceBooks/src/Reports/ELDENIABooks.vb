' Defines an object model for part of a report document that XmlSerializer reads and writes. Each
' class pairs public double-underscore fields, which carry the XML element and attribute mappings,
' with XmlIgnore properties that create child objects the first time they are read. Wrapper
' classes such as format, lineSeries and the overlay producers and consumers pass Add, Item,
' Count, Remove and enumeration through to a typed ArrayList, which serializes as repeated column
' or stroke elements. MakeSchemaCompliant walks down the tree through the properties, creating
' each missing child and adding one default entry to each empty list. DepthFirstTraversal walks
' the same tree parent-first through the raw fields and raises each class's shared event, without
' creating anything.
Option Strict On
Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.Xml.Serialization
Namespace Reports

#Region "begin - format"
''' <summary>
''' Serializes as XML type format; its only content is the list of column children, reached through
''' the members below.
''' </summary>
<Serializable(), XmlType("format")> Public Class format


    ''' <summary>
    ''' DispId -4 is the standard COM new-enum identifier, so COM clients can enumerate the columns;
    ''' reading columnCollection here creates an empty list if none exists yet.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(-4)> Public Function GetEnumerator() As System.Collections.IEnumerator
        Return Me.columnCollection.GetEnumerator()
    End Function

    ''' <summary>
    ''' Appends obj and returns that same instance, so a caller can add and configure an entry in
    ''' one expression; Nothing is not rejected here.
    ''' </summary>
    Public Function Add(ByVal obj As column) As column
        Return Me.columnCollection.Add(obj)
    End Function

    ''' <summary>
    ''' Index is zero-based; an index outside 0 to Count-1 throws ArgumentOutOfRangeException from
    ''' ArrayList. XmlIgnore keeps this indexer out of the serialized output.
    ''' </summary>
    <XmlIgnore()> Default Public ReadOnly Property Item(ByVal index As Integer) As column
        Get
            Return Me.columnCollection.Item(index)
        End Get
    End Property

    ''' <summary>
    ''' Reading Count when no list exists yet creates an empty list through the property getter, so
    ''' even this query allocates.
    ''' </summary>
    <XmlIgnore()> Public ReadOnly Property Count() As Integer
        Get
            Return Me.columnCollection.Count
        End Get
    End Property

    ''' <summary>
    ''' Empties the list but keeps the same list object, so references already taken from
    ''' columnCollection stay valid.
    ''' </summary>
    Public Sub Clear()
        Me.columnCollection.Clear()
    End Sub
    ''' <summary>
    ''' Looks up the item first so it can be returned, then removes it by reference; ArrayList
    ''' removes the first equal entry, so if the same object also sits at a lower index, that
    ''' earlier entry is the one taken out.
    ''' </summary>
    Public Function Remove(ByVal index As Integer) As column
        Dim retObj As column = Me.columnCollection.Item(index)
        Remove = retObj
        Me.columnCollection.Remove(retObj)
    End Function
    ''' <summary>
    ''' The CType cast throws InvalidCastException for any argument that is not a column; a column
    ''' that is not in the list is ignored by ArrayList.Remove.
    ''' </summary>
    Public Sub Remove(ByVal obj As Object)
        Me.columnCollection.Remove(CType(obj, column))
    End Sub


    ''' <summary>
    ''' XmlElement on a list field makes XmlSerializer write each item as a sibling column element
    ''' directly inside format, with no wrapper element, and read them back into this field. The
    ''' field is public because XmlSerializer maps only public members; other code should use
    ''' columnCollection.
    ''' </summary>
    <XmlElement(type:=GetType(column), ElementName:="column", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), EditorBrowsable(EditorBrowsableState.Advanced)> Public __columnCollection As columnCollection

    ''' <summary>
    ''' The getter creates the list on first access, so callers never get Nothing from it; the
    ''' setter accepts Nothing, which the next read replaces with a new empty list.
    ''' </summary>
    <XmlIgnore()> Public Property columnCollection() As columnCollection
        Get
            If __columnCollection Is Nothing Then
                __columnCollection = New columnCollection()
            End If
            Return __columnCollection
        End Get
        Set(ByVal Value As columnCollection)
            __columnCollection = Value
        End Set
    End Property


    ' Initializes a new instance of the <see cref="format"/> class.
    Public Sub New()
    End Sub

    ' MakeSchemaCompliant
    '
    ' Makes sure the underlying object model is compliant as determined
    ' by the content model of the underlying XML Schema.
    '
    ' NOTE: You will be unable to save if the object graph does not comply
    Public Sub MakeSchemaCompliant()
        ' When the list is empty, one new column is added and made compliant, so after this call a
        ' format holds at least one column; otherwise each existing column is made compliant in
        ' list order.
        If Me.columnCollection.Count = 0 Then
            Dim temp As column = Me.columnCollection.Add()
            temp.MakeSchemaCompliant()
        Else
            Dim instance As column
            For Each instance In Me.columnCollection
                instance.MakeSchemaCompliant()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shared, so a single handler receives calls for every format instance in any tree, and it
    ''' stays attached until it is removed explicitly.
    ''' </summary>
    Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate

    ''' <summary>
    ''' Pre-order: the event fires for this node, with the caller's parent and context, before any
    ''' child is visited. The parent argument is passed through unchanged, and each child receives
    ''' Me as its parent.
    ''' </summary>
    Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
        RaiseEvent DepthFirstTraversalEvent(Me, parent, context)

        ' Tests the raw field rather than the property, so traversal never creates an empty list
        ' as a side effect; entries must not be Nothing, or the call on them throws
        ' NullReferenceException.
        If Not (__columnCollection Is Nothing) Then
            Dim instance As column
            For Each instance In __columnCollection
                instance.DepthFirstTraversal(Me, context)
            Next
        End If


    End Sub

End Class
#End Region

#Region "begin - lineSeries"
''' <summary>
''' Same list-wrapper shape as format, but over stroke children, with a gradient boolean attribute
''' added.
''' </summary>
<Serializable(), XmlType("lineSeries")> Public Class lineSeries


    <System.Runtime.InteropServices.DispId(-4)> Public Function GetEnumerator() As System.Collections.IEnumerator
        Return Me.strokeCollection.GetEnumerator()
    End Function

    Public Function Add(ByVal obj As stroke) As stroke
        Return Me.strokeCollection.Add(obj)
    End Function

    <XmlIgnore()> Default Public ReadOnly Property Item(ByVal index As Integer) As stroke
        Get
            Return Me.strokeCollection.Item(index)
        End Get
    End Property

    <XmlIgnore()> Public ReadOnly Property Count() As Integer
        Get
            Return Me.strokeCollection.Count
        End Get
    End Property

    Public Sub Clear()
        Me.strokeCollection.Clear()
    End Sub
    Public Function Remove(ByVal index As Integer) As stroke
        Dim retObj As stroke = Me.strokeCollection.Item(index)
        Remove = retObj
        Me.strokeCollection.Remove(retObj)
    End Function
    Public Sub Remove(ByVal obj As Object)
        Me.strokeCollection.Remove(CType(obj, stroke))
    End Sub


    ''' <summary>
    ''' Written as the gradient attribute, with the xs:boolean text true or false.
    ''' </summary>
    <XmlAttribute(AttributeName:="gradient", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="boolean"), EditorBrowsable(EditorBrowsableState.Advanced)> Public __gradient As Boolean
    ''' <summary>
    ''' Follows XmlSerializer's memberSpecified convention: when this is False, the gradient
    ''' attribute is left out on write, and on read it is set only if the attribute was present.
    ''' </summary>
    <XmlIgnore(), EditorBrowsable(EditorBrowsableState.Advanced)> Public __gradientSpecified As Boolean

    ''' <summary>
    ''' Setting gradient through the property also marks it as specified; writing __gradient
    ''' directly does not.
    ''' </summary>
    <XmlIgnore()> Public Property gradient() As Boolean
        Get
            Return __gradient
        End Get
        Set(ByVal Value As Boolean)
            __gradient = Value
            __gradientSpecified = True
        End Set
    End Property


    <XmlElement(type:=GetType(stroke), ElementName:="stroke", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), EditorBrowsable(EditorBrowsableState.Advanced)> Public __strokeCollection As strokeCollection

    <XmlIgnore()> Public Property strokeCollection() As strokeCollection
        Get
            If __strokeCollection Is Nothing Then
                __strokeCollection = New strokeCollection()
            End If
            Return __strokeCollection
        End Get
        Set(ByVal Value As strokeCollection)
            __strokeCollection = Value
        End Set
    End Property


    ' Initializes a new instance of the <see cref="lineSeries"/> class.
    Public Sub New()
        ' Marks gradient as specified from the start, so a new lineSeries writes gradient="false"
        ' even if gradient is never set; clear __gradientSpecified to leave the attribute out.
        Me.__gradientSpecified = True
    End Sub

    ' MakeSchemaCompliant
    '
    ' Makes sure the underlying object model is compliant as determined
    ' by the content model of the underlying XML Schema.
    '
    ' NOTE: You will be unable to save if the object graph does not comply
    Public Sub MakeSchemaCompliant()
        ' Same rule as format: an empty stroke list gets one default stroke, and otherwise each
        ' stroke is made compliant.
        If Me.strokeCollection.Count = 0 Then
            Dim temp As stroke = Me.strokeCollection.Add()
            temp.MakeSchemaCompliant()
        Else
            Dim instance As stroke
            For Each instance In Me.strokeCollection
                instance.MakeSchemaCompliant()
            Next
        End If
    End Sub

    ''' <summary>
    ''' This is a separate shared event from the one on format, so a handler must subscribe here to
    ''' see lineSeries nodes.
    ''' </summary>
    Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate

    Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
        RaiseEvent DepthFirstTraversalEvent(Me, parent, context)

        ' Strokes are visited in list order, with this lineSeries as their parent; no list is
        ' created if none exists.
        If Not (__strokeCollection Is Nothing) Then
            Dim instance As stroke
            For Each instance In __strokeCollection
                instance.DepthFirstTraversal(Me, context)
            Next
        End If


    End Sub

End Class
#End Region

#Region "begin - events"
''' <summary>
''' Holds two single child elements, producers and consumers, rather than a list.
''' </summary>
<Serializable(), XmlType("events")> Public Class events


    ''' <summary>
    ''' Each field maps to one child element; IsNullable False means a field left as Nothing is
    ''' simply not written, rather than written as xsi:nil.
    ''' </summary>
    <XmlElement(type:=GetType(producers), ElementName:="producers", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), EditorBrowsable(EditorBrowsableState.Advanced)> Public __producers As producers
    <XmlElement(type:=GetType(consumers), ElementName:="consumers", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), EditorBrowsable(EditorBrowsableState.Advanced)> Public __consumers As consumers

    ''' <summary>
    ''' Created on first read, like the list properties elsewhere in this file.
    ''' </summary>
    <XmlIgnore()> Public Property producers() As producers
        Get
            If __producers Is Nothing Then
                __producers = New producers()
            End If
            Return __producers
        End Get
        Set(ByVal Value As producers)
            __producers = Value
        End Set
    End Property

    <XmlIgnore()> Public Property consumers() As consumers
        Get
            If __consumers Is Nothing Then
                __consumers = New consumers()
            End If
            Return __consumers
        End Get
        Set(ByVal Value As consumers)
            __consumers = Value
        End Set
    End Property


    ' Initializes a new instance of the <see cref="events"/> class.
    Public Sub New()
    End Sub

    ' MakeSchemaCompliant
    '
    ' Makes sure the underlying object model is compliant as determined
    ' by the content model of the underlying XML Schema.
    '
    ' NOTE: You will be unable to save if the object graph does not comply
    Public Sub MakeSchemaCompliant()

        ' Reading each property creates the child if it is absent, so afterwards both the
        ' producers and consumers elements exist; producers is handled before consumers.
        Me.producers.MakeSchemaCompliant()
        Me.consumers.MakeSchemaCompliant()
    End Sub

    Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate

    Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
        RaiseEvent DepthFirstTraversalEvent(Me, parent, context)

        ' Producers are visited before consumers, matching the order of the field declarations; an
        ' absent child is skipped and not created.
        If Not (__producers Is Nothing) Then
            __producers.DepthFirstTraversal(Me, context)
        End If

        If Not (__consumers Is Nothing) Then
            __consumers.DepthFirstTraversal(Me, context)
        End If

    End Sub

End Class
#End Region

#Region "begin - overlay"
''' <summary>
''' Combines three attributes with two child elements, events and series; its events child uses the
''' overlayevents type, not events.
''' </summary>
<Serializable(), XmlType("overlay")> Public Class overlay


    ''' <summary>
    ''' chartType and displayOrder are free text, and no values are checked here.
    ''' </summary>
    <XmlAttribute(AttributeName:="chartType", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="string"), EditorBrowsable(EditorBrowsableState.Advanced)> Public __chartType As String
    <XmlAttribute(AttributeName:="displayOrder", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="string"), EditorBrowsable(EditorBrowsableState.Advanced)> Public __displayOrder As String
    ''' <summary>
    ''' Written as an xs:unsignedByte attribute; System.Byte already limits the value to the range 0
    ''' to 255.
    ''' </summary>
    <XmlAttribute(AttributeName:="colorIndex", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="unsignedByte"), EditorBrowsable(EditorBrowsableState.Advanced)> Public __colorIndex As System.Byte
    ''' <summary>
    ''' Controls whether colorIndex is written, by the same memberSpecified convention as gradient.
    ''' </summary>
    <XmlIgnore(), EditorBrowsable(EditorBrowsableState.Advanced)> Public __colorIndexSpecified As Boolean
    ''' <summary>
    ''' The events element maps to overlayevents and the series element maps to overlayseries.
    ''' </summary>
    <XmlElement(type:=GetType(overlayevents), ElementName:="events", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), EditorBrowsable(EditorBrowsableState.Advanced)> Public __events As overlayevents
    <XmlElement(type:=GetType(overlayseries), ElementName:="series", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), EditorBrowsable(EditorBrowsableState.Advanced)> Public __series As overlayseries

    <XmlIgnore()> Public Property chartType() As String
        Get
            Return __chartType
        End Get
        Set(ByVal Value As String)
            __chartType = Value
        End Set
    End Property

    <XmlIgnore()> Public Property displayOrder() As String
        Get
            Return __displayOrder
        End Get
        Set(ByVal Value As String)
            __displayOrder = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting colorIndex through the property marks it as specified.
    ''' </summary>
    <XmlIgnore()> Public Property colorIndex() As System.Byte
        Get
            Return __colorIndex
        End Get
        Set(ByVal Value As System.Byte)
            __colorIndex = Value
            __colorIndexSpecified = True
        End Set
    End Property

    ''' <summary>
    ''' Created on first read like the other child properties; the setter accepts Nothing.
    ''' </summary>
    <XmlIgnore()> Public Property events() As overlayevents
        Get
            If __events Is Nothing Then
                __events = New overlayevents()
            End If
            Return __events
        End Get
        Set(ByVal Value As overlayevents)
            __events = Value
        End Set
    End Property

    <XmlIgnore()> Public Property series() As overlayseries
        Get
            If __series Is Nothing Then
                __series = New overlayseries()
            End If
            Return __series
        End Get
        Set(ByVal Value As overlayseries)
            __series = Value
        End Set
    End Property


    ' Initializes a new instance of the <see cref="overlay"/> class.
    Public Sub New()
        ' Empty strings make a new overlay write chartType and displayOrder as empty attributes; a
        ' Nothing value would make XmlSerializer drop the attribute instead.
        Me.chartType = String.Empty
        Me.displayOrder = String.Empty
        ' colorIndex starts out specified, so a new overlay writes colorIndex="0" until the value
        ' is changed.
        Me.__colorIndexSpecified = True
    End Sub

    ' MakeSchemaCompliant
    '
    ' Makes sure the underlying object model is compliant as determined
    ' by the content model of the underlying XML Schema.
    '
    ' NOTE: You will be unable to save if the object graph does not comply
    Public Sub MakeSchemaCompliant()

        ' Creates events and series if they are absent, then makes each compliant, events first.
        Me.events.MakeSchemaCompliant()
        Me.series.MakeSchemaCompliant()
    End Sub

    Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate

    ''' <summary>
    ''' Raises the overlay event, then descends into events and then series, skipping whichever
    ''' field is still Nothing.
    ''' </summary>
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
#End Region

#Region "begin - overlayevents"
''' <summary>
''' Same shape as events, but its children are the overlay-specific producer and consumer wrappers.
''' </summary>
<Serializable(), XmlType("overlayevents")> Public Class overlayevents


    ''' <summary>
    ''' The element names producers and consumers match those in events, but the .NET types differ,
    ''' and their XmlType names keep them apart.
    ''' </summary>
    <XmlElement(type:=GetType(overlayeventsproducers), ElementName:="producers", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), EditorBrowsable(EditorBrowsableState.Advanced)> Public __producers As overlayeventsproducers
    <XmlElement(type:=GetType(overlayeventsconsumers), ElementName:="consumers", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), EditorBrowsable(EditorBrowsableState.Advanced)> Public __consumers As overlayeventsconsumers

    <XmlIgnore()> Public Property producers() As overlayeventsproducers
        Get
            If __producers Is Nothing Then
                __producers = New overlayeventsproducers()
            End If
            Return __producers
        End Get
        Set(ByVal Value As overlayeventsproducers)
            __producers = Value
        End Set
    End Property

    <XmlIgnore()> Public Property consumers() As overlayeventsconsumers
        Get
            If __consumers Is Nothing Then
                __consumers = New overlayeventsconsumers()
            End If
            Return __consumers
        End Get
        Set(ByVal Value As overlayeventsconsumers)
            __consumers = Value
        End Set
    End Property


    ' Initializes a new instance of the <see cref="overlayevents"/> class.
    Public Sub New()
    End Sub

    ' MakeSchemaCompliant
    '
    ' Makes sure the underlying object model is compliant as determined
    ' by the content model of the underlying XML Schema.
    '
    ' NOTE: You will be unable to save if the object graph does not comply
    Public Sub MakeSchemaCompliant()

        ' Ensures that both children exist and are compliant, producers first.
        Me.producers.MakeSchemaCompliant()
        Me.consumers.MakeSchemaCompliant()
    End Sub

    Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate

    Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
        RaiseEvent DepthFirstTraversalEvent(Me, parent, context)

        ' Children are visited in the same producers-then-consumers order, with this node as their
        ' parent.
        If Not (__producers Is Nothing) Then
            __producers.DepthFirstTraversal(Me, context)
        End If

        If Not (__consumers Is Nothing) Then
            __consumers.DepthFirstTraversal(Me, context)
        End If

    End Sub

End Class
#End Region

#Region "begin - overlayeventsproducers"
''' <summary>
''' List wrapper over overlayeventsproducerscolumn entries, with the same Add, Item, Count, Clear
''' and Remove members as format.
''' </summary>
<Serializable(), XmlType("overlayeventsproducers")> Public Class overlayeventsproducers


    <System.Runtime.InteropServices.DispId(-4)> Public Function GetEnumerator() As System.Collections.IEnumerator
        Return Me.columnCollection.GetEnumerator()
    End Function

    Public Function Add(ByVal obj As overlayeventsproducerscolumn) As overlayeventsproducerscolumn
        Return Me.columnCollection.Add(obj)
    End Function

    <XmlIgnore()> Default Public ReadOnly Property Item(ByVal index As Integer) As overlayeventsproducerscolumn
        Get
            Return Me.columnCollection.Item(index)
        End Get
    End Property

    <XmlIgnore()> Public ReadOnly Property Count() As Integer
        Get
            Return Me.columnCollection.Count
        End Get
    End Property

    Public Sub Clear()
        Me.columnCollection.Clear()
    End Sub
    Public Function Remove(ByVal index As Integer) As overlayeventsproducerscolumn
        Dim retObj As overlayeventsproducerscolumn = Me.columnCollection.Item(index)
        Remove = retObj
        Me.columnCollection.Remove(retObj)
    End Function
    Public Sub Remove(ByVal obj As Object)
        Me.columnCollection.Remove(CType(obj, overlayeventsproducerscolumn))
    End Sub


    ''' <summary>
    ''' Entries serialize as repeated column elements placed directly inside producers.
    ''' </summary>
    <XmlElement(type:=GetType(overlayeventsproducerscolumn), ElementName:="column", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), EditorBrowsable(EditorBrowsableState.Advanced)> Public __columnCollection As overlayeventsproducerscolumnCollection

    <XmlIgnore()> Public Property columnCollection() As overlayeventsproducerscolumnCollection
        Get
            If __columnCollection Is Nothing Then
                __columnCollection = New overlayeventsproducerscolumnCollection()
            End If
            Return __columnCollection
        End Get
        Set(ByVal Value As overlayeventsproducerscolumnCollection)
            __columnCollection = Value
        End Set
    End Property


    ' Initializes a new instance of the <see cref="overlayeventsproducers"/> class.
    Public Sub New()
    End Sub

    ' MakeSchemaCompliant
    '
    ' Makes sure the underlying object model is compliant as determined
    ' by the content model of the underlying XML Schema.
    '
    ' NOTE: You will be unable to save if the object graph does not comply
    Public Sub MakeSchemaCompliant()
        ' An empty list gets one default producer column; existing columns are each made compliant
        ' in order.
        If Me.columnCollection.Count = 0 Then
            Dim temp As overlayeventsproducerscolumn = Me.columnCollection.Add()
            temp.MakeSchemaCompliant()
        Else
            Dim instance As overlayeventsproducerscolumn
            For Each instance In Me.columnCollection
                instance.MakeSchemaCompliant()
            Next
        End If
    End Sub

    Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate

    ''' <summary>
    ''' Raises this class's own shared event, then visits each column in order with this wrapper as
    ''' the parent.
    ''' </summary>
    Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
        RaiseEvent DepthFirstTraversalEvent(Me, parent, context)

        If Not (__columnCollection Is Nothing) Then
            Dim instance As overlayeventsproducerscolumn
            For Each instance In __columnCollection
                instance.DepthFirstTraversal(Me, context)
            Next
        End If


    End Sub

End Class
#End Region

#Region "begin - overlayeventsconsumers"
''' <summary>
''' Same list-wrapper shape, this time for overlayeventsconsumerscolumn entries.
''' </summary>
<Serializable(), XmlType("overlayeventsconsumers")> Public Class overlayeventsconsumers


    <System.Runtime.InteropServices.DispId(-4)> Public Function GetEnumerator() As System.Collections.IEnumerator
        Return Me.columnCollection.GetEnumerator()
    End Function

    Public Function Add(ByVal obj As overlayeventsconsumerscolumn) As overlayeventsconsumerscolumn
        Return Me.columnCollection.Add(obj)
    End Function

    <XmlIgnore()> Default Public ReadOnly Property Item(ByVal index As Integer) As overlayeventsconsumerscolumn
        Get
            Return Me.columnCollection.Item(index)
        End Get
    End Property

    <XmlIgnore()> Public ReadOnly Property Count() As Integer
        Get
            Return Me.columnCollection.Count
        End Get
    End Property

    Public Sub Clear()
        Me.columnCollection.Clear()
    End Sub
    Public Function Remove(ByVal index As Integer) As overlayeventsconsumerscolumn
        Dim retObj As overlayeventsconsumerscolumn = Me.columnCollection.Item(index)
        Remove = retObj
        Me.columnCollection.Remove(retObj)
    End Function
    Public Sub Remove(ByVal obj As Object)
        Me.columnCollection.Remove(CType(obj, overlayeventsconsumerscolumn))
    End Sub


    ''' <summary>
    ''' Entries serialize as repeated column elements placed directly inside consumers.
    ''' </summary>
    <XmlElement(type:=GetType(overlayeventsconsumerscolumn), ElementName:="column", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), EditorBrowsable(EditorBrowsableState.Advanced)> Public __columnCollection As overlayeventsconsumerscolumnCollection

    <XmlIgnore()> Public Property columnCollection() As overlayeventsconsumerscolumnCollection
        Get
            If __columnCollection Is Nothing Then
                __columnCollection = New overlayeventsconsumerscolumnCollection()
            End If
            Return __columnCollection
        End Get
        Set(ByVal Value As overlayeventsconsumerscolumnCollection)
            __columnCollection = Value
        End Set
    End Property


    ' Initializes a new instance of the <see cref="overlayeventsconsumers"/> class.
    Public Sub New()
    End Sub

    ' MakeSchemaCompliant
    '
    ' Makes sure the underlying object model is compliant as determined
    ' by the content model of the underlying XML Schema.
    '
    ' NOTE: You will be unable to save if the object graph does not comply
    Public Sub MakeSchemaCompliant()
        ' For example, a consumers node with no columns ends with exactly one column whose name
        ' and default are empty strings, while a node with three columns keeps all three and makes
        ' each compliant.
        If Me.columnCollection.Count = 0 Then
            Dim temp As overlayeventsconsumerscolumn = Me.columnCollection.Add()
            temp.MakeSchemaCompliant()
        Else
            Dim instance As overlayeventsconsumerscolumn
            For Each instance In Me.columnCollection
                instance.MakeSchemaCompliant()
            Next
        End If
    End Sub

    Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate

    Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
        RaiseEvent DepthFirstTraversalEvent(Me, parent, context)

        ' Only existing entries are visited; a list that was never read is still Nothing and is
        ' skipped.
        If Not (__columnCollection Is Nothing) Then
            Dim instance As overlayeventsconsumerscolumn
            For Each instance In __columnCollection
                instance.DepthFirstTraversal(Me, context)
            Next
        End If


    End Sub

End Class
#End Region

#Region "begin - overlayeventsconsumerscolumnCollection"
    ''' <summary>
    ''' Typed wrapper over ArrayList that inherits its growth, indexing and exceptions, and adds
    ''' members that take and return overlayeventsconsumerscolumn.
    ''' </summary>
    <Serializable(), EditorBrowsable(EditorBrowsableState.Advanced)> Public Class overlayeventsconsumerscolumnCollection
        Inherits System.Collections.ArrayList


        ' Initializes a new instance of the <see cref="overlayeventsconsumerscolumnCollection"/> class.
        <DebuggerNonUserCode()> Public Sub New()
        End Sub

        ' Adds a <see cref="overlayeventsconsumerscolumn"/> to the end of the collection.
        Public Function Add(ByVal obj As overlayeventsconsumerscolumn) As overlayeventsconsumerscolumn
            ' Returns the argument itself, not the index that ArrayList.Add gives, which lets the
            ' Add overload below return the new entry.
            MyBase.Add(obj)
            Return obj
        End Function

        ' Adds a overlayeventsconsumerscolumn with the specified values to the end of the collection.
        Public Function Add() As overlayeventsconsumerscolumn
            ' Creates a column with empty name and default, then appends it; the consumers wrapper
            ' relies on this to fill an empty list in MakeSchemaCompliant.
            Return Add(New overlayeventsconsumerscolumn())
        End Function

        ' Inserts a <see cref="overlayeventsconsumerscolumn"/> into the collection at the specified location.
        Public Sub Insert(ByVal index As Integer, ByVal obj As overlayeventsconsumerscolumn)
            ' index may equal Count, which appends; any index outside 0 to Count throws
            ' ArgumentOutOfRangeException.
            MyBase.Insert(index, obj)
        End Sub

        ' Removes the first occurrence of a specific <see cref="overlayeventsconsumerscolumn"/> from the collection.
        Public Sub Remove(ByVal obj As overlayeventsconsumerscolumn)
            ' Matches by Equals, which for this class is reference equality, and removes only the
            ' first match; an item that is not in the list is ignored.
            MyBase.Remove(obj)
        End Sub

        'Returns a <see cref="overlayeventsconsumerscolumn"/> at a specified location in the collection.
        Default Public Overloads Property Item(ByVal index As Integer) As overlayeventsconsumerscolumn
            Get
                ' The cast back from Object throws InvalidCastException if the slot holds some
                ' other type.
                Return CType(MyBase.Item(index), overlayeventsconsumerscolumn)
            End Get
            Set(ByVal Value As overlayeventsconsumerscolumn)
                ' Only the parameter type constrains the value, so Nothing is accepted and stored.
                MyBase.Item(index) = Value
            End Set
        End Property

    End Class


#End Region
#Region "begin - overlayeventsconsumerscolumn"
''' <summary>
''' Leaf of the tree: two string attributes and no child elements.
''' </summary>
<Serializable(), XmlType("overlayeventsconsumerscolumn")> Public Class overlayeventsconsumerscolumn


    ''' <summary>
    ''' The name and default attributes are unqualified, so they belong to no namespace, while the
    ''' elements that contain them are namespace-qualified.
    ''' </summary>
    <XmlAttribute(AttributeName:="name", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="string"), EditorBrowsable(EditorBrowsableState.Advanced)> Public __name As String
    <XmlAttribute(AttributeName:="default", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="string"), EditorBrowsable(EditorBrowsableState.Advanced)> Public __default As String

    <XmlIgnore()> Public Property name() As String
        Get
            Return __name
        End Get
        Set(ByVal Value As String)
            __name = Value
        End Set
    End Property

    ''' <summary>
    ''' Brackets are needed because Default is a Visual Basic keyword; the XML attribute is still
    ''' named default.
    ''' </summary>
    <XmlIgnore()> Public Property [default]() As String
        Get
            Return __default
        End Get
        Set(ByVal Value As String)
            __default = Value
        End Set
    End Property


    ' Initializes a new instance of the <see cref="overlayeventsconsumerscolumn"/> class.
    Public Sub New()
        ' Both attributes start as empty strings, so a new column writes its name and default
        ' attributes even if they are never set.
        Me.name = String.Empty
        Me.[default] = String.Empty
    End Sub

    ' MakeSchemaCompliant
    '
    ' Makes sure the underlying object model is compliant as determined
    ' by the content model of the underlying XML Schema.
    '
    ' NOTE: You will be unable to save if the object graph does not comply
    Public Sub MakeSchemaCompliant()
    End Sub

    ''' <summary>
    ''' Each class has its own shared event; this one fires for every consumer column that is
    ''' visited.
    ''' </summary>
    Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate

    ''' <summary>
    ''' This is a leaf node, so the traversal ends here once the event has been raised.
    ''' </summary>
    Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
        RaiseEvent DepthFirstTraversalEvent(Me, parent, context)

    End Sub

End Class
#End Region

End Namespace
