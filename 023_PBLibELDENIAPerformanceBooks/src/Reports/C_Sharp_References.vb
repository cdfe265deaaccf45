' Defines XML-serializable report elements (producers, quadrant, palettes, pieSeries,
' overlayseries and two column types) and typed ArrayList collections to hold them. Each element
' class stores its data in public double-underscore fields that carry the XmlSerializer
' attributes. Same-named properties marked XmlIgnore wrap those fields, and the getters for child
' elements and lists create an empty object on first read. MakeSchemaCompliant walks down from a
' node and forces required children to exist, adding one default item to an empty list.
' DepthFirstTraversal raises a class-wide Shared event for a node before its children and reads
' fields directly, so walking the tree never creates objects.
Imports System
Imports System.Xml.Serialization
Imports System.Xml
Imports System.Xml.Schema
Imports System.ComponentModel
Imports System.Collections
Imports PBLib.ELDENIA.PerformanceBooks.Reports
Namespace Reports 
	' ********************************************************************************
	' producers
	' ********************************************************************************
	<System.Serializable()> _
	<System.Xml.Serialization.XmlType(TypeName:="producers")> _
	Public Class producers
		' member variables
    <System.Xml.Serialization.XmlElement(Type:=GetType(producerscolumn), ElementName:="column", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
		 Public __columnCollection As producerscolumnCollection
     ''' <summary>
     ''' XmlText maps any character text written directly inside the producers element to this
     ''' field, next to the column child elements held in __columnCollection.
     ''' </summary>
     <System.Xml.Serialization.XmlText(DataType:="string"), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
		 Public __MixedValue As String
			  
		' overload get and set method
		' GetEnumerator
		<System.Runtime.InteropServices.DispId(-4)> _
		Public Function GetEnumerator() As IEnumerator
       ' Goes through the columnCollection getter, so enumerating a producers that never had
       ' columns yields an empty sequence instead of failing on a null field.
       GetEnumerator = Me.columnCollection.GetEnumerator()
		End Function
		
		' Add 
		Public Function Add(ByVal obj As producerscolumn) As producerscolumn
			' The typed collection's Add returns the same object it was given, so a caller can
			' keep configuring the column it just added.
			Add = Me.columnCollection.Add(obj)
		End Function
			
		' Item
	  <System.Xml.Serialization.XmlIgnore()> _
		Default Public ReadOnly Property item(ByVal index As Integer) As producerscolumn
       Get
         ' Indexes the underlying ArrayList directly, so an index outside 0 to Count-1 raises
         ' ArgumentOutOfRangeException.
         Item = Me.columnCollection(index)
       End Get
		End Property
		
		' Count
    <System.Xml.Serialization.XmlIgnore()> _
		Public ReadOnly Property Count() As Integer
       Get
         ' Reading through the getter creates the list if needed, so an unpopulated producers
         ' reports 0.
         Count = Me.columnCollection.Count
       End Get
		End Property
		
		' Clear
		Public Sub Clear()
			' Empties the existing list but keeps the same collection instance, so references
			' already taken from columnCollection stay attached.
			Me.columnCollection.Clear
		End Sub
		
		' Remove
		Public Function Remove(ByVal index As Integer) As  producerscolumn
       ' The item is fetched before removal so it can be returned to the caller.
       Dim retObj As producerscolumn
       retObj = Me.columnCollection(index)
       Remove = retObj
       ' ArrayList.Remove drops the first entry equal to retObj. If one instance was added twice,
       ' at indexes 0 and 2, Remove(2) takes out the entry at index 0.
       Me.columnCollection.Remove(retObj)
     End Function
			
		' Remove  
		Public Sub Remove(ByVal obj As Object)
       ' CType raises InvalidCastException for objects that are not producerscolumn. Nothing, or a
       ' column not in the list, leaves the list unchanged.
       Me.columnCollection.Remove(CType(obj, producerscolumn))
     End Sub
			
		' column property
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property columnCollection() As producerscolumnCollection
       Get
         ' Lazy creation lets every member above use columnCollection without its own null check.
         If Me.__columnCollection Is Nothing Then
           Me.__columnCollection = new producerscolumnCollection()
         End If 
         Return Me.__columnCollection
       End Get
       Set 
         ' Assigning Nothing is allowed, and the next read then replaces it with a fresh empty
         ' list.
         Me.__columnCollection = Value
       End Set
     End Property
												
		' MixedValue
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property MixedValue() As String
       Get
         Return Me.__MixedValue
       End Get
       Set 
         Me.__MixedValue = Value
       End Set
     End Property
			
		''' <summary>
		''' Leaves __columnCollection and __MixedValue as Nothing, and the list comes into being on
		''' first access through the property.
		''' </summary>
		Public Sub New()
		End Sub
		
		''' <summary>
		''' Guarantees at least one column. An empty list gets a single new default column, and a
		''' non-empty list has each existing column made compliant in turn.
		''' </summary>
		Public Sub MakeSchemaCompliant()
      If (Me.columnCollection.Count = 0) Then
         Dim item1 As producerscolumn 
         ' The parameterless Add constructs a producerscolumn, whose name starts as an empty
         ' string, appends it and returns it.
         item1 = Me.columnCollection.Add()
         item1.MakeSchemaCompliant()
      Else
         Dim instance As producerscolumn 
         For Each instance in Me.columnCollection
           instance.MakeSchemaCompliant()
         Next
       End If
		End Sub
    
    ' event for depth first traversal
    Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate
    
    ' helper function for depth first traversal
    Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
      ' Raising before recursing gives pre-order. Because the event is Shared, one handler list
      ' serves every producers instance.
      RaiseEvent DepthFirstTraversalEvent(Me, parent, context)
      ' Reads the field rather than the property, so traversal never attaches an empty list to a
      ' node that had none.
      If Not Me.__columnCollection Is Nothing Then
        Dim instance As producerscolumn 
        For Each instance in Me.__columnCollection
          ' Each column receives this producers as its parent, so a handler can see both ends of
          ' the edge.
          instance.DepthFirstTraversal(Me, context)
        Next
      End If
		End Sub
	End Class
	
	
	' ********************************************************************************
	' quadrant
	' ********************************************************************************
	<System.Serializable()> _
	<System.Xml.Serialization.XmlType(TypeName:="quadrant")> _
	Public Class quadrant
		' member variables
    <System.Xml.Serialization.XmlAttribute(AttributeName:="grid", Form:=XmlSchemaForm.Unqualified, DataType:="unsignedByte"), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
		 Public __grid As Byte
     ''' <summary>
     ''' XmlSerializer pairs a Boolean named like __grid plus Specified with that member. This field
     ''' decides whether the grid attribute is written and records whether it was present when
     ''' reading. Because it starts True, a fresh quadrant writes grid="0".
     ''' </summary>
     <System.Xml.Serialization.XmlIgnore(), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
		 Public __gridSpecified As Boolean = True
			 
     ''' <summary>
     ''' QueryId is not set in the constructor, so it stays Nothing and the attribute is left out of
     ''' the XML until assigned; cubeTip behaves the same way.
     ''' </summary>
     <System.Xml.Serialization.XmlAttribute(AttributeName:="QueryId", Form:=XmlSchemaForm.Unqualified, DataType:="string"), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
		 Public __QueryId As String
     <System.Xml.Serialization.XmlAttribute(AttributeName:="cubeURL", Form:=XmlSchemaForm.Unqualified, DataType:="string"), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
		 Public __cubeURL As String
     <System.Xml.Serialization.XmlAttribute(AttributeName:="cubeTip", Form:=XmlSchemaForm.Unqualified, DataType:="string"), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
		 Public __cubeTip As String
     <System.Xml.Serialization.XmlAttribute(AttributeName:="default", Form:=XmlSchemaForm.Unqualified, DataType:="string"), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
		 Public __default As String
     <System.Xml.Serialization.XmlAttribute(AttributeName:="url", Form:=XmlSchemaForm.Unqualified, DataType:="string"), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
		 Public __url As String
	 <System.Xml.Serialization.XmlElement(Type:=GetType(quadranttitle), ElementName:="title", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), _
   System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
		 Public __title As quadranttitle
	 <System.Xml.Serialization.XmlElement(Type:=GetType(errors), ElementName:="errors", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), _
   System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
		 Public __errors As errors
	 <System.Xml.Serialization.XmlElement(Type:=GetType(chart), ElementName:="chart", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), _
   System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
		 Public __chart As chart
	 <System.Xml.Serialization.XmlElement(Type:=GetType(overlay), ElementName:="overlay", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), _
   System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
		 Public __overlay As overlay
	 <System.Xml.Serialization.XmlElement(Type:=GetType(dataGrid), ElementName:="dataGrid", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), _
   System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
		 Public __dataGrid As dataGrid
	 ''' <summary>
	 ''' With IsNullable False, a Nothing value omits the element, but the constructor sets an empty
	 ''' string, so an empty learnMore element is written by default.
	 ''' </summary>
	 <System.Xml.Serialization.XmlElement(ElementName:="learnMore", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified, DataType:="string"), _
   System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
		 Public __learnMore As String
	
		' property accessors for members
	 <System.Xml.Serialization.XmlIgnore()> _
	 Public Property grid() As Byte
       Get
         Return Me.__grid
       End Get
       Set 
         Me.__grid = Value
         ' Assigning grid also marks it specified, so the attribute reappears even if
         ' __gridSpecified had been set False.
         Me.__gridSpecified = True
       End Set
     End Property
			
   <System.Xml.Serialization.XmlIgnore()> _
   Public Property QueryId() As String
       Get
         Return Me.__QueryId
       End Get
       Set 
         Me.__QueryId = Value
       End Set
     End Property
			
   <System.Xml.Serialization.XmlIgnore()> _
   Public Property cubeURL() As String
       Get
         Return Me.__cubeURL
       End Get
       Set 
         Me.__cubeURL = Value
       End Set
     End Property
			
   <System.Xml.Serialization.XmlIgnore()> _
   Public Property cubeTip() As String
       Get
         Return Me.__cubeTip
       End Get
       Set 
         Me.__cubeTip = Value
       End Set
     End Property
			
   <System.Xml.Serialization.XmlIgnore()> _
   Public Property [default]() As String
       Get
         Return Me.__default
       End Get
       Set 
         Me.__default = Value
       End Set
     End Property
			
   <System.Xml.Serialization.XmlIgnore()> _
   Public Property url() As String
       Get
         Return Me.__url
       End Get
       Set 
         Me.__url = Value
       End Set
     End Property
			
	 <System.Xml.Serialization.XmlIgnore()> _
	 Public Property title() As quadranttitle
       Get
         ' Like the other child getters, this creates an empty child on first read, so only direct
         ' field access can observe Nothing.
         If Me.__title Is Nothing Then
           Me.__title = new quadranttitle()
         End If 
         Return Me.__title
       End Get
       Set 
         Me.__title = Value
       End Set
     End Property
			
	 <System.Xml.Serialization.XmlIgnore()> _
	 Public Property errors() As errors
       Get
         If Me.__errors Is Nothing Then
           Me.__errors = new errors()
         End If 
         Return Me.__errors
       End Get
       Set 
         Me.__errors = Value
       End Set
     End Property
			
	 <System.Xml.Serialization.XmlIgnore()> _
	 Public Property chart() As chart
       Get
         If Me.__chart Is Nothing Then
           Me.__chart = new chart()
         End If 
         Return Me.__chart
       End Get
       Set 
         Me.__chart = Value
       End Set
     End Property
			
	 <System.Xml.Serialization.XmlIgnore()> _
	 Public Property overlay() As overlay
       Get
         If Me.__overlay Is Nothing Then
           Me.__overlay = new overlay()
         End If 
         Return Me.__overlay
       End Get
       Set 
         Me.__overlay = Value
       End Set
     End Property
			
	 <System.Xml.Serialization.XmlIgnore()> _
	 Public Property dataGrid() As dataGrid
       Get
         If Me.__dataGrid Is Nothing Then
           Me.__dataGrid = new dataGrid()
         End If 
         Return Me.__dataGrid
       End Get
       Set 
         Me.__dataGrid = Value
       End Set
     End Property
			
   <System.Xml.Serialization.XmlIgnore()> _
	 Public Property learnMore() As String
       Get
         Return Me.__learnMore
       End Get
       Set 
         Me.__learnMore = Value
       End Set
     End Property
			
		''' <summary>
		''' Four values start as empty strings so their attributes and element are always emitted,
		''' while QueryId and cubeTip start as Nothing and are omitted.
		''' </summary>
		Public Sub New()
			Me.cubeURL = ""
			Me.default = ""
			Me.url = ""
			Me.learnMore = ""
		End Sub
		
		''' <summary>
		''' Each getter call creates its child if absent before recursing into it. overlay is not
		''' touched here, so it stays absent unless set elsewhere.
		''' </summary>
		Public Sub MakeSchemaCompliant()
			Me.title.MakeSchemaCompliant()
			Me.errors.MakeSchemaCompliant()
			Me.chart.MakeSchemaCompliant()
			Me.dataGrid.MakeSchemaCompliant()
		End Sub
    
    ' event for depth first traversal
    Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate
    
    ' helper function for depth first traversal
    Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
      ' Visits the node first, then title, errors, chart, dataGrid and overlay. Each child is
      ' visited only if its field is already non-null.
      RaiseEvent DepthFirstTraversalEvent(Me, parent, context)
      If Not Me.__title Is Nothing Then
        Me.__title.DepthFirstTraversal(Me, context)
      End If
      If Not Me.__errors Is Nothing Then
        Me.__errors.DepthFirstTraversal(Me, context)
      End If
      If Not Me.__chart Is Nothing Then
        Me.__chart.DepthFirstTraversal(Me, context)
      End If
      If Not Me.__dataGrid Is Nothing Then
        Me.__dataGrid.DepthFirstTraversal(Me, context)
      End If
      If Not Me.__overlay Is Nothing Then
        Me.__overlay.DepthFirstTraversal(Me, context)
      End If
		End Sub
	End Class
	
	
	' ********************************************************************************
	' QuadrantCollection
	' ********************************************************************************
	<System.Serializable()> _
  <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
  Public Class QuadrantCollection
		Inherits System.Collections.ArrayList
   ''' <summary>
   ''' A typed wrapper over ArrayList, so the untyped base methods stay reachable through an
   ''' ArrayList reference.
   ''' </summary>
   Public Sub New()
      MyBase.New
    End Sub
    Public Overloads Function Add(ByVal obj as quadrant) as quadrant
      MyBase.Add(obj)
      Add = obj
    End Function
    Public Overloads Function Add() as quadrant
      ' Builds a quadrant whose constructor fills the empty-string defaults, appends it and
      ' returns it for the caller to fill in.
      Add = Add(new quadrant())
    End Function 
    Public Overloads Sub Insert(ByVal index As Integer, ByVal obj As quadrant)
      ' index may range from 0 to Count, where Count appends; anything outside raises
      ' ArgumentOutOfRangeException.
      MyBase.Insert(index, obj)
		End Sub
    Public Overloads Sub Remove(ByVal obj As quadrant)
      ' Removes the first entry equal to obj, and an obj that is not present leaves the list
      ' unchanged.
      MyBase.Remove(obj)
		End Sub
    Default Public Overloads Property Item(ByVal index as Integer) as quadrant
      Get
        ' CType raises InvalidCastException if an entry of another type was stored through the
        ' base ArrayList methods.
        Item = CType(MyBase.Item(index), quadrant)
      End Get
      Set
        ' The index must already exist (0 to Count-1); the setter replaces an entry and does not
        ' append.
        MyBase.Item(index) = Value
      End Set
    End Property
  End Class
	' ********************************************************************************
	' producerscolumn
	' ********************************************************************************
	<System.Serializable()> _
	<System.Xml.Serialization.XmlType(TypeName:="producerscolumn")> _
	Public Class producerscolumn
		' member variables
     <System.Xml.Serialization.XmlAttribute(AttributeName:="name", Form:=XmlSchemaForm.Unqualified, DataType:="string"), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
		 Public __name As String
			
		' property accessors for members
   <System.Xml.Serialization.XmlIgnore()> _
   Public Property name() As String
       Get
         Return Me.__name
       End Get
       Set 
         Me.__name = Value
       End Set
     End Property
			
		Public Sub New()
      ' Starting from an empty string means the name attribute is written, empty, even when never
      ' assigned.
      Me.name = ""
		End Sub
		
		''' <summary>
		''' Has no children or required content, so there is nothing to do; it exists so parent
		''' loops can call it on every column alike.
		''' </summary>
		Public Sub MakeSchemaCompliant()
		End Sub
    
    ' event for depth first traversal
    Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate
    
    ' helper function for depth first traversal
    Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
      ' A leaf node, so traversal ends after raising the event.
      RaiseEvent DepthFirstTraversalEvent(Me, parent, context)
		End Sub
	End Class
	
	
	' ********************************************************************************
	' producerscolumnCollection
	' ********************************************************************************
	<System.Serializable()> _
  <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
  Public Class producerscolumnCollection
		Inherits System.Collections.ArrayList
   Public Sub New()
      MyBase.New
    End Sub
    ''' <summary>
    ''' Returns the argument itself so calls can be chained.
    ''' </summary>
    Public Overloads Function Add(ByVal obj as producerscolumn) as producerscolumn
      MyBase.Add(obj)
      Add = obj
    End Function
    Public Overloads Function Add() as producerscolumn
      ' Constructs a column with an empty name, appends it and returns it.
      Add = Add(new producerscolumn())
    End Function 
    Public Overloads Sub Insert(ByVal index As Integer, ByVal obj As producerscolumn)
      ' Valid indexes run from 0 to Count inclusive.
      MyBase.Insert(index, obj)
		End Sub
    Public Overloads Sub Remove(ByVal obj As producerscolumn)
      MyBase.Remove(obj)
		End Sub
    Default Public Overloads Property Item(ByVal index as Integer) as producerscolumn
      Get
        ' Casts on read, so entries stored as other types through the base ArrayList fail here
        ' with InvalidCastException.
        Item = CType(MyBase.Item(index), producerscolumn)
      End Get
      Set
        MyBase.Item(index) = Value
      End Set
    End Property
  End Class
	' ********************************************************************************
	' palettes
	' ********************************************************************************
	<System.Serializable()> _
	<System.Xml.Serialization.XmlType(TypeName:="palettes")> _
	Public Class palettes
		' member variables
	 <System.Xml.Serialization.XmlElement(Type:=GetType(lineSeries), ElementName:="lineSeries", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), _
	 System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
		 Public __lineSeries As lineSeries
	 <System.Xml.Serialization.XmlElement(Type:=GetType(pieSeries), ElementName:="pieSeries", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), _
	 System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
		 Public __pieSeries As pieSeries
	
		' property accessors for members
	 <System.Xml.Serialization.XmlIgnore()> _
	 Public Property lineSeries() As lineSeries
       Get
         ' Created on first read so MakeSchemaCompliant and other callers need no null check.
         If Me.__lineSeries Is Nothing Then
           Me.__lineSeries = new lineSeries()
         End If 
         Return Me.__lineSeries
       End Get
       Set 
         Me.__lineSeries = Value
       End Set
     End Property
			
	 <System.Xml.Serialization.XmlIgnore()> _
	 Public Property pieSeries() As pieSeries
       Get
         If Me.__pieSeries Is Nothing Then
           Me.__pieSeries = new pieSeries()
         End If 
         Return Me.__pieSeries
       End Get
       Set 
         Me.__pieSeries = Value
       End Set
     End Property
			
		''' <summary>
		''' Both series fields start as Nothing and appear only through their getters or setters.
		''' </summary>
		Public Sub New()
		End Sub
		
		''' <summary>
		''' Creates both series if needed and recurses into them. Because pieSeries adds a default
		''' color when empty, a new palettes afterwards holds one color under pieSeries.
		''' </summary>
		Public Sub MakeSchemaCompliant()
			Me.lineSeries.MakeSchemaCompliant()
			Me.pieSeries.MakeSchemaCompliant()
		End Sub
    
    ' event for depth first traversal
    Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate
    
    ' helper function for depth first traversal
    Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
      RaiseEvent DepthFirstTraversalEvent(Me, parent, context)
      ' Field checks mean that only series that already exist are visited, first lineSeries and
      ' then pieSeries.
      If Not Me.__lineSeries Is Nothing Then
        Me.__lineSeries.DepthFirstTraversal(Me, context)
      End If
      If Not Me.__pieSeries Is Nothing Then
        Me.__pieSeries.DepthFirstTraversal(Me, context)
      End If
		End Sub
	End Class
	
	
	' ********************************************************************************
	' overlayseries
	' ********************************************************************************
	<System.Serializable()> _
	<System.Xml.Serialization.XmlType(TypeName:="overlayseries")> _
	Public Class overlayseries
		' member variables
     <System.Xml.Serialization.XmlAttribute(AttributeName:="yAxis", Form:=XmlSchemaForm.Unqualified, DataType:="string"), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
		 Public __yAxis As String
			 
     ''' <summary>
     ''' Serialized as a plain unqualified attribute next to yAxis.
     ''' </summary>
     <System.Xml.Serialization.XmlAttribute(AttributeName:="xAxis", Form:=XmlSchemaForm.Unqualified, DataType:="string"), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
		 Public __xAxis As String
	
		' property accessors for members
   <System.Xml.Serialization.XmlIgnore()> _
   Public Property yAxis() As String
       Get
         Return Me.__yAxis
       End Get
       Set 
         Me.__yAxis = Value
       End Set
     End Property
			
   <System.Xml.Serialization.XmlIgnore()> _
   Public Property xAxis() As String
       Get
         Return Me.__xAxis
       End Get
       Set 
         Me.__xAxis = Value
       End Set
     End Property
			
		''' <summary>
		''' Both axes start as empty strings, so both attributes are always written even if never
		''' set.
		''' </summary>
		Public Sub New()
		Me.yAxis = ""
		Me.xAxis = ""
		End Sub
		
		''' <summary>
		''' Has no required children, so there is nothing to enforce.
		''' </summary>
		Public Sub MakeSchemaCompliant()
		End Sub
    
    ' event for depth first traversal
    Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate
    
    ' helper function for depth first traversal
    Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
      ' A leaf node, so only the event fires.
      RaiseEvent DepthFirstTraversalEvent(Me, parent, context)
		End Sub
	End Class
	
	
	' ********************************************************************************
	' pieSeries
	' ********************************************************************************
	<System.Serializable()> _
	<System.Xml.Serialization.XmlType(TypeName:="pieSeries")> _
	Public Class pieSeries
		' member variables
	 <System.Xml.Serialization.XmlElement(Type:=GetType(color), ElementName:="color", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified), _
	 System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
		 Public __colorCollection As colorCollection
		' overload get and set method
		' GetEnumerator
		<System.Runtime.InteropServices.DispId(-4)> _
		Public Function GetEnumerator() As IEnumerator
       ' The getter creates an empty list if needed, so enumeration of a fresh pieSeries yields
       ' nothing rather than failing.
       GetEnumerator = Me.colorCollection.GetEnumerator()
		End Function
		
		' Add 
		Public Function Add(ByVal obj As color) As color
			' Returns the same color instance that was passed in.
			Add = Me.colorCollection.Add(obj)
		End Function
			
		' Item
	  <System.Xml.Serialization.XmlIgnore()> _
		Default Public ReadOnly Property item(ByVal index As Integer) As color
       Get
         ' An index outside 0 to Count-1 raises ArgumentOutOfRangeException from the ArrayList.
         Item = Me.colorCollection(index)
       End Get
		End Property
		
		' Count
    <System.Xml.Serialization.XmlIgnore()> _
		Public ReadOnly Property Count() As Integer
       Get
         ' An unpopulated pieSeries reports 0 because the getter creates the list.
         Count = Me.colorCollection.Count
       End Get
		End Property
		
		' Clear
		Public Sub Clear()
			' Keeps the same collection instance, only emptied.
			Me.colorCollection.Clear
		End Sub
		
		' Remove
		Public Function Remove(ByVal index As Integer) As  color
       Dim retObj As color
       ' Fetched first so it can be returned after removal.
       retObj = Me.colorCollection(index)
       Remove = retObj
       ' Removal is by equality, so if one color instance sits twice in the list, the first
       ' occurrence is the one removed.
       Me.colorCollection.Remove(retObj)
     End Function
			
		' Remove  
		Public Sub Remove(ByVal obj As Object)
       ' Non-color objects raise InvalidCastException, while Nothing or an absent color leaves the
       ' list as it is.
       Me.colorCollection.Remove(CType(obj, color))
     End Sub
			
		' color property
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property colorCollection() As colorCollection
       Get
         ' Lazy creation backs every member above, so none of them checks for null.
         If Me.__colorCollection Is Nothing Then
           Me.__colorCollection = new colorCollection()
         End If 
         Return Me.__colorCollection
       End Get
       Set 
         Me.__colorCollection = Value
       End Set
     End Property
											
		''' <summary>
		''' Leaves __colorCollection as Nothing until first access.
		''' </summary>
		Public Sub New()
		End Sub
		
		''' <summary>
		''' An empty palette gets exactly one new default color, and a non-empty one has each color
		''' made compliant.
		''' </summary>
		Public Sub MakeSchemaCompliant()
      If (Me.colorCollection.Count = 0) Then
         Dim item1 As color 
         ' The parameterless Add on colorCollection creates, appends and returns a new color.
         item1 = Me.colorCollection.Add()
         item1.MakeSchemaCompliant()
      Else
         Dim instance As color 
         For Each instance in Me.colorCollection
           instance.MakeSchemaCompliant()
         Next
       End If
		End Sub
    
    ' event for depth first traversal
    Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate
    
    ' helper function for depth first traversal
    Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
      ' Pre-order: the pieSeries is reported before any of its colors.
      RaiseEvent DepthFirstTraversalEvent(Me, parent, context)
      ' Uses the field so traversal does not create an empty list.
      If Not Me.__colorCollection Is Nothing Then
        Dim instance As color 
        For Each instance in Me.__colorCollection
          ' Each color gets this pieSeries as its parent.
          instance.DepthFirstTraversal(Me, context)
        Next
      End If
		End Sub
	End Class
	
	
	' ********************************************************************************
	' overlayeventsproducerscolumn
	' ********************************************************************************
	<System.Serializable()> _
	<System.Xml.Serialization.XmlType(TypeName:="overlayeventsproducerscolumn")> _
	Public Class overlayeventsproducerscolumn
		' member variables
      <System.Xml.Serialization.XmlAttribute(AttributeName:="name", Form:=XmlSchemaForm.Unqualified, DataType:="string"), _
      System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
		 Public __name As String
			
		' property accessors for members
   <System.Xml.Serialization.XmlIgnore()> _
   Public Property name() As String
       Get
         Return Me.__name
       End Get
       Set 
         Me.__name = Value
       End Set
     End Property
			
		Public Sub New()
		' String.Empty equals the "" used by the other constructors, so the name attribute is
		' always written, empty by default.
		Me.name = String.Empty
		End Sub
		
		''' <summary>
		''' Has no children or required values, so nothing is enforced.
		''' </summary>
		Public Sub MakeSchemaCompliant()
		End Sub
    
    ' event for depth first traversal
    Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate
    
    ' helper function for depth first traversal
    Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
      ' A leaf node, so traversal stops after the event.
      RaiseEvent DepthFirstTraversalEvent(Me, parent, context)
		End Sub
	End Class
	
	
	' ********************************************************************************
	' overlayeventsproducerscolumnCollection
	' ********************************************************************************
	<System.Serializable()> _
  <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
  Public Class overlayeventsproducerscolumnCollection
		Inherits System.Collections.ArrayList
   Public Sub New()
      MyBase.New
    End Sub
    ''' <summary>
    ''' Returns its argument so the caller can keep working with it.
    ''' </summary>
    Public Overloads Function Add(ByVal obj as overlayeventsproducerscolumn) as overlayeventsproducerscolumn
      MyBase.Add(obj)
      Add = obj
    End Function
    Public Overloads Function Add() as overlayeventsproducerscolumn
      ' Creates a column whose name is String.Empty, appends it and returns it.
      Add = Add(new overlayeventsproducerscolumn())
    End Function 
    Public Overloads Sub Insert(ByVal index As Integer, ByVal obj As overlayeventsproducerscolumn)
      ' index may equal Count to append at the end.
      MyBase.Insert(index, obj)
		End Sub
    Public Overloads Sub Remove(ByVal obj As overlayeventsproducerscolumn)
      ' Removes the first equal entry, and an absent obj is ignored.
      MyBase.Remove(obj)
		End Sub
    Default Public Overloads Property Item(ByVal index as Integer) as overlayeventsproducerscolumn
      Get
        ' Casts each read, so foreign types stored through the base ArrayList raise
        ' InvalidCastException here.
        Item = CType(MyBase.Item(index), overlayeventsproducerscolumn)
      End Get
      Set
        MyBase.Item(index) = Value
      End Set
    End Property
  End Class
End Namespace
