' Maps a title XML element for XmlSerializer: four string attributes and one nested defaults
' element. Each value sits in a public field that carries the XML mapping, and a matching
' property, which the serializer ignores, exposes it in code. The defaults child is created the
' first time its property is read, so code that reads it never sees Nothing. MakeSchemaCompliant
' and DepthFirstTraversal both hand off to that child, and the traversal raises the shared event
' for the title before it visits the child.
Imports System
Imports System.ComponentModel
Imports System.Xml.Serialization
Namespace Reports
    ''' <summary>
    ''' Handler signature for the shared traversal event: instance is the node being visited, parent
    ''' is the node that visited it, and context is the caller's object, passed unchanged to every
    ''' node.
    ''' </summary>
    Public Delegate Sub DepthFirstTraversalDelegate(ByVal instance As Object, ByVal parent As Object, ByVal context As Object)
    <System.Serializable(), _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="title")> _
    Public Class title
        Inherits Object
        ''' <summary>
        ''' The public fields hold the serialized state, and EditorBrowsable Advanced keeps them out
        ''' of the default member lists so that code goes through the properties.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
         System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="label", _
                                                        Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, _
                                                        DataType:="string")> _
        Public __label As String
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
         System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="list", _
                                                        Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, _
                                                        DataType:="string")> _
        Public __list As String
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
         System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="QueryId", _
                                                        Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, _
                                                        DataType:="string")> _
        Public __QueryId As String
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
         System.Xml.Serialization.XmlAttributeAttribute(AttributeName:="url", _
                                                        Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, _
                                                        DataType:="string")> _
        Public __url As String
        ''' <summary>
        ''' Written as a qualified child element named defaults; with IsNullable False, a Nothing
        ''' value is left out instead of being written as a nil element.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
         System.Xml.Serialization.XmlElement(Type:=GetType(defaults), ElementName:="defaults", IsNullable:=False, Form:=System.Xml.Schema.XmlSchemaForm.Qualified)> _
        Public __defaults As defaults
        ''' <summary>
        ''' XmlIgnore on each property stops the serializer from writing the same value a second
        ''' time under the property's name.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> Public Property label() As String
            'gets and sets an attribute of type string
            Get
                Return (Me.__label)
            End Get

            Set(ByVal Value As String)
                Me.__label = value
            End Set
        End Property
        <Xml.Serialization.XmlIgnore()> Public Property list() As String
            'gets and sets an attribute of type string
            Get
                Return (Me.__list)
            End Get

            Set(ByVal Value As String)
                Me.__list = value
            End Set
        End Property
        <Xml.Serialization.XmlIgnore()> Public Property QueryId() As String
            'gets and sets an attribute of type string
            Get
                Return (Me.__QueryId)
            End Get

            Set(ByVal Value As String)
                Me.__QueryId = value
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
        <Xml.Serialization.XmlIgnore()> Public Property defaults() As defaults
            Get
                ' Reading this property creates an empty defaults on demand, so just reading it
                ' changes what is later serialized; DepthFirstTraversal reads the field to avoid
                ' that.
                If IsNothing(Me.__defaults) Then Me.__defaults = New defaults
                Return (Me.__defaults)
            End Get

            Set(ByVal Value As defaults)
                Me.__defaults = value
            End Set
        End Property
        ''' <summary>
        ''' The empty strings make a new title serialize label, list and url as empty attributes,
        ''' while __QueryId stays Nothing and its attribute is left out until it is set.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            'initialize attributes
            Me.__label = ""
            Me.__list = ""
            Me.__url = ""

        End Sub

        Public Sub MakeSchemaCompliant()


            'this method makes sure that all collections have at least one item.
            'you can call this method whenever you deserialize the document 
            'to ensure that the schematically required collections are not empty
            Me.defaults.MakeSchemaCompliant()
        End Sub
        ''' <summary>
        ''' Shared, so one handler receives every title visited from any instance; the event fires
        ''' before the child is visited, which gives a parent-first order.
        ''' </summary>
        Public Shared Event DepthFirstTraversalEvent As DepthFirstTraversalDelegate
        Public Sub DepthFirstTraversal(ByVal parent As Object, ByVal context As Object)
            RaiseEvent DepthFirstTraversalEvent(Me, parent, context)
            ' Checks the field and not the property so that a traversal never creates a defaults
            ' that was not already there; the title is passed down as the parent.
            If Not IsNothing(Me.__defaults) Then
                Me.__defaults.DepthFirstTraversal(Me, context)
            End If
        End Sub
    End Class

End Namespace
