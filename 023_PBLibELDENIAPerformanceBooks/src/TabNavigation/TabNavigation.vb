' Maps a tabs XML document for XmlSerializer: a root tabs element holds repeated tab elements,
' each tab holds one reports element, and that holds repeated report elements with string
' attributes. Each level keeps its serialized state in public fields, exposes it through
' properties the serializer ignores, and creates child containers lazily when they are first read
' through a property. MakeSchemaCompliant walks the same path tabs to tab to reports to report,
' and it adds one default item wherever a list is empty. DepthFirstTraversal raises each class's
' shared event parent-first and then recurses only into children that already exist. The typed
' collections add lookup, renaming, removal and reordering of tabs by case-insensitive name.
Option Explicit On
Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.Xml.Serialization
Namespace TabNavigation
    ''' <summary>
    ''' Signature shared by the traversal events of report, reports, tab and tabs: instance is the
    ''' node visited, parent is whatever node or caller started that call, and context is passed
    ''' unchanged all the way down.
    ''' </summary>
    Public Delegate Sub tabDepthFirstTraversalDelegate(ByVal instance As Object, ByVal parent As Object, ByVal context As Object)
    <System.Serializable(), _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="report")> _
    Public Class report
        ''' <summary>
        ''' Public fields carry the XML attribute mapping, and the properties below wrap them with
        ''' XmlIgnore so each value is written once.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
         System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="name", _
                                                        Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, _
                                                        DataType:="string")> _
        Public __name As String
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
         System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="id", _
                                                        Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, _
                                                        DataType:="string")> _
        Public __id As String
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
         System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="url", _
                                                        Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, _
                                                        DataType:="string")> _
        Public __url As String
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
         System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="role", _
                                                        Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, _
                                                        DataType:="string")> _
        Public __role As String
        <Xml.Serialization.XmlIgnore()> Public Property name() As String
            'gets and sets an attribute of type string
            Get
                Return (Me.__name)
            End Get

            Set(ByVal Value As String)
                Me.__name = value
            End Set
        End Property
        <Xml.Serialization.XmlIgnore()> Public Property id() As String
            'gets and sets an attribute of type string
            Get
                Return (Me.__id)
            End Get

            Set(ByVal Value As String)
                Me.__id = value
            End Set
        End Property
        <Xml.Serialization.XmlIgnore()> Public Property url() As String
            'gets and sets an attribute of type string
            Get
                Return (Me.__url)
            End Get

            Set(ByVal Value As String)
                Me.__url = value
            End Set
        End Property
        <Xml.Serialization.XmlIgnore()> Public Property role() As String
            'gets and sets an attribute of type string
            Get
                Return (Me.__role)
            End Get

            Set(ByVal Value As String)
                Me.__role = value
            End Set
        End Property
        ''' <summary>
        ''' The id field starts as Nothing, so the serializer leaves out the id attribute until it
        ''' is set; name, url and role are written as empty attributes.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            'initialize attributes
            Me.__name = ""
            Me.__url = ""
            Me.__role = ""

        End Sub
        ''' <summary>
        ''' A report has no child collections, so there is nothing to fill; reports still calls this
        ''' on every item.
        ''' </summary>
        Public Sub MakeSchemaCompliant()


            'this method makes sure that all collections have at least one item.
            'you can call this method whenever you deserialize the document 
            'to ensure that the schematically required collections are not empty
        End Sub

        ''' <summary>
        ''' Shared by all report instances; a report is a leaf, so its traversal only raises this
        ''' event.
        ''' </summary>
        Public Shared Event DepthFirstTraversalEvent As tabDepthFirstTraversalDelegate
        Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
            RaiseEvent DepthFirstTraversalEvent(Me, parent, context)
        End Sub
    End Class
    <System.Serializable(), _
         System.Xml.Serialization.XmlTypeAttribute(TypeName:="reports")> _
    Public Class reports
        ''' <summary>
        ''' Items are written as repeated report elements directly inside reports, with no wrapper
        ''' element, and Type makes the serializer read each one back as a report.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
         System.Xml.Serialization.XmlElement(Type:=GetType(report), ElementName:="report", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified)> _
        Public __reportCollection As reportCollection
        ''' <summary>
        ''' DispId -4 is the standard COM enumerator id, which lets COM clients use For Each over a
        ''' reports.
        ''' </summary>
        <System.Runtime.InteropServices.DispId(-4)> _
        Public Function GetEnumerator() As System.Collections.IEnumerator
            Return Me.reportCollection.GetEnumerator()
        End Function
        Public Function Add(ByVal obj As report) As Integer
            ' The return value is the first position of obj, so adding an object already in the
            ' list returns its earlier index: with [A, B], Add(A) appends a third item yet returns
            ' 0.
            Me.reportCollection.Add(obj)
            Return Me.reportCollection.IndexOf(obj)
        End Function

        Public Function IndexOf(ByVal rpt As report) As Integer
            Return Me.reportCollection.IndexOf(rpt)
        End Function
        Public Sub Insert(ByVal idx As Integer, ByVal rpt As report)
            ' idx must be from 0 to Count inclusive; ArrayList throws ArgumentOutOfRangeException
            ' outside that range.
            Me.reportCollection.Insert(idx, rpt)
        End Sub
        <Xml.Serialization.XmlIgnore()> Default Public ReadOnly Property Item(ByVal index As Integer) As report
            Get
                Return Me.reportCollection.Item(index)
            End Get
        End Property
        <Xml.Serialization.XmlIgnore()> Public ReadOnly Property Count() As Integer
            Get
                Return Me.reportCollection.Count
            End Get
        End Property
        Public Sub Clear()
            Me.reportCollection.Clear()
        End Sub

        ''' <summary>
        ''' Removes by reference equality on the first match, so if the same report appears at 0 and
        ''' 2, Remove(2) takes out the one at 0; an index out of range throws before anything
        ''' changes.
        ''' </summary>
        Public Function Remove(ByVal index As Integer) As report
            Dim retval As report = Me.reportCollection.Item(index)
            Me.reportCollection.Remove(retval)
            Return retval
        End Function
        Public Sub Remove(ByVal obj As Object)
            ' An argument that is not a report throws InvalidCastException before anything is
            ' removed.
            Me.reportCollection.Remove(CType(obj, report))
        End Sub
        <Xml.Serialization.XmlIgnore()> Public Property reportCollection() As reportCollection
            Get
                ' Every collection member above goes through this property, so even Count or
                ' GetEnumerator on a fresh reports creates an empty collection that will then
                ' serialize.
                If IsNothing(Me.__reportCollection) Then Me.__reportCollection = New reportCollection
                Return (Me.__reportCollection)
            End Get

            Set(ByVal Value As reportCollection)
                Me.__reportCollection = value
            End Set
        End Property
        Public Sub New()
            MyBase.New()


        End Sub

        Public Sub MakeSchemaCompliant()


            'this method makes sure that all collections have at least one item.
            'you can call this method whenever you deserialize the document 
            'to ensure that the schematically required collections are not empty
            Dim rpt As report

            ' An empty list gets one default report (name, url and role empty, id Nothing) so that
            ' at least one report element is written; a non-empty list is left as it is, apart
            ' from the pass over each item.
            If Me.reportCollection.Count = 0 Then
                rpt = Me.reportCollection.Add
                rpt.MakeSchemaCompliant()
            Else
                For Each rpt In Me.reportCollection
                    rpt.MakeSchemaCompliant()
                Next
            End If
        End Sub
        Public Shared Event DepthFirstTraversalEvent As tabDepthFirstTraversalDelegate
        Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
            RaiseEvent DepthFirstTraversalEvent(Me, parent, context)
            ' Reads the field and not the property so that traversal never creates an empty
            ' collection; children are visited in list order with this reports as their parent.
            If Not IsNothing(Me.__reportCollection) Then
                Dim rpt As report
                For Each rpt In Me.__reportCollection
                    rpt.DepthFirstTraversal(Me, context)
                Next
            End If
        End Sub
    End Class


    ''' <summary>
    ''' ArrayList subclass whose Add, Insert, Remove and Item take and return report; other
    ''' ArrayList members stay untyped.
    ''' </summary>
    <System.Serializable(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Class reportCollection
        Inherits ArrayList
        Public Function Add(ByVal obj As report) As report
            MyBase.Add(obj)
            Return (obj)
        End Function
        Public Function Add() As report
            ' The parameterless form is what MakeSchemaCompliant uses to append a default report
            ' and get it back in one call.
            Return Add(New report)
        End Function
        Public Sub Insert(ByVal index As Integer, ByVal obj As report)
            MyBase.Insert(index, obj)
        End Sub
        Public Sub Remove(ByVal obj As report)
            MyBase.Remove(obj)
        End Sub
        Default Public Overloads Property Item(ByVal index As Integer) As report
            Get
                ' The cast throws InvalidCastException if a non-report element was put in through
                ' the base ArrayList.
                Return CType(MyBase.Item(index), report)
            End Get
            Set(ByVal Value As report)
                MyBase.Item(index) = value
            End Set
        End Property

    End Class

    Public Module TabNaviationDeclarations
        Public Const SchemaVersion As String = ""
    End Module
End Namespace
Namespace TabNavigation
    ''' <summary>
    ''' Root element tabs; as with reports, each tab is written directly under it as a repeated
    ''' qualified tab element.
    ''' </summary>
    <System.Serializable(), _
     System.Xml.Serialization.XmlRootAttribute(ElementName:="tabs", IsNullable:=False)> _
    Public Class tabs
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
         System.Xml.Serialization.XmlElement(Type:=GetType(tab), ElementName:="tab", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified)> _
        Public __tabCollection As tabCollection
        <System.Runtime.InteropServices.DispId(-4)> _
        Public Function GetEnumerator() As System.Collections.IEnumerator
            Return Me.tabCollection.GetEnumerator()
        End Function
        Public Function Add(ByVal obj As tab) As tab
            ' Unlike reports.Add, this returns the tab itself and not its index.
            Return Me.tabCollection.Add(obj)
        End Function
        <Xml.Serialization.XmlIgnore()> Default Public ReadOnly Property Item(ByVal index As Integer) As tab
            Get
                Return Me.tabCollection.Item(index)
            End Get
        End Property
        <Xml.Serialization.XmlIgnore()> Public ReadOnly Property Count() As Integer
            Get
                Return Me.tabCollection.Count
            End Get
        End Property
        Public Sub Clear()
            Me.tabCollection.Clear()
        End Sub

        Public Function Remove(ByVal index As Integer) As tab
            ' Fetches the item first so it can be returned, then removes the first reference-equal
            ' occurrence; an out-of-range index throws from the indexer.
            Dim retval As tab = Me.tabCollection.Item(index)
            Me.tabCollection.Remove(retval)
            Return retval
        End Function
        Public Sub Remove(ByVal obj As Object)
            Me.tabCollection.Remove(obj)
        End Sub
        <Xml.Serialization.XmlIgnore()> Public Property tabCollection() As tabCollection
            Get
                If IsNothing(Me.__tabCollection) Then Me.__tabCollection = New tabCollection
                Return (Me.__tabCollection)
            End Get

            Set(ByVal Value As tabCollection)
                Me.__tabCollection = value
            End Set
        End Property
        Public Sub New()
            MyBase.New()


        End Sub

        Public Sub MakeSchemaCompliant()


            'this method makes sure that all collections have at least one item.
            'you can call this method whenever you deserialize the document 
            'to ensure that the schematically required collections are not empty
            Dim tb As tab

            ' On an empty tabs this builds a full default chain: one tab with empty name and role,
            ' which holds one reports, which holds one default report.
            If Me.tabCollection.Count = 0 Then
                tb = Me.tabCollection.Add
                tb.MakeSchemaCompliant()
            Else
                For Each tb In Me.tabCollection
                    tb.MakeSchemaCompliant()
                Next
            End If
        End Sub

        Public Shared Event DepthFirstTraversalEvent As tabDepthFirstTraversalDelegate

        Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
            RaiseEvent DepthFirstTraversalEvent(Me, parent, context)
            ' The field check means a tabs that was never populated is visited alone, without
            ' allocating a collection.
            If Not IsNothing(Me.__tabCollection) Then
                Dim tb As tab
                For Each tb In Me.__tabCollection
                    tb.DepthFirstTraversal(Me, context)
                Next
            End If
        End Sub
    End Class
    <System.Serializable(), _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="tab")> _
    Public Class tab
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
         System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="name", _
                                                        Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, _
                                                        DataType:="string")> _
        Public __name As String
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
         System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="role", _
                                                        Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, _
                                                        DataType:="string")> _
        Public __role As String
        ''' <summary>
        ''' A single qualified reports child; when the field is Nothing the element is left out.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
         System.Xml.Serialization.XmlElement(Type:=GetType(reports), ElementName:="reports", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified)> _
        Public __reports As reports

        <Xml.Serialization.XmlIgnore()> Public Property name() As String
            'gets and sets an attribute of type string
            Get
                Return (Me.__name)
            End Get

            Set(ByVal Value As String)
                Me.__name = value
            End Set
        End Property
        <Xml.Serialization.XmlIgnore()> Public Property role() As String
            'gets and sets an attribute of type string
            Get
                Return (Me.__role)
            End Get

            Set(ByVal Value As String)
                Me.__role = value
            End Set
        End Property
        <Xml.Serialization.XmlIgnore()> Public Property reports() As reports
            Get
                ' Creating reports here on first read means MakeSchemaCompliant and any caller
                ' that touches this property will cause a reports element to be serialized.
                If IsNothing(Me.__reports) Then Me.__reports = New reports
                Return (Me.__reports)
            End Get

            Set(ByVal Value As reports)
                Me.__reports = value
            End Set
        End Property
        Public Sub New()
            MyBase.New()

            'initialize attributes
            Me.__name = ""
            Me.__role = ""

        End Sub

        Public Sub MakeSchemaCompliant()


            'this method makes sure that all collections have at least one item.
            'you can call this method whenever you deserialize the document 
            'to ensure that the schematically required collections are not empty
            Me.reports.MakeSchemaCompliant()
        End Sub
        Public Shared Event DepthFirstTraversalEvent As tabDepthFirstTraversalDelegate
        Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
            RaiseEvent DepthFirstTraversalEvent(Me, parent, context)
            ' Passes this tab as parent, so report handlers can find their tab through the reports
            ' node's own event.
            If Not IsNothing(Me.__reports) Then
                Me.__reports.DepthFirstTraversal(Me, context)
            End If
        End Sub
    End Class


    ''' <summary>
    ''' Typed ArrayList of tab that also looks tabs up by name; each name search is case-insensitive
    ''' and stops at the first match.
    ''' </summary>
    <System.Serializable(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Class tabCollection
        Inherits ArrayList
        Public Function Add(ByVal obj As tab) As tab
            MyBase.Add(obj)
            Return (obj)
        End Function
        Public Function Add() As tab
            Return Add(New tab)
        End Function
        Public Sub Insert(ByVal index As Integer, ByVal obj As tab)
            MyBase.Insert(index, obj)
        End Sub
        ''' <summary>
        ''' Swaps the named tab with the one before it: with [A, B, C], MoveUp("b") finds idx 1 and
        ''' gives [B, A, C]. A first tab or an unknown name leaves the list unchanged.
        ''' </summary>
        Public Sub MoveUp(ByVal tabName As String)
            'get index of tab
            Dim tb As tab
            Dim new_tb As tab
            Dim idx As Integer
            Dim found As Boolean = False
            idx = -1
            ' idx starts at -1 and is bumped before each test, so on a match it holds that tab's
            ' position; the loop is exited before any swap because changing an ArrayList during
            ' For Each makes its enumerator throw.
            For Each tb In Me
                idx += 1
                If tb.name.ToUpper = tabName.ToUpper Then
                    found = True
                    Exit For
                End If
            Next
            If found Then
                new_tb = Me.Item(idx)
                ' Index 0 has no previous slot, so the first tab stays where it is.
                If idx > 0 Then
                    tb = Me.Item(idx - 1)
                    Me.Item(idx - 1) = new_tb
                    Me.Item(idx) = tb
                End If
            End If
        End Sub
        ''' <summary>
        ''' Mirror of MoveUp: with [A, B, C], MoveDown("b") finds idx 1 and gives [A, C, B].
        ''' </summary>
        Public Sub MoveDown(ByVal tabName As String)
            'get index of tab
            Dim tb As tab
            Dim new_tb As tab
            Dim idx As Integer
            Dim found As Boolean = False
            idx = -1
            For Each tb In Me
                idx += 1
                If tb.name.ToUpper = tabName.ToUpper Then
                    found = True
                    Exit For
                End If
            Next
            If found Then
                new_tb = Me.Item(idx)
                ' The last index, Count - 1, has no next slot, so the last tab stays where it is.
                If idx < Me.Count - 1 Then
                    tb = Me.Item(idx + 1)
                    Me.Item(idx + 1) = new_tb
                    Me.Item(idx) = tb
                End If
            End If
        End Sub
        ''' <summary>
        ''' Only the first case-insensitive match is renamed, and nothing checks whether NewTabName
        ''' is already in use, so two tabs can end up sharing a name and later searches find the
        ''' earlier one.
        ''' </summary>
        Public Sub Rename(ByVal OrigTabName As String, ByVal NewTabName As String)
            Dim tb As tab
            Dim idx As Integer
            Dim found As Boolean = False
            idx = -1
            For Each tb In Me
                idx += 1
                If tb.name.ToUpper = OrigTabName.ToUpper Then
                    found = True
                    Exit For
                End If
            Next
            If found Then
                Me.Item(idx).name = NewTabName
            End If
        End Sub
        ''' <summary>
        ''' TabName has no declared type, so it is Object and its ToUpper call is resolved at run
        ''' time.
        ''' </summary>
        Public Function GetTabByName(ByVal TabName) As tab
            Dim tb As tab
            tb = Nothing
            Dim idx As Integer
            Dim found As Boolean = False
            idx = -1
            For Each tb In Me
                idx += 1
                If tb.name.ToUpper = TabName.ToUpper Then
                    found = True
                    Exit For
                End If
            Next
            If found Then
                tb = Me.Item(idx)
            Else
                ' Needed because a For Each that runs to the end leaves tb holding the last tab;
                ' without this reset, an unknown name would return that last tab.
                tb = Nothing
            End If
            Return tb
        End Function
        Public Sub Remove(ByVal obj As tab)
            MyBase.Remove(obj)
        End Sub
        ''' <summary>
        ''' Removes only the first tab whose name matches case-insensitively; an unknown name does
        ''' nothing.
        ''' </summary>
        Public Sub Remove(ByVal tabName As String)
            Dim tb As tab
            Dim idx As Integer
            Dim found As Boolean = False
            idx = -1
            For Each tb In Me
                idx += 1
                If tb.name.ToUpper = tabName.ToUpper Then
                    found = True
                    Exit For
                End If
            Next
            If found Then
                ' RemoveAt runs after the loop has ended, so the enumerator is not invalidated,
                ' and it removes by position, which stays correct even when the same tab object
                ' appears more than once.
                MyBase.RemoveAt(idx)
            End If
        End Sub
        Default Public Overloads Property Item(ByVal index As Integer) As tab
            Get
                ' The cast throws InvalidCastException if a non-tab element was put in through the
                ' base ArrayList.
                Return CType(MyBase.Item(index), tab)
            End Get
            Set(ByVal Value As tab)
                MyBase.Item(index) = value
            End Set
        End Property

    End Class

End Namespace
