' Defines the classes that XmlSerializer maps to and from a report XML document, with report as
' the root element and series, stroke, quadrants, quadranttitle and QuadrantTitleDefaults as
' nested parts. strokeCollection and QuadrantTitleDefaultsCollection are typed wrappers over
' ArrayList. Each mapped value lives in a public double-underscore field that carries the XML
' attribute, while the matching property is XmlIgnore'd and wraps that field, in several cases
' creating a missing child when it is first read. Constructors fill in defaults, and
' MakeSchemaCompliant walks down through the properties so that absent children and empty lists
' get a default entry. DepthFirstTraversal walks the same tree pre-order through the fields,
' raising each class's shared DepthFirstTraversalEvent with the node, its parent and a
' caller-supplied context.
Option Strict Off
Option Explicit On

Imports System
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Collections
Imports System.ComponentModel

Namespace Reports

    '''<summary>
    ''' Provide a string for the SchemaVersion Namespace attribute.
    '''</summary>
    Public Module Declarations
        Public Const SchemaVersion As String = ""
    End Module

    ''' <remarks/>
    <System.SerializableAttribute(), _
     System.Xml.Serialization.XmlRoot(ElementName:="report", IsNullable:=False)> _
    Public Class report


        ''' <remarks/>
        <System.Xml.Serialization.XmlAttribute(AttributeName:="name", DataType:="string", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified), _
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> Public __name As String

        ''' <remarks/>
        <System.Xml.Serialization.XmlIgnore()> Public Property name() As String
            Get
                ' XmlSerializer reads and writes the __name field through its XmlAttribute
                ' mapping; this property is XmlIgnore'd, so it only wraps the field and adds no
                ' second name attribute. The same split holds for every property in this file.
                Return __name
            End Get
            Set(ByVal Value As String)
                __name = Value
            End Set
        End Property

        ''' <remarks/>
        <System.Xml.Serialization.XmlAttribute(AttributeName:="id", DataType:="string", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified), _
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> Public __id As String

        ''' <remarks/>
        <System.Xml.Serialization.XmlIgnore()> Public Property id() As String
            Get
                Return __id
            End Get
            Set(ByVal Value As String)
                __id = Value
            End Set
        End Property

        ''' <remarks/>
        <System.Xml.Serialization.XmlElement(ElementName:="title", Type:=GetType(title), IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), _
            System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> Public __title As title

        ''' <remarks/>
        <System.Xml.Serialization.XmlIgnore()> Public Property title() As title
            Get

                ' Reading title never yields Nothing: a missing title is created and stored here,
                ' so even a read-only access makes a title element appear on the next
                ' serialization. Code that must tell an absent title from an empty one has to test
                ' __title directly, as DepthFirstTraversal does.
                If (__title Is Nothing) Then
                    __title = New title
                End If

                Return __title
            End Get
            Set(ByVal Value As title)
                ' Assigning Nothing clears the field, and XmlSerializer then omits the title
                ' element because IsNullable is False. The next read of the property recreates an
                ' empty title.
                __title = Value
            End Set
        End Property


        ''' <remarks/>
        <System.Xml.Serialization.XmlElement(ElementName:="palettes", Type:=GetType(palettes), IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), _
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> Public __palettes As palettes

        ''' <remarks/>
        <System.Xml.Serialization.XmlIgnore()> Public Property palettes() As palettes
            Get

                ' This getter creates palettes on read in the same way as title. The constructor
                ' already fills this field, so the getter only has to create one after Nothing has
                ' been assigned.
                If (__palettes Is Nothing) Then
                    __palettes = New palettes
                End If

                Return __palettes
            End Get
            Set(ByVal Value As palettes)
                __palettes = Value
            End Set
        End Property

        ''' <remarks/>
        <System.Xml.Serialization.XmlElement(ElementName:="format", Type:=GetType(format), IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), _
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> Public __format As format

        ''' <remarks/>
        <System.Xml.Serialization.XmlIgnore()> Public Property format() As format
            Get

                ' The constructor never creates format, so a new report has no format element
                ' until this getter, MakeSchemaCompliant or an assignment supplies one.
                If (__format Is Nothing) Then
                    __format = New format
                End If

                Return __format
            End Get
            Set(ByVal Value As format)
                __format = Value
            End Set
        End Property

        ''' <remarks/>
        <System.Xml.Serialization.XmlElement(ElementName:="quadrants", Type:=GetType(quadrants), IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), _
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> Public __quadrants As quadrants

        ''' <remarks/>
        <System.Xml.Serialization.XmlIgnore()> Public Property quadrants() As quadrants
            Get

                ' Like format, quadrants starts as Nothing and is created here on first read. A
                ' quadrants created this way holds no quadrant until MakeSchemaCompliant adds one.
                If (__quadrants Is Nothing) Then
                    __quadrants = New quadrants
                End If

                Return __quadrants
            End Get
            Set(ByVal Value As quadrants)
                __quadrants = Value
            End Set
        End Property

        ''' <remarks/>
        Public Sub New()
            ' XmlSerializer runs this parameterless constructor before it reads a document, so the
            ' name, title and palettes set here stay in place for any attribute or element the
            ' input lacks. format and quadrants are left as Nothing.
            MyBase.New()

            ' 
            ' Construct defaults.
            ' 
            Dim newStroke As stroke = Nothing
            Dim newColor As color = Nothing

            ' set report name
            Me.name = "Untitled"

            ' Set symbols for the title quadrant
            If (Me.__title Is Nothing) Then
                ' The title is filled through the __title field rather than through the title
                ' property, so this block must create the instance itself before assigning its
                ' members.
                Me.__title = New title
            End If
            Me.__title.label = ""
            Me.__title.list = ""
            Me.__title.url = ""
            ' A new defaults object is attached and given an empty field and a zero value, so the
            ' title carries one default entry from the start.
            Me.__title.defaults = New defaults
            Me.__title.defaults.field = ""
            Me.__title.defaults.value = 0

            ' 
            ' Create a new default palette.
            ' 
            If (Me.__palettes Is Nothing) Then
                ' palettes, lineSeries and pieSeries are each created only if missing. The Add
                ' calls below always append, so the default entries go after anything a series
                ' already held.
                Me.__palettes = New palettes
            End If
            'create lineSeries palette
            If (Me.__palettes.lineSeries Is Nothing) Then
                Me.__palettes.lineSeries = New lineSeries
            End If
            'create pieSeries palette
            If (Me.__palettes.pieSeries Is Nothing) Then
                Me.__palettes.pieSeries = New pieSeries
            End If

            ' fill with default colors
            '
            Me.__palettes.lineSeries.gradient = False
            ' Twelve line strokes are appended in this order, each one a freshly constructed
            ' stroke, so no instance is shared between palette positions. Each gets a colour
            ' string, stored exactly as written and never parsed here, and weight 3. The weight
            ' setter also sets __weightSpecified, so the weight attribute is written.
            newStroke = New stroke
            newStroke.fromColor = "0x3E92D8"
            newStroke.weight = 3
            Me.__palettes.lineSeries.Add(newStroke)
            newStroke = New stroke
            newStroke.fromColor = "0x709E25"
            newStroke.weight = 3
            Me.__palettes.lineSeries.Add(newStroke)
            newStroke = New stroke
            newStroke.fromColor = "0xA03C7F"
            newStroke.weight = 3
            Me.__palettes.lineSeries.Add(newStroke)
            newStroke = New stroke
            newStroke.fromColor = "0xB69B49"
            newStroke.weight = 3
            Me.__palettes.lineSeries.Add(newStroke)
            newStroke = New stroke
            newStroke.fromColor = "0xFF6600"
            newStroke.weight = 3
            Me.__palettes.lineSeries.Add(newStroke)
            newStroke = New stroke
            newStroke.fromColor = "0x0069BF"
            newStroke.weight = 3
            Me.__palettes.lineSeries.Add(newStroke)
            newStroke = New stroke
            newStroke.fromColor = "0xA58B47"
            newStroke.weight = 3
            Me.__palettes.lineSeries.Add(newStroke)
            newStroke = New stroke
            newStroke.fromColor = "0xC370A8"
            newStroke.weight = 3
            Me.__palettes.lineSeries.Add(newStroke)
            newStroke = New stroke
            newStroke.fromColor = "0x95BB5D"
            newStroke.weight = 3
            Me.__palettes.lineSeries.Add(newStroke)
            newStroke = New stroke
            newStroke.fromColor = "0x8EC6EF"
            newStroke.weight = 3
            Me.__palettes.lineSeries.Add(newStroke)
            newStroke = New stroke
            newStroke.fromColor = "0xE0D1AB"
            newStroke.weight = 3
            Me.__palettes.lineSeries.Add(newStroke)
            newStroke = New stroke
            newStroke.fromColor = "0xDEB0CF"
            newStroke.weight = 3
            Me.__palettes.lineSeries.Add(newStroke)

            'default pieSeries palette
            newColor = New color
            ' Twelve pie colours follow, each a new color with fromValue and toValue strings and
            ' ratios from 0 to 1. CByte converts the strings "0" and "1" to the Byte values 0 and
            ' 1 at run time. A string that is not a whole number from 0 to 255 would throw here.
            newColor.fromValue = "0x3E92D8"
            newColor.toValue = "0x3366cc"
            newColor.fromRatio = CByte("0")
            newColor.toRatio = CByte("1")
            Me.__palettes.pieSeries.Add(newColor)
            newColor = New color
            newColor.fromValue = "0x669966"
            newColor.toValue = "0x709E25"
            newColor.fromRatio = CByte("0")
            newColor.toRatio = CByte("1")
            Me.__palettes.pieSeries.Add(newColor)
            newColor = New color
            newColor.fromValue = "0xA03C7F"
            newColor.toValue = "0x663366"
            newColor.fromRatio = CByte("0")
            newColor.toRatio = CByte("1")
            Me.__palettes.pieSeries.Add(newColor)
            newColor = New color
            newColor.fromValue = "0xB69B49"
            newColor.toValue = "0x996600"
            newColor.fromRatio = CByte("0")
            newColor.toRatio = CByte("1")
            Me.__palettes.pieSeries.Add(newColor)
            newColor = New color
            newColor.fromValue = "0xFF6600"
            newColor.toValue = "0x994C34"
            newColor.fromRatio = CByte("0")
            newColor.toRatio = CByte("1")
            Me.__palettes.pieSeries.Add(newColor)
            newColor = New color
            newColor.fromValue = "0x0069BF"
            newColor.toValue = "0x0066cc"
            newColor.fromRatio = CByte("0")
            newColor.toRatio = CByte("1")
            Me.__palettes.pieSeries.Add(newColor)
            newColor = New color
            newColor.fromValue = "0xA58B47"
            newColor.toValue = "0xcc9933"
            newColor.fromRatio = CByte("0")
            newColor.toRatio = CByte("1")
            Me.__palettes.pieSeries.Add(newColor)
            newColor = New color
            newColor.fromValue = "0xF7CF73"
            newColor.toValue = "0xE78E4A"
            newColor.fromRatio = CByte("0")
            newColor.toRatio = CByte("1")
            Me.__palettes.pieSeries.Add(newColor)
            newColor = New color
            newColor.fromValue = "0xBA9886"
            newColor.toValue = "0xAE775B"
            newColor.fromRatio = CByte("0")
            newColor.toRatio = CByte("1")
            Me.__palettes.pieSeries.Add(newColor)
            newColor = New color
            newColor.fromValue = "0xCE694A"
            newColor.toValue = "0xAD3818"
            newColor.fromRatio = CByte("0")
            newColor.toRatio = CByte("1")
            Me.__palettes.pieSeries.Add(newColor)
            newColor = New color
            newColor.fromValue = "0xFFFBC6"
            newColor.toValue = "0xE7D38C"
            newColor.fromRatio = CByte("0")
            newColor.toRatio = CByte("1")
            Me.__palettes.pieSeries.Add(newColor)
            newColor = New color
            newColor.fromValue = "0xFFFBC6"
            newColor.toValue = "0xE7D38C"
            newColor.fromRatio = CByte("0")
            newColor.toRatio = CByte("1")
            Me.__palettes.pieSeries.Add(newColor)

        End Sub

        ''' <remarks/>
        Public Sub MakeSchemaCompliant()
            ' These calls go through the properties, not the fields, so a child that is Nothing is
            ' first created by its getter and then made compliant. After this call format and
            ' quadrants exist and will serialize even on a fresh report. The order (title,
            ' palettes, format, quadrants) matches DepthFirstTraversal.
            Me.title.MakeSchemaCompliant()
            Me.palettes.MakeSchemaCompliant()
            Me.format.MakeSchemaCompliant()
            Me.quadrants.MakeSchemaCompliant()
        End Sub


        ''' <remarks/>
        Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate

        ''' <remarks/>
        Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)

            ' The node is reported before its children, which makes the walk pre-order. The event
            ' is Shared, so one handler on report.DepthFirstTraversalEvent hears every report
            ' instance. Nodes of other classes raise their own class's shared event, so a handler
            ' that wants every node must subscribe to each class. For the root, parent is whatever
            ' the caller passes; children receive Me.
            RaiseEvent DepthFirstTraversalEvent(Me, parent, context)

            ' Fields are tested instead of properties so that a traversal never creates a missing
            ' child. An absent child and its whole subtree are skipped. Is binds tighter than Not,
            ' so this reads as Not (field Is Nothing).
            If (Not (Me.__title) Is Nothing) Then
                Me.__title.DepthFirstTraversal(Me, context)
            End If

            If (Not (Me.__palettes) Is Nothing) Then
                Me.__palettes.DepthFirstTraversal(Me, context)
            End If

            If (Not (Me.__format) Is Nothing) Then
                Me.__format.DepthFirstTraversal(Me, context)
            End If

            If (Not (Me.__quadrants) Is Nothing) Then
                Me.__quadrants.DepthFirstTraversal(Me, context)
            End If

        End Sub

    End Class

    ''' <remarks/>
    <System.SerializableAttribute(), _
     System.Xml.Serialization.XmlType(TypeName:="series")> _
    Public Class series


        ''' <remarks/>
        <System.Xml.Serialization.XmlAttribute(AttributeName:="yAxis", DataType:="string", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified), _
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> Public __yAxis As String

        ''' <remarks/>
        <System.Xml.Serialization.XmlIgnore()> Public Property yAxis() As String
            Get
                Return __yAxis
            End Get
            Set(ByVal Value As String)
                __yAxis = Value
            End Set
        End Property

        ''' <remarks/>
        <System.Xml.Serialization.XmlAttribute(AttributeName:="xAxis", DataType:="string", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified), _
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> Public __xAxis As String

        ''' <remarks/>
        <System.Xml.Serialization.XmlIgnore()> Public Property xAxis() As String
            Get
                Return __xAxis
            End Get
            Set(ByVal Value As String)
                __xAxis = Value
            End Set
        End Property

        ''' <remarks/>
        <System.Xml.Serialization.XmlAttribute(AttributeName:="form", DataType:="string", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified), _
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> Public __form As String

        ''' <remarks/>
        <System.Xml.Serialization.XmlIgnore()> Public Property form() As String
            Get
                Return __form
            End Get
            Set(ByVal Value As String)
                __form = Value
            End Set
        End Property

        ''' <remarks/>
        Public Sub New()
            ' All three attributes start as empty strings rather than Nothing. XmlSerializer omits
            ' a Nothing string attribute but writes an empty one, so a new series serializes with
            ' yAxis, xAxis and form present and empty.
            MyBase.New()

            ' 
            ' Construct defaults.
            ' 
            Me.yAxis = ""
            Me.xAxis = ""
            Me.form = ""

        End Sub

        ''' <remarks/>
        Public Sub MakeSchemaCompliant()
        End Sub


        ''' <remarks/>
        Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate

        ''' <remarks/>
        Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)

            ' series has no child members, so the traversal ends after raising series' own shared
            ' event.
            RaiseEvent DepthFirstTraversalEvent(Me, parent, context)

        End Sub

    End Class


    ''' <remarks/>
    <System.SerializableAttribute(), _
     System.Xml.Serialization.XmlType(TypeName:="stroke")> _
    Public Class stroke


        ''' <remarks/>
        <System.Xml.Serialization.XmlAttribute(AttributeName:="fromColor", DataType:="string", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified), _
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> Public __fromColor As String

        ''' <remarks/>
        <System.Xml.Serialization.XmlIgnore()> Public Property fromColor() As String
            Get
                Return __fromColor
            End Get
            Set(ByVal Value As String)
                __fromColor = Value
            End Set
        End Property

        ''' <remarks/>
        <System.Xml.Serialization.XmlAttribute(AttributeName:="weight", DataType:="unsignedByte", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified), _
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> Public __weight As Byte

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnore(), _
        System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> Public __weightSpecified As Boolean

        ''' <remarks/>
        <System.Xml.Serialization.XmlIgnore()> Public Property weight() As Byte
            Get
                Return __weight
            End Get
            Set(ByVal Value As Byte)
                __weight = Value
                ' Every assignment, including one of 0, marks the weight as specified.
                ' XmlSerializer pairs __weightSpecified with __weight by name: it writes the
                ' weight attribute only while the flag is True, and it sets the flag when a
                ' document it reads has the attribute.
                __weightSpecified = True
            End Set
        End Property

        ''' <remarks/>
        Public Sub New()
            MyBase.New()

            ' 
            ' Construct defaults.
            ' 
            Me.fromColor = ""
            ' The flag is set before __weight has ever been assigned. As a result, a stroke whose
            ' weight was never set is still written with weight 0 and an empty fromColor.
            __weightSpecified = True

        End Sub

        ''' <remarks/>
        Public Sub MakeSchemaCompliant()
        End Sub


        ''' <remarks/>
        Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate

        ''' <remarks/>
        Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)

            ' stroke has no children, so only stroke's own shared event is raised.
            RaiseEvent DepthFirstTraversalEvent(Me, parent, context)

        End Sub

    End Class

    ''' <remarks/>
    <System.SerializableAttribute(), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Class strokeCollection
        Inherits System.Collections.ArrayList

        ''' <remarks/>
        Public Overloads Function Add(ByVal obj As stroke) As stroke
            ' This overload returns the stroke itself, where ArrayList.Add returns an index, so a
            ' caller can fill the stroke straight away. The base Add(Object) is still reachable
            ' and accepts any type, and the typed Item getter would throw InvalidCastException on
            ' such an entry.
            MyBase.Add(obj)
            Add = obj
        End Function

        ''' <remarks/>
        Public Overloads Function Add() As stroke
            ' Appends a default stroke and returns it. The new stroke has an empty fromColor and
            ' weight 0 already marked as specified.
            Add = Add(New stroke)
        End Function

        ''' <remarks/>
        Public Overloads Sub Insert(ByVal index As Integer, ByVal obj As stroke)
            ' ArrayList.Insert accepts an index from 0 to Count inclusive. An index of Count
            ' appends, and anything outside that range throws ArgumentOutOfRangeException.
            MyBase.Insert(index, obj)
        End Sub


        ''' <remarks/>
        Public Overloads Sub Remove(ByVal obj As stroke)
            ' Removes the first element that Equals obj. stroke does not override Equals, so this
            ' is reference identity. If there is no match, the list is unchanged.
            MyBase.Remove(obj)
        End Sub


        ''' <remarks/>
        Public Default Overloads Property Item(ByVal index As Integer) As stroke
            Get
                ' The CType cast throws InvalidCastException for an element that is not a stroke.
                ' A Nothing element comes back as Nothing.
                Return CType(MyBase.Item(index), stroke)
            End Get
            Set(ByVal Value As stroke)
                MyBase.Item(index) = Value
            End Set
        End Property

    End Class

    ''' <remarks/>
    <System.SerializableAttribute(), _
     System.Xml.Serialization.XmlType(TypeName:="quadrants")> _
    Public Class quadrants

        Inherits System.Object

        ''' <remarks/>
        <System.Xml.Serialization.XmlElement(ElementName:="quadrant", Type:=GetType(quadrant), IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), _
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> Public __quadrantCollection As QuadrantCollection

        ''' <remarks/>
        <System.Runtime.InteropServices.DispId(-4)> Function GetEnumerator() As System.Collections.IEnumerator
            ' DispId -4 marks this as the COM enumeration member. quadrants does not implement
            ' IEnumerable, so XmlSerializer maps it as an ordinary element, and its quadrant
            ' children come from __quadrantCollection as repeated quadrant elements with no extra
            ' wrapper.
            Return Me.quadrantCollection.GetEnumerator
        End Function

        ''' <remarks/>
        Function Add(ByVal obj As quadrant) As quadrant
            ' Add, Item, Count, Clear and both Remove overloads forward through the
            ' quadrantCollection property. They therefore work on a quadrants whose collection was
            ' never set, and calling one of them creates the collection.
            Return Me.quadrantCollection.Add(obj)
        End Function

        ''' <remarks/>
        <System.Xml.Serialization.XmlIgnore()> Default ReadOnly Property Item(ByVal index As Integer) As quadrant
            Get
                Return Me.quadrantCollection.Item(index)
            End Get
        End Property

        ''' <remarks/>
        <System.Xml.Serialization.XmlIgnore()> ReadOnly Property Count() As Integer
            Get
                Return Me.quadrantCollection.Count
            End Get
        End Property

        ''' <remarks/>
        Sub Clear()
            Me.quadrantCollection.Clear()
        End Sub

        ''' <remarks/>
        Function Remove(ByVal index As Integer) As quadrant
            ' The item is fetched first so that it can be returned, then removed by value. Removal
            ' takes the first equal entry, which is the one at index whenever that quadrant
            ' appears in the list once.
            Dim returnObj As quadrant = Me.quadrantCollection.Item(index)
            Remove = returnObj
            Me.quadrantCollection.Remove(returnObj)
        End Function

        ''' <remarks/>
        Sub Remove(ByVal obj As Object)
            ' CType throws InvalidCastException if obj is neither Nothing nor a quadrant.
            Me.quadrantCollection.Remove(CType(obj, quadrant))
        End Sub


        ''' <remarks/>
        <System.Xml.Serialization.XmlIgnore()> Public Property quadrantCollection() As QuadrantCollection
            Get

                If (__quadrantCollection Is Nothing) Then
                    __quadrantCollection = New QuadrantCollection
                End If

                Return __quadrantCollection
            End Get
            Set(ByVal Value As QuadrantCollection)
                ' Assigning Nothing is allowed. The next read of this property creates a fresh,
                ' empty collection.
                __quadrantCollection = Value
            End Set
        End Property

        ''' <remarks/>
        Public Sub New()
            ' A new quadrants holds no collection yet. MakeSchemaCompliant, or any member that
            ' goes through quadrantCollection, creates it.
            MyBase.New()
        End Sub

        ''' <remarks/>
        Public Sub MakeSchemaCompliant()
            Dim item As quadrant

            ' An empty list gets one default quadrant, which is added and made compliant, so at
            ' least one quadrant element is written. A non-empty list keeps its items, and each
            ' item is only made compliant. For example, Count 0 becomes 1, while Count 3 stays 3.
            If (Me.quadrantCollection.Count = 0) Then
                item = Me.quadrantCollection.Add()
                item.MakeSchemaCompliant()
            Else
                For Each existingItem As quadrant In Me.quadrantCollection
                    existingItem.MakeSchemaCompliant()
                Next
            End If
        End Sub


        ''' <remarks/>
        Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate

        ''' <remarks/>
        Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
            Dim item As quadrant

            ' This node is raised before its quadrants. The quadrants are then visited in list
            ' order, with this object as their parent. A Nothing field means nothing below is
            ' visited and no collection is created.
            RaiseEvent DepthFirstTraversalEvent(Me, parent, context)

            If (Not (Me.__quadrantCollection) Is Nothing) Then
                For Each item In Me.__quadrantCollection
                    item.DepthFirstTraversal(Me, context)
                Next
            End If

        End Sub


    End Class

    ''' <remarks/>
    <System.SerializableAttribute(), _
     System.Xml.Serialization.XmlType(TypeName:="quadranttitle")> _
    Public Class quadranttitle

        Inherits System.Object

        ''' <remarks/>
        <System.Xml.Serialization.XmlAttribute(AttributeName:="label", DataType:="string", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified), _
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> Public __label As String

        ''' <remarks/>
        <System.Xml.Serialization.XmlAttribute(AttributeName:="list", DataType:="string", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified), _
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> Public __list As String

        ''' <remarks/>
        <System.Xml.Serialization.XmlAttribute(AttributeName:="url", DataType:="string", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified), _
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> Public __url As String

        ''' <remarks/>
        <System.Xml.Serialization.XmlAttribute(AttributeName:="QueryId", DataType:="string", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified), _
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> Public __QueryId As String

        ''' <remarks/>
        <System.Xml.Serialization.XmlElement(ElementName:="defaults", Type:=GetType(QuadrantTitleDefaults), IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), _
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> Public __defaultsCollection As QuadrantTitleDefaultsCollection

        ''' <remarks/>
        <System.Xml.Serialization.XmlText(DataType:="string"), _
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> Public __MixedValue As String

        ''' <remarks/>
        <System.Runtime.InteropServices.DispId(-4)> Function GetEnumerator() As System.Collections.IEnumerator
            ' This uses the same forwarding pattern as quadrants, here over the list that
            ' XmlSerializer writes as repeated defaults elements.
            Return Me.defaultsCollection.GetEnumerator
        End Function

        ''' <remarks/>
        Function Add(ByVal obj As QuadrantTitleDefaults) As QuadrantTitleDefaults
            Return Me.defaultsCollection.Add(obj)
        End Function

        ''' <remarks/>
        <System.Xml.Serialization.XmlIgnore()> Default ReadOnly Property Item(ByVal index As Integer) As QuadrantTitleDefaults
            Get
                Return Me.defaultsCollection.Item(index)
            End Get
        End Property

        ''' <remarks/>
        <System.Xml.Serialization.XmlIgnore()> ReadOnly Property Count() As Integer
            Get
                Return Me.defaultsCollection.Count
            End Get
        End Property

        ''' <remarks/>
        Sub Clear()
            Me.defaultsCollection.Clear()
        End Sub

        ''' <remarks/>
        Function Remove(ByVal index As Integer) As QuadrantTitleDefaults
            ' The ArrayList indexer throws ArgumentOutOfRangeException for an index outside 0 to
            ' Count-1, so a bad index fails before anything is removed. Otherwise the item is
            ' returned, and its first occurrence by reference is removed.
            Dim returnObj As QuadrantTitleDefaults = Me.defaultsCollection.Item(index)
            Remove = returnObj
            Me.defaultsCollection.Remove(returnObj)
        End Function

        ''' <remarks/>
        Sub Remove(ByVal obj As Object)
            ' CType throws InvalidCastException if obj is neither Nothing nor a
            ' QuadrantTitleDefaults.
            Me.defaultsCollection.Remove(CType(obj, QuadrantTitleDefaults))
        End Sub


        ''' <remarks/>
        <System.Xml.Serialization.XmlIgnore()> Public Property label() As String
            Get
                Return __label
            End Get
            Set(ByVal Value As String)
                __label = Value
            End Set
        End Property

        ''' <remarks/>
        <System.Xml.Serialization.XmlIgnore()> Public Property list() As String
            Get
                Return __list
            End Get
            Set(ByVal Value As String)
                __list = Value
            End Set
        End Property

        ''' <remarks/>
        <System.Xml.Serialization.XmlIgnore()> Public Property url() As String
            Get
                Return __url
            End Get
            Set(ByVal Value As String)
                __url = Value
            End Set
        End Property

        ''' <remarks/>
        <System.Xml.Serialization.XmlIgnore()> Public Property QueryId() As String
            Get
                Return __QueryId
            End Get
            Set(ByVal Value As String)
                __QueryId = Value
            End Set
        End Property

        ''' <remarks/>
        <System.Xml.Serialization.XmlIgnore()> Public Property defaultsCollection() As QuadrantTitleDefaultsCollection
            Get

                ' Created on first read, so the enumeration, count and compliance calls never see
                ' Nothing.
                If (__defaultsCollection Is Nothing) Then
                    __defaultsCollection = New QuadrantTitleDefaultsCollection
                End If

                Return __defaultsCollection
            End Get
            Set(ByVal Value As QuadrantTitleDefaultsCollection)
                __defaultsCollection = Value
            End Set
        End Property

        ''' <remarks/>
        <System.Xml.Serialization.XmlIgnore()> Public Property MixedValue() As String
            Get
                ' XmlText maps __MixedValue to the element's text content. A quadranttitle can
                ' therefore carry text alongside its defaults child elements and its label, list,
                ' url and QueryId attributes.
                Return __MixedValue
            End Get
            Set(ByVal Value As String)
                __MixedValue = Value
            End Set
        End Property

        ''' <remarks/>
        Public Sub New()
            ' Only label is defaulted to an empty string, so it is written as an empty attribute.
            ' list, url, QueryId and the text stay Nothing and are omitted until they are set.
            MyBase.New()

            ' 
            ' Construct defaults.
            ' 
            Me.label = ""

        End Sub

        ''' <remarks/>
        Public Sub MakeSchemaCompliant()
            Dim item As QuadrantTitleDefaults

            ' An empty list gets one default entry, so at least one defaults element is written;
            ' existing entries are kept and made compliant. A freshly added entry serializes with
            ' empty field and value attributes.
            If (Me.defaultsCollection.Count = 0) Then
                item = Me.defaultsCollection.Add()
                item.MakeSchemaCompliant()
            Else
                For Each existingItem As QuadrantTitleDefaults In Me.defaultsCollection
                    existingItem.MakeSchemaCompliant()
                Next
            End If
        End Sub


        ''' <remarks/>
        Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate

        ''' <remarks/>
        Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
            Dim item As QuadrantTitleDefaults

            ' This node is raised before its defaults entries, which are visited in list order
            ' with this object as their parent. The field is tested so that traversal never
            ' creates the list.
            RaiseEvent DepthFirstTraversalEvent(Me, parent, context)

            If (Not (Me.__defaultsCollection) Is Nothing) Then
                For Each item In Me.__defaultsCollection
                    item.DepthFirstTraversal(Me, context)
                Next
            End If

        End Sub


    End Class

    ''' <remarks/>
    <System.SerializableAttribute(), _
     System.Xml.Serialization.XmlType(TypeName:="quadranttitledefaults")> _
    Public Class QuadrantTitleDefaults

        ''' <remarks/>
        <System.Xml.Serialization.XmlAttribute(AttributeName:="field", DataType:="string", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified), _
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> Public __field As String

        ''' <remarks/>
        <System.Xml.Serialization.XmlAttribute(AttributeName:="value", DataType:="string", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified), _
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> Public __value As String

        ''' <remarks/>
        <System.Xml.Serialization.XmlIgnore()> Public Property field() As String
            Get
                Return __field
            End Get
            Set(ByVal Value As String)
                __field = Value
            End Set
        End Property

        ''' <remarks/>
        <System.Xml.Serialization.XmlIgnore()> Public Property value() As String
            Get
                Return __value
            End Get
            Set(ByVal Value As String)
                __value = Value
            End Set
        End Property

        ''' <remarks/>
        Public Sub New()
            ' Both attributes start as empty strings, so a default entry is written with field and
            ' value present but empty rather than left out.
            MyBase.New()

            ' 
            ' Construct defaults.
            ' 
            Me.field = ""
            Me.value = ""

        End Sub

        ''' <remarks/>
        Public Sub MakeSchemaCompliant()
        End Sub


        ''' <remarks/>
        Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate

        ''' <remarks/>
        Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)

            ' QuadrantTitleDefaults has no children, so only its own shared event is raised.
            RaiseEvent DepthFirstTraversalEvent(Me, parent, context)

        End Sub

    End Class

    ''' <remarks/>
    <System.SerializableAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Class QuadrantTitleDefaultsCollection

        Inherits System.Collections.ArrayList

        ''' <remarks/>
        Public Overloads Function Add(ByVal obj As QuadrantTitleDefaults) As QuadrantTitleDefaults
            ' This overload returns the added entry instead of ArrayList's index. Entries added
            ' through the untyped base Add would make the typed Item getter throw
            ' InvalidCastException.
            MyBase.Add(obj)
            Add = obj
        End Function

        ''' <remarks/>
        Public Overloads Function Add() As QuadrantTitleDefaults
            ' Appends a new entry with empty field and value, and returns it so the caller can
            ' fill it.
            Add = Add(New QuadrantTitleDefaults)
        End Function

        ''' <remarks/>
        Public Overloads Sub Insert(ByVal index As Integer, ByVal obj As QuadrantTitleDefaults)
            ' The index may run from 0 to Count inclusive, where Count appends. Any other index
            ' throws ArgumentOutOfRangeException.
            MyBase.Insert(index, obj)
        End Sub


        ''' <remarks/>
        Public Overloads Sub Remove(ByVal obj As QuadrantTitleDefaults)
            ' Removes the first element that Equals obj, which is reference identity because
            ' Equals is not overridden. If there is no match, the list is unchanged.
            MyBase.Remove(obj)
        End Sub


        ''' <remarks/>
        Public Default Overloads Property Item(ByVal index As Integer) As QuadrantTitleDefaults
            Get
                ' The cast throws InvalidCastException for an element of another type, and the
                ' base indexer throws ArgumentOutOfRangeException outside 0 to Count-1.
                Return CType(MyBase.Item(index), QuadrantTitleDefaults)
            End Get
            Set(ByVal Value As QuadrantTitleDefaults)
                MyBase.Item(index) = Value
            End Set
        End Property

    End Class


End Namespace
