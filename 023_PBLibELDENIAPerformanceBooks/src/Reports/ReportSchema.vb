' Defines XML-serializable report settings classes: data grid columns, formatted columns, consumer
' columns with defaults, default values, error messages and colour ranges, plus typed ArrayList
' collections that hold them. Each class keeps its data in public double-underscore fields that
' carry the XmlSerializer attributes, while the same-named properties are XmlIgnore wrappers, so
' the XML shape comes only from the fields. Container classes create their child collection lazily
' and pass MakeSchemaCompliant and DepthFirstTraversal down to each child. Traversal raises each
' class's Shared event for the node first, then recurses, so one handler per class sees every
' instance.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Reports

    ''' <summary>
    ''' Maps one dataColumn XML element with fieldName and title attributes; it appears as a
    ''' repeated child of dataGrid.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="dataColumn")>  _
    Public Class dataColumn
        
        ''' <summary>
        ''' XmlSerializer reads and writes this public field, not the fieldName property below, so
        ''' renaming or retyping the field changes the XML. EditorBrowsable Advanced only hides it
        ''' from default IntelliSense lists.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="fieldName", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="string"),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __fieldName As String
        
        <System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="title", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="string"),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __title As String
        
        ''' <summary>
        ''' XmlIgnore keeps the wrapper from being serialized a second time; reads and writes go
        ''' straight to the backing field with no checks.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property fieldName() As String
            Get
                Return Me.__fieldName
            End Get
            Set
                Me.__fieldName = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property title() As String
            Get
                Return Me.__title
            End Get
            Set
                Me.__title = value
            End Set
        End Property
        
        ''' <summary>
        ''' Both attributes start as empty strings rather than Nothing, so a new column serializes
        ''' as fieldName="" title="" instead of leaving the attributes out.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.fieldName = ""
            Me.title = ""
        End Sub
        
        ''' <summary>
        ''' There are no child elements here, so nothing needs filling in. The empty body lets
        ''' dataGrid.MakeSchemaCompliant call every child the same way.
        ''' </summary>
        Public Sub MakeSchemaCompliant()
        End Sub
        
        ''' <summary>
        ''' The event is Shared, so one handler list serves all dataColumn instances. A subscriber
        ''' gets every column visited in every grid, and it must unsubscribe itself because
        ''' instances never release it.
        ''' </summary>
        Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate
        
        ''' <summary>
        ''' A leaf node: it reports itself with the parent that the caller passed in and the
        ''' caller's context, and it has no children to visit.
        ''' </summary>
        Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
            RaiseEvent DepthFirstTraversalEvent(Me, parent, context)
        End Sub
    End Class
    
    ''' <summary>
    ''' A typed wrapper over ArrayList. The typed Add, Insert, Remove and Item members cast to
    ''' dataColumn, while storage, Count, Clear and enumeration come from ArrayList.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class dataColumnCollection
        Inherits System.Collections.ArrayList
        
        ''' <summary>
        ''' Returns the same instance it was given, so a caller can add a column and keep
        ''' configuring it in one expression.
        ''' </summary>
        Public Function Add(ByVal obj As dataColumn) As dataColumn
            MyBase.Add(obj)
            Return obj
        End Function
        
        ''' <summary>
        ''' Creates a column with empty fieldName and title, appends it, and returns it;
        ''' dataGrid.MakeSchemaCompliant relies on this to add a placeholder child.
        ''' </summary>
        Public Function Add() As dataColumn
            Return Me.Add(New dataColumn())
        End Function
        
        Public Sub Insert(ByVal index As Integer, ByVal obj As dataColumn)
            MyBase.Insert(index, obj)
        End Sub
        
        Public Sub Remove(ByVal obj As dataColumn)
            MyBase.Remove(obj)
        End Sub
        
        ''' <summary>
        ''' The getter casts each stored item. An object of another type stored through a plain
        ''' ArrayList reference shows up here as an InvalidCastException, and an index outside 0 to
        ''' Count-1 throws ArgumentOutOfRangeException.
        ''' </summary>
        Default Public Overloads Property Item(ByVal index As Integer) As dataColumn
            Get
                Return CType(MyBase.Item(index),dataColumn)
            End Get
            Set
                MyBase.Item(index) = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Maps a dataGrid element whose only content is a flat list of dataColumn children. Every list
    ''' member goes through the lazily created dataColumnCollection.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="dataGrid")>  _
    Public Class dataGrid
        
        ''' <summary>
        ''' Because XmlElement sits on a collection field, each column is written as a sibling
        ''' dataColumn element directly under dataGrid, with no wrapper element. On read,
        ''' XmlSerializer adds each parsed element to this collection.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("dataColumn", GetType(dataColumn), IsNullable:=false, Form:=System.Xml.Schema.XmlSchemaForm.Qualified),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __dataColumnCollection As dataColumnCollection
        
        ''' <summary>
        ''' DispId -4 is the COM enumerator identifier, so COM clients can use For Each over a grid.
        ''' VB.NET For Each also binds to this public GetEnumerator.
        ''' </summary>
        <System.Runtime.InteropServices.DispIdAttribute(-4)>  _
        Public Function GetEnumerator() As System.Collections.IEnumerator
            Return Me.dataColumnCollection.GetEnumerator()
        End Function
        
        Public Function Add(ByVal obj As dataColumn) As dataColumn
            Return Me.dataColumnCollection.Add(obj)
        End Function
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Default Public ReadOnly Property Item(ByVal index As Integer) As dataColumn
            Get
                Return Me.dataColumnCollection(index)
            End Get
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.dataColumnCollection.Count
            End Get
        End Property
        
        Public Sub Clear()
            Me.dataColumnCollection.Clear
        End Sub
        
        ''' <summary>
        ''' Reads the column at the index first, so a bad index throws before anything is removed.
        ''' The column is then removed by reference and returned to the caller.
        ''' </summary>
        Public Function Remove(ByVal index As Integer) As dataColumn
            Dim obj As dataColumn = Me.dataColumnCollection(index)
            Me.dataColumnCollection.Remove(obj)
            Return obj
        End Function
        
        ''' <summary>
        ''' The argument is cast to dataColumn before removal, so an object of another type throws
        ''' InvalidCastException. An object that is not in the list leaves it unchanged.
        ''' </summary>
        Public Sub Remove(ByVal obj As Object)
            Me.dataColumnCollection.Remove(CType(obj,dataColumn))
        End Sub
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dataColumnCollection() As dataColumnCollection
            Get
                ' The getter creates an empty collection on first access and stores it, so callers
                ' never see Nothing. Reading Count on a fresh grid therefore allocates the
                ' collection as a side effect.
                If (Not (Me.__dataColumnCollection) Is Nothing) Then
                    Return Me.__dataColumnCollection
                End If
                Me.__dataColumnCollection = New dataColumnCollection()
                Return Me.__dataColumnCollection
            End Get
            Set
                Me.__dataColumnCollection = value
            End Set
        End Property
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' An empty grid gets one default dataColumn added, because the grid's content is a list of
        ''' dataColumn elements and one placeholder fills it. For example, a new grid goes from
        ''' Count 0 to 1 with a column whose fieldName and title are empty. A non-empty grid only
        ''' passes the call to each existing column.
        ''' </summary>
        Public Sub MakeSchemaCompliant()
            If (Me.dataColumnCollection.Count = 0) Then
                Dim tempdataColumn As dataColumn = Me.dataColumnCollection.Add
                tempdataColumn.MakeSchemaCompliant
            Else
                Dim tempdataColumn As dataColumn
                For Each tempdataColumn In Me.dataColumnCollection
                    tempdataColumn.MakeSchemaCompliant
                Next
            End If
        End Sub
        
        Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate
        
        Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
            RaiseEvent DepthFirstTraversalEvent(Me, parent, context)
            ' Traversal reads the backing field instead of the property, so visiting a grid that
            ' never had columns does not create an empty collection. Each child receives this grid
            ' as its parent, giving a pre-order walk.
            If (Not (Me.__dataColumnCollection) Is Nothing) Then
                Dim tempdataColumn As dataColumn
                For Each tempdataColumn In Me.__dataColumnCollection
                    tempdataColumn.DepthFirstTraversal(Me, context)
                Next
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Maps a column element that carries display formatting attributes: field, dataType,
    ''' currencySymbol, alignSymbol, useThousandsSeparator, precision and rounding.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="column")>  _
    Public Class column
        
        <System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="field", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="string"),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __field As String
        
        <System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="dataType", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="string"),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __dataType As String
        
        <System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="currencySymbol", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="string"),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __currencySymbol As String
        
        <System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="alignSymbol", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="string"),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __alignSymbol As String
        
        ''' <summary>
        ''' Declared as an XSD boolean, so it is written as "true" or "false". Whether it is written
        ''' at all depends on the companion Specified field below.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="useThousandsSeparator", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="boolean"),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __useThousandsSeparator As Boolean
        
        ''' <summary>
        ''' XmlSerializer pairs a member named X with a Boolean named XSpecified. When the flag is
        ''' False the attribute is left out on write, and on read the flag is set to show whether
        ''' the attribute was present. XmlIgnore stops the flag itself from becoming an attribute.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute(),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __useThousandsSeparatorSpecified As Boolean
        
        <System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="precision", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="string"),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __precision As String
        
        <System.Xml.Serialization.XmlIgnoreAttribute(),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __precisionSpecified As Boolean
        
        <System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="rounding", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="string"),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __rounding As String
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property field() As String
            Get
                Return Me.__field
            End Get
            Set
                Me.__field = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dataType() As String
            Get
                Return Me.__dataType
            End Get
            Set
                Me.__dataType = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property currencySymbol() As String
            Get
                Return Me.__currencySymbol
            End Get
            Set
                Me.__currencySymbol = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property alignSymbol() As String
            Get
                Return Me.__alignSymbol
            End Get
            Set
                Me.__alignSymbol = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property useThousandsSeparator() As Boolean
            Get
                Return Me.__useThousandsSeparator
            End Get
            Set
                ' Any assignment, even False, marks the value as specified, so the attribute is
                ' written from then on. The only way to leave it out is to clear the flag field
                ' directly.
                Me.__useThousandsSeparator = value
                Me.__useThousandsSeparatorSpecified = true
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property precision() As String
            Get
                Return Me.__precision
            End Get
            Set
                Me.__precision = value
                Me.__precisionSpecified = true
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property rounding() As String
            Get
                Return Me.__rounding
            End Get
            Set
                Me.__rounding = value
            End Set
        End Property
        
        ''' <summary>
        ''' field, dataType and rounding start as empty strings. Both Specified flags start True, so
        ''' a new column writes useThousandsSeparator="false" unless the flag is cleared.
        ''' currencySymbol and alignSymbol stay Nothing.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.field = ""
            Me.dataType = ""
            Me.__useThousandsSeparatorSpecified = true
            Me.__precisionSpecified = true
            Me.rounding = ""
        End Sub
        
        Public Sub MakeSchemaCompliant()
        End Sub
        
        Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate
        
        Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
            RaiseEvent DepthFirstTraversalEvent(Me, parent, context)
        End Sub
    End Class
    
    <System.SerializableAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class columnCollection
        Inherits System.Collections.ArrayList
        
        Public Function Add(ByVal obj As column) As column
            MyBase.Add(obj)
            Return obj
        End Function
        
        Public Function Add() As column
            Return Me.Add(New column())
        End Function
        
        Public Sub Insert(ByVal index As Integer, ByVal obj As column)
            MyBase.Insert(index, obj)
        End Sub
        
        Public Sub Remove(ByVal obj As column)
            MyBase.Remove(obj)
        End Sub
        
        Default Public Overloads Property Item(ByVal index As Integer) As column
            Get
                Return CType(MyBase.Item(index),column)
            End Get
            Set
                MyBase.Item(index) = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Maps one column element inside consumers, with a name and an optional default attribute.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="consumerscolumn")>  _
    Public Class consumerscolumn
        
        <System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="name", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="string"),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __name As String
        
        <System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="default", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="string"),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __default As String
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property name() As String
            Get
                Return Me.__name
            End Get
            Set
                Me.__name = value
            End Set
        End Property
        
        ''' <summary>
        ''' The brackets are needed because Default is a Visual Basic keyword. The XML attribute
        ''' name comes from the field's attribute, not from this property.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property [default]() As String
            Get
                Return Me.__default
            End Get
            Set
                Me.__default = value
            End Set
        End Property
        
        ''' <summary>
        ''' Only name is set to an empty string. The default value stays Nothing, so a new entry
        ''' writes name="" and leaves out the default attribute until a value is assigned.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.name = ""
        End Sub
        
        Public Sub MakeSchemaCompliant()
        End Sub
        
        Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate
        
        Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
            RaiseEvent DepthFirstTraversalEvent(Me, parent, context)
        End Sub
    End Class
    
    <System.SerializableAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class consumerscolumnCollection
        Inherits System.Collections.ArrayList
        
        Public Function Add(ByVal obj As consumerscolumn) As consumerscolumn
            MyBase.Add(obj)
            Return obj
        End Function
        
        Public Function Add() As consumerscolumn
            Return Me.Add(New consumerscolumn())
        End Function
        
        Public Sub Insert(ByVal index As Integer, ByVal obj As consumerscolumn)
            MyBase.Insert(index, obj)
        End Sub
        
        Public Sub Remove(ByVal obj As consumerscolumn)
            MyBase.Remove(obj)
        End Sub
        
        Default Public Overloads Property Item(ByVal index As Integer) As consumerscolumn
            Get
                Return CType(MyBase.Item(index),consumerscolumn)
            End Get
            Set
                MyBase.Item(index) = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Maps a consumers element with mixed content: repeated column children plus free text.
    ''' Lookups by name go through ItemData.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="consumers")>  _
    Public Class consumers
        
        <System.Xml.Serialization.XmlElementAttribute("column", GetType(consumerscolumn), IsNullable:=false, Form:=System.Xml.Schema.XmlSchemaForm.Qualified),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __columnCollection As consumerscolumnCollection
        
        ''' <summary>
        ''' XmlText collects the element's text content, the text that sits between or around the
        ''' column children, into this single string. It is not kept as a separate element.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute(DataType:="string"),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __MixedValue As String
        
        <System.Runtime.InteropServices.DispIdAttribute(-4)>  _
        Public Function GetEnumerator() As System.Collections.IEnumerator
            Return Me.columnCollection.GetEnumerator()
        End Function
        
        Public Function Add(ByVal obj As consumerscolumn) As consumerscolumn
            Return Me.columnCollection.Add(obj)
        End Function
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Default Public ReadOnly Property Item(ByVal index As Integer) As consumerscolumn
            Get
                Return Me.columnCollection(index)
            End Get
        End Property
        
        ''' <summary>
        ''' A linear search in list order that returns the first entry whose name matches, or
        ''' Nothing when none does. With duplicate names, later entries can never be found this way.
        ''' </summary>
        Public Function ItemData(ByVal DataElement As String) As consumerscolumn
            Dim [element] As consumerscolumn = Nothing
            Dim foundElement As consumerscolumn = Nothing
            For Each [element] In Me.columnCollection
                ' The Visual Basic = operator treats Nothing and "" as equal strings, so a search
                ' for "" also matches an entry whose name is Nothing.
                If ([element].name = DataElement) Then
                    foundElement = [element]
                    
                    Exit For
                End If
            Next
            return foundElement
        End Function
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.columnCollection.Count
            End Get
        End Property
        
        Public Sub Clear()
            Me.columnCollection.Clear
        End Sub
        
        Public Function Remove(ByVal index As Integer) As consumerscolumn
            Dim obj As consumerscolumn = Me.columnCollection(index)
            Me.columnCollection.Remove(obj)
            Return obj
        End Function
        
        Public Sub Remove(ByVal obj As Object)
            Me.columnCollection.Remove(CType(obj,consumerscolumn))
        End Sub
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property columnCollection() As consumerscolumnCollection
            Get
                If (Not (Me.__columnCollection) Is Nothing) Then
                    Return Me.__columnCollection
                End If
                Me.__columnCollection = New consumerscolumnCollection()
                Return Me.__columnCollection
            End Get
            Set
                Me.__columnCollection = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property MixedValue() As String
            Get
                Return Me.__MixedValue
            End Get
            Set
                Me.__MixedValue = value
            End Set
        End Property
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' This follows the same rule as dataGrid. An empty consumers gets one column with name ""
        ''' and no default value; otherwise each existing column is asked to comply. The text
        ''' content is left untouched.
        ''' </summary>
        Public Sub MakeSchemaCompliant()
            If (Me.columnCollection.Count = 0) Then
                Dim tempconsumerscolumn As consumerscolumn = Me.columnCollection.Add
                tempconsumerscolumn.MakeSchemaCompliant
            Else
                Dim tempconsumerscolumn As consumerscolumn
                For Each tempconsumerscolumn In Me.columnCollection
                    tempconsumerscolumn.MakeSchemaCompliant
                Next
            End If
        End Sub
        
        Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate
        
        Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
            RaiseEvent DepthFirstTraversalEvent(Me, parent, context)
            ' As in dataGrid, the backing field is checked so traversal does not create the
            ' collection. The text content is not a node and is never visited.
            If (Not (Me.__columnCollection) Is Nothing) Then
                Dim tempconsumerscolumn As consumerscolumn
                For Each tempconsumerscolumn In Me.__columnCollection
                    tempconsumerscolumn.DepthFirstTraversal(Me, context)
                Next
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Maps a defaults element that pairs a field name with a value. value has a Specified flag
    ''' that controls whether it is written.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="defaults")>  _
    Public Class defaults
        
        <System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="field", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="string"),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __field As String
        
        <System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="value", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="string"),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __value As String
        
        <System.Xml.Serialization.XmlIgnoreAttribute(),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __valueSpecified As Boolean
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property field() As String
            Get
                Return Me.__field
            End Get
            Set
                Me.__field = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property value() As String
            Get
                Return Me.__value
            End Get
            Set
                ' Setting value also marks it as specified, so the attribute is written from then
                ' on.
                Me.__value = value
                Me.__valueSpecified = true
            End Set
        End Property
        
        Public Sub New()
            MyBase.New
            Me.field = ""
            Me.__valueSpecified = true
        End Sub
        
        Public Sub MakeSchemaCompliant()
        End Sub
        
        Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate
        
        Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
            RaiseEvent DepthFirstTraversalEvent(Me, parent, context)
        End Sub
    End Class
    
    ''' <summary>
    ''' Maps an errors element whose only content is the emptyDataset child element holding a
    ''' message string.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="errors")>  _
    Public Class errors
        
        ''' <summary>
        ''' This is a qualified child element, not an attribute. With IsNullable False, a Nothing
        ''' value is left out rather than written with xsi:nil. The constructor's empty string makes
        ''' it appear as an empty element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(ElementName:="emptyDataset", IsNullable:=false, Form:=System.Xml.Schema.XmlSchemaForm.Qualified, DataType:="string"),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __emptyDataset As String
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property emptyDataset() As String
            Get
                Return Me.__emptyDataset
            End Get
            Set
                Me.__emptyDataset = value
            End Set
        End Property
        
        Public Sub New()
            MyBase.New
            Me.emptyDataset = ""
        End Sub
        
        Public Sub MakeSchemaCompliant()
        End Sub
        
        Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate
        
        Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
            RaiseEvent DepthFirstTraversalEvent(Me, parent, context)
        End Sub
    End Class
    
    ''' <summary>
    ''' Maps a color element with fromValue and toValue strings and two byte ratios, each ratio with
    ''' its own Specified flag.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="color")>  _
    Public Class color
        
        <System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="fromValue", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="string"),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __fromValue As String
        
        <System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="toValue", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="string"),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __toValue As String
        
        ''' <summary>
        ''' Declared as an XSD unsignedByte and held in a Byte, so only 0 to 255 fits. A larger
        ''' number in the XML fails during deserialization, and assigning one in code fails the
        ''' conversion to Byte.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="fromRatio", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="unsignedByte"),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __fromRatio As Byte
        
        <System.Xml.Serialization.XmlIgnoreAttribute(),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __fromRatioSpecified As Boolean
        
        <System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="toRatio", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="unsignedByte"),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __toRatio As Byte
        
        <System.Xml.Serialization.XmlIgnoreAttribute(),  _
         System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public __toRatioSpecified As Boolean
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property fromValue() As String
            Get
                Return Me.__fromValue
            End Get
            Set
                Me.__fromValue = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property toValue() As String
            Get
                Return Me.__toValue
            End Get
            Set
                Me.__toValue = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property fromRatio() As Byte
            Get
                Return Me.__fromRatio
            End Get
            Set
                Me.__fromRatio = value
                Me.__fromRatioSpecified = true
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property toRatio() As Byte
            Get
                Return Me.__toRatio
            End Get
            Set
                Me.__toRatio = value
                Me.__toRatioSpecified = true
            End Set
        End Property
        
        ''' <summary>
        ''' Both ratio flags start True, so a new color writes fromRatio="0" and toRatio="0" even
        ''' though neither was set. The two value strings start empty, so they are written as empty
        ''' attributes.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.fromValue = ""
            Me.toValue = ""
            Me.__fromRatioSpecified = true
            Me.__toRatioSpecified = true
        End Sub
        
        Public Sub MakeSchemaCompliant()
        End Sub
        
        Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate
        
        Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
            RaiseEvent DepthFirstTraversalEvent(Me, parent, context)
        End Sub
    End Class
    
    ''' <summary>
    ''' A typed ArrayList of color items. It works the same as the other collections: Add returns
    ''' its argument, Add() appends a default color, and Item casts on read.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class colorCollection
        Inherits System.Collections.ArrayList
        
        Public Function Add(ByVal obj As color) As color
            MyBase.Add(obj)
            Return obj
        End Function
        
        Public Function Add() As color
            Return Me.Add(New color())
        End Function
        
        Public Sub Insert(ByVal index As Integer, ByVal obj As color)
            MyBase.Insert(index, obj)
        End Sub
        
        Public Sub Remove(ByVal obj As color)
            MyBase.Remove(obj)
        End Sub
        
        Default Public Overloads Property Item(ByVal index As Integer) As color
            Get
                Return CType(MyBase.Item(index),color)
            End Get
            Set
                MyBase.Item(index) = value
            End Set
        End Property
    End Class
    
End Namespace
