' Holds a query condition as a tree of field, operator and value nodes, together with its naming,
' visibility flags and SQL text, and lets it round-trip through binary serialization. Conditions
' owns a ConditionNodes list, and each ConditionNode in it owns another ConditionNodes list, so
' the two types nest to any depth; Clone and ExtractTableAliases both walk that tree depth-first.
' Each ISerializable class writes its fields under fixed key names in GetObjectData and reads them
' back one at a time in its streaming constructor. A key that cannot be read falls back to a
' default, so a stream that lacks a key still loads. The two collection classes wrap
' CollectionBase's InnerList and find items by a linear scan on name, key or tag.
Option Explicit On 

Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Serialization
Imports BrasaZa.Globals

Namespace Documents

    ''' <summary>
    ''' A single condition: its identity, its display text, the flags that decide whether and how it
    ''' is applied, the SQL it carries, and the root list of its node tree.
    ''' </summary>
    <Serializable()> Public Class Conditions
        Implements ISerializable

        ''' <summary>
        ''' Defaults to -1 both for a new instance and when the key is missing from a stream;
        ''' ConditionsCollection.ItemData(Integer) looks conditions up by this value.
        ''' </summary>
        Private m_ConditionKey As Integer
        Private m_ConditionName As String
        Private m_ShortDescription As String
        Private m_Description As String
        Private m_Hidden As Boolean
        Private m_Enabled As Boolean
        ''' <summary>
        ''' Tied to m_Hidden, m_Enabled and m_ConditionType through the AlwaysApplyToThisWorld
        ''' setter, and to m_Hidden in the streaming constructor.
        ''' </summary>
        Private m_AlwaysApplyToThisWorld As Boolean
        Private m_ConditionType As ConditionTypes
        Private m_Nodes As ConditionNodes
        Private m_ActualSQL As String
        Private m_MetadataSQL As String
        Private m_ConditionSQLType As ConditionSQLTypes

        ''' <summary>
        ''' GetObjectData does not write this field, it is marked XmlIgnore and Clone does not copy
        ''' it, so a deserialized or cloned condition has no parent document until ParentDocument is
        ''' set.
        ''' </summary>
        <XmlIgnore()> Private m_ParentDocument As ERDocument

        ''' <summary>
        ''' Defaults for a newly created condition: a user condition in the WHERE clause, disabled,
        ''' not hidden, with an empty node tree.
        ''' </summary>
        Sub New()
            m_ConditionKey = -1
            m_Nodes = New ConditionNodes
            m_Hidden = False
            m_Enabled = False
            m_AlwaysApplyToThisWorld = False
            m_Description = ""
            m_ShortDescription = ""
            m_ConditionName = "Untitled"
            m_ActualSQL = ""
            m_MetadataSQL = ""
            m_ConditionType = ConditionTypes.UserCondition
            m_ConditionSQLType = ConditionSQLTypes.WHERE
        End Sub

        ''' <summary>
        ''' Streaming constructor paired with GetObjectData. Each key is read in its own Try, so a
        ''' missing or mistyped entry resets only that one field. Some fallbacks differ from the
        ''' parameterless constructor: the descriptions become Nothing rather than empty strings,
        ''' and Enabled becomes True rather than False.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            Try
                m_ConditionKey = CInt(info.GetValue("m_ConditionKey", GetType(Integer)))
            Catch ex As Exception
                m_ConditionKey = -1
            End Try

            Try
                m_Nodes = New ConditionNodes
                m_Nodes = DirectCast(info.GetValue("m_Nodes", GetType(ConditionNodes)), ConditionNodes)
            Catch ex As Exception
                m_Nodes = New ConditionNodes
            End Try

            Try
                m_ConditionName = CStr(info.GetValue("m_ConditionName", GetType(String)))
            Catch ex As Exception
                m_ConditionName = "Untitled"
            End Try

            Try
                m_ShortDescription = CStr(info.GetValue("m_ShortDescription", GetType(String)))
            Catch ex As Exception
                m_ShortDescription = Nothing
            End Try

            Try
                m_Description = CStr(info.GetValue("m_Description", GetType(String)))
            Catch ex As Exception
                m_Description = Nothing
            End Try

            Try
                m_Hidden = CBool(info.GetValue("m_Hidden", GetType(Boolean)))
            Catch ex As Exception
                m_Hidden = False
            End Try

            Try
                m_Enabled = CBool(info.GetValue("m_Enabled", GetType(Boolean)))
            Catch ex As Exception
                m_Enabled = True
            End Try

            ' Must stay after the m_Hidden read, because a stored True here overrides whatever
            ' Hidden value was loaded. Unlike the property setter, this step leaves m_Enabled and
            ' m_ConditionType at their stored values.
            Try
                m_AlwaysApplyToThisWorld = CBool(info.GetValue("m_AlwaysApplyToThisWorld", GetType(Boolean)))
                If m_AlwaysApplyToThisWorld = True Then m_Hidden = True
            Catch ex As Exception
                m_AlwaysApplyToThisWorld = False
            End Try

            Try
                m_ActualSQL = CStr(info.GetValue("m_ActualSQL", GetType(String)))
            Catch ex As Exception
                m_ActualSQL = ""
            End Try

            Try
                m_MetadataSQL = CStr(info.GetValue("m_MetadataSQL", GetType(String)))
            Catch ex As Exception
                m_MetadataSQL = ""
            End Try

            Try
                ' GetObjectData stores enums as Integer, so the value is read as Integer and cast
                ' back; CType does not check that the number matches a defined member.
                m_ConditionType = CType(CInt(info.GetValue("m_ConditionType", GetType(Integer))), ConditionTypes)
            Catch ex As Exception
                m_ConditionType = ConditionTypes.UserCondition
            End Try
            Try
                m_ConditionSQLType = CType(CInt(info.GetValue("m_ConditionSQLType", GetType(Integer))), ConditionSQLTypes)
            Catch ex As Exception
                m_ConditionSQLType = ConditionSQLTypes.WHERE
            End Try

        End Sub


        ''' <summary>
        ''' Writes every field except m_ParentDocument under the key names the streaming constructor
        ''' reads. If a key is renamed here but not there, that field falls back to its default on
        ''' load. m_Nodes is added as an object, so the whole node tree is serialized with it.
        ''' </summary>
        Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData

            info.AddValue("m_ConditionKey", m_ConditionKey)
            info.AddValue("m_Nodes", m_Nodes)
            info.AddValue("m_ConditionName", m_ConditionName)
            info.AddValue("m_ShortDescription", m_ShortDescription)
            info.AddValue("m_Description", m_Description)
            info.AddValue("m_Enabled", m_Enabled)
            info.AddValue("m_AlwaysApplyToThisWorld", m_AlwaysApplyToThisWorld)
            info.AddValue("m_Hidden", m_Hidden)
            info.AddValue("m_ActualSQL", m_ActualSQL)
            info.AddValue("m_MetadataSQL", m_MetadataSQL)
            info.AddValue("m_ConditionType", CInt(m_ConditionType))
            info.AddValue("m_ConditionSQLType", CInt(m_ConditionSQLType))

        End Sub

        ''' <summary>
        ''' Browsable(False) keeps this out of the property grid; among this class's properties only
        ''' those in the Attributes category appear there for editing.
        ''' </summary>
        <System.ComponentModel.Browsable(False)>
        Public Property ConditionKey() As Integer
            Get
                Return m_ConditionKey
            End Get
            Set(ByVal value As Integer)
                m_ConditionKey = value
            End Set
        End Property


        <System.ComponentModel.Browsable(False)>
        Public Property Nodes() As ConditionNodes
            Get
                Return m_Nodes
            End Get
            Set(ByVal Value As ConditionNodes)
                m_Nodes = Value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)>
        Public Property ParentDocument() As ERDocument
            Get
                Return m_ParentDocument
            End Get
            Set(ByVal Value As ERDocument)
                m_ParentDocument = Value
            End Set
        End Property

        ''' <summary>
        ''' ConditionsCollection finds, updates, renames and removes conditions by this name. Names
        ''' are not checked for uniqueness, and those lookups act on the last match.
        ''' </summary>
        <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint), _
        System.ComponentModel.Category("Attributes"), System.ComponentModel.NotifyParentProperty(True), _
        System.ComponentModel.Description("Condition name")> Public Property ConditionName() As String

            Get
                Return m_ConditionName
            End Get
            Set(ByVal Value As String)
                m_ConditionName = Value
            End Set
        End Property

        <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint), _
        System.ComponentModel.Category("Attributes"), _
        System.ComponentModel.NotifyParentProperty(True), _
        System.ComponentModel.Description("Short description about this condition to show the user")> Public Property ShortDescription() As String
            Get
                Return m_ShortDescription
            End Get
            Set(ByVal Value As String)
                m_ShortDescription = Value
            End Set
        End Property

        <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint), _
        System.ComponentModel.Category("Attributes"), _
        System.ComponentModel.NotifyParentProperty(True), _
        System.ComponentModel.Description("Long description about this condition to show the user")> Public Property Description() As String
            Get
                Return m_Description
            End Get
            Set(ByVal Value As String)
                m_Description = Value
            End Set
        End Property

        <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint), _
        System.ComponentModel.Category("Attributes"), _
        System.ComponentModel.NotifyParentProperty(True), _
        System.ComponentModel.Description("Hide this condition from the user.")> Public Property Hidden() As Boolean
            Get
                Return m_Hidden
            End Get
            Set(ByVal Value As Boolean)
                m_Hidden = Value
            End Set
        End Property

        ''' <summary>
        ''' The AlwaysApplyToThisWorld setter forces this to True whenever that flag is turned on.
        ''' </summary>
        <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint), _
        System.ComponentModel.Category("Attributes"), _
        System.ComponentModel.NotifyParentProperty(True), _
        System.ComponentModel.Description("Enable (true) or Disable (false) this condition.  Default as to whether this condition is enabled (checked) for new user Queries")> Public Property Enabled() As Boolean
            Get
                Return m_Enabled
            End Get
            Set(ByVal Value As Boolean)
                m_Enabled = Value
            End Set
        End Property


        ''' <summary>
        ''' RefreshProperties.Repaint makes the property grid redraw after an edit, so it shows the
        ''' Hidden and Enabled values that this setter may have just changed.
        ''' </summary>
        <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint), _
        System.ComponentModel.Category("Attributes"), _
        System.ComponentModel.NotifyParentProperty(True), _
        System.ComponentModel.Description("If true, this condition will be applied to every query that is generated from this world. Automatically sets the Hidden property to True")> Public Property AlwaysApplyToThisWorld() As Boolean
            Get
                Return m_AlwaysApplyToThisWorld
            End Get
            Set(ByVal Value As Boolean)
                m_AlwaysApplyToThisWorld = Value
                ' Turning the flag on forces the condition to hidden, enabled and always applied.
                ' Turning it off leaves Hidden and Enabled as they were.
                If m_AlwaysApplyToThisWorld = True Then
                    m_Hidden = True
                    m_Enabled = True
                    m_ConditionType = ConditionTypes.WorldConditionAlwaysApplied
                End If
                ' Any False assignment sets the type to a common world condition, even for a user
                ' or profile condition; Clone restores the type by assigning ConditionType after
                ' this property.
                If Value = False Then
                    m_ConditionType = ConditionTypes.WorldConditionCommonCondition
                End If
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> Public Property ActualSQL() As String
            Get
                Return m_ActualSQL
            End Get
            Set(ByVal Value As String)
                m_ActualSQL = Value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> Public Property MetadataSQL() As String
            Get
                Return m_MetadataSQL
            End Get
            Set(ByVal Value As String)
                m_MetadataSQL = Value
            End Set
        End Property


        ''' <summary>
        ''' The AlwaysApplyToThisWorld setter also writes this value, so when both are assigned,
        ''' assign this one last.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> Public Property ConditionType() As ConditionTypes
            Get
                Return m_ConditionType
            End Get
            Set(ByVal Value As ConditionTypes)
                m_ConditionType = Value
            End Set
        End Property
        <System.ComponentModel.Browsable(False)> Public Property ConditionSQLType() As ConditionSQLTypes
            Get
                Return m_ConditionSQLType
            End Get
            Set(ByVal Value As ConditionSQLTypes)
                m_ConditionSQLType = Value
            End Set
        End Property
        ''' <summary>
        ''' Saved streams hold this enum as its Integer value, so the member order fixes what stored
        ''' numbers mean; inserting or reordering members changes how existing streams load.
        ''' </summary>
        Public Enum ConditionTypes
            WorldConditionAlwaysApplied
            WorldConditionCommonCondition
            UserCondition
            ProfileCondition
        End Enum
        ''' <summary>
        ''' Also saved as an Integer; WHERE is 0 and is the default for new conditions and for
        ''' streams without the key.
        ''' </summary>
        Public Enum ConditionSQLTypes
            [WHERE]
            HAVING
        End Enum
        ''' <summary>
        ''' Copies every serialized field into a new condition and deep-copies the node tree;
        ''' ParentDocument is not copied. Order matters: AlwaysApplyToThisWorld is assigned after
        ''' Hidden and Enabled and before ConditionType. Example: a source with the flag False and
        ''' type UserCondition gets its type switched to WorldConditionCommonCondition by the
        ''' setter, and the later ConditionType assignment restores UserCondition. With the flag
        ''' True, the clone is hidden and enabled whatever the source's Hidden and Enabled values
        ''' are.
        ''' </summary>
        Public Function Clone() As Conditions
            Dim retval As Conditions = New Conditions

            retval.ConditionKey = Me.m_ConditionKey
            retval.Hidden = Me.m_Hidden
            retval.Enabled = Me.m_Enabled
            retval.AlwaysApplyToThisWorld = Me.m_AlwaysApplyToThisWorld
            retval.Description = Me.m_Description
            retval.ShortDescription = Me.m_ShortDescription
            retval.ConditionName = Me.m_ConditionName
            retval.ActualSQL = Me.m_ActualSQL
            retval.MetadataSQL = Me.m_MetadataSQL
            retval.ConditionType = Me.m_ConditionType
            retval.ConditionSQLType = Me.m_ConditionSQLType
            ' ConditionNodes.Clone recurses through every level, so editing the clone's tree
            ' leaves this tree unchanged, although the tag objects are shared.
            retval.Nodes = Me.m_Nodes.Clone

            Return retval
        End Function

        ''' <summary>
        ''' Collects one entry for each node whose NodeTag is not Nothing, in depth-first pre-order,
        ''' so a node's entry comes before its children's. A node with a Nothing tag is skipped
        ''' together with its whole subtree. Duplicates are kept, so two nodes on the same alias
        ''' yield two entries, and an empty tree yields an empty list.
        ''' </summary>
        Public Function ExtractTableAliases() As ArrayList
            Dim dnNode As ConditionNode = Nothing
            Dim retval As ArrayList = New ArrayList
            Dim tdef As Integer
            Dim topLevel As String = ""
            Dim AliasOut As String = ""
            For Each dnNode In m_Nodes
                If Not IsNothing(dnNode.NodeTag) Then
                    ' The tag is passed to ParseFieldIds, and whatever AliasOut holds afterwards
                    ' is appended; tdef and topLevel are not used here.
                    BrasaZa.Globals.ParseFieldIds(dnNode.NodeTag, tdef, topLevel, AliasOut)
                    retval.Add(AliasOut)
                    ExtractTableAliasesRecursively(dnNode, retval)
                End If
            Next
            Return retval
        End Function

        ''' <summary>
        ''' Applies the same per-node step to a node's children and appends to the caller's list.
        ''' The recursion goes as deep as the node tree.
        ''' </summary>
        Private Sub ExtractTableAliasesRecursively(ByVal ParentNode As ConditionNode, ByRef al As ArrayList)
            Dim dnNode As ConditionNode = Nothing
            Dim tdef As Integer
            Dim topLevel As String = ""
            Dim AliasOut As String = ""
            For Each dnNode In ParentNode.Nodes
                If Not IsNothing(dnNode.NodeTag) Then
                    BrasaZa.Globals.ParseFieldIds(dnNode.NodeTag, tdef, topLevel, AliasOut)
                    al.Add(AliasOut)
                    ExtractTableAliasesRecursively(dnNode, al)
                End If
            Next
        End Sub

    End Class

    ''' <summary>
    ''' Ordered list of conditions; XmlInclude tells XmlSerializer about the Conditions item type.
    ''' Lookups by name or key scan the whole list.
    ''' </summary>
    <System.Serializable(), System.Xml.Serialization.XmlInclude(GetType(Conditions))> _
    Public Class ConditionsCollection
        Inherits CollectionBase


        Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Untyped overload: DirectCast throws InvalidCastException for anything that is not a
        ''' Conditions. An argument typed as Conditions binds to the function overload below
        ''' instead.
        ''' </summary>
        Public Sub Add(ByVal Value As Object)
            Me.InnerList.Add(DirectCast(Value, Conditions))
        End Sub

        ''' <summary>
        ''' Appends without checking for a duplicate name or key, and returns the same instance it
        ''' was given.
        ''' </summary>
        Public Function Add(ByVal Value As Conditions) As Conditions
            Me.InnerList.Add(Value)
            Return Value
        End Function

        Public Function ConditionCount() As Integer
            Return Me.InnerList.Count
        End Function

        Default Public Property Item(ByVal idx As Integer) As Conditions
            Get
                Return DirectCast(Me.InnerList(idx), Conditions)
            End Get
            Set(ByVal Value As Conditions)
                Me.InnerList(idx) = Value
            End Set
        End Property

        ''' <summary>
        ''' The scan keeps going after a match, so with duplicate names the last one wins. Returns
        ''' Nothing for an empty list or when no name matches.
        ''' </summary>
        Public Function ItemData(ByVal ConditionName As String) As Conditions
            Dim retVal As Conditions = Nothing
            Dim Index As Integer = -1
            Dim dnNode As Conditions

            If Me.InnerList.Count = 0 Then
                Return retVal
            End If

            For Each dnNode In Me.InnerList
                If dnNode.ConditionName = ConditionName Then
                    ' Conditions does not override Equals, so IndexOf finds the first entry that
                    ' is this same instance.
                    Index = Me.InnerList.IndexOf(dnNode)
                End If
            Next

            If Index >= 0 Then
                If Not DirectCast(Me.InnerList.Item(Index), Conditions) Is Nothing Then
                    retVal = DirectCast(Me.InnerList.Item(Index), Conditions)
                Else
                    retVal = Nothing
                End If
            Else
                retVal = Nothing
            End If
            Return retVal
        End Function

        ''' <summary>
        ''' Same scan as the name overload but on ConditionKey. If several conditions share a key,
        ''' for example several still at -1, the last one is returned.
        ''' </summary>
        Public Function ItemData(ByVal ConditionKey As Integer) As Conditions
            Dim retVal As Conditions = Nothing
            Dim Index As Integer = -1
            Dim dnNode As Conditions

            If Me.InnerList.Count = 0 Then
                Return retVal
            End If

            For Each dnNode In Me.InnerList
                If dnNode.ConditionKey = ConditionKey Then
                    Index = Me.InnerList.IndexOf(dnNode)
                End If
            Next

            If Index >= 0 Then
                If Not DirectCast(Me.InnerList.Item(Index), Conditions) Is Nothing Then
                    retVal = DirectCast(Me.InnerList.Item(Index), Conditions)
                Else
                    retVal = Nothing
                End If
            Else
                retVal = Nothing
            End If
            Return retVal
        End Function


        ''' <summary>
        ''' The argument must be in the list; otherwise IndexOf gives -1 and the indexer throws
        ''' ArgumentOutOfRangeException.
        ''' </summary>
        Public Function ItemData(ByVal ConditionsObject As Conditions) As Conditions
            Dim index As Integer
            index = Me.InnerList.IndexOf(ConditionsObject)
            Return DirectCast(Me.InnerList.Item(index), Conditions)
        End Function


        ''' <summary>
        ''' Replaces the last condition named ConditionName with ConditionObject. On an empty list
        ''' the object is appended whatever its name; on a non-empty list with no match nothing
        ''' changes. The value returned is the For Each variable, so after a scan it is the last
        ''' item in the list, and on an empty list it is Nothing.
        ''' </summary>
        Public Function Update(ByVal ConditionName As String, ByVal ConditionObject As Conditions) As Conditions

            Dim retVal As Conditions = Nothing
            Dim Index As Integer = -1

            If Me.InnerList.Count = 0 Then
                Me.InnerList.Add(ConditionObject)
            Else

                For Each retVal In Me.InnerList
                    If retVal.ConditionName = ConditionName Then
                        Index = Me.InnerList.IndexOf(retVal)
                    End If
                Next

                If Index >= 0 Then
                    ' Replacing by position keeps the condition's place in the list order.
                    Me.InnerList.Item(Index) = ConditionObject
                End If

            End If

            Return retVal
        End Function

        ''' <summary>
        ''' Renames only the last condition named OriginalName. No match leaves the list unchanged,
        ''' and NewName is not checked against existing names.
        ''' </summary>
        Public Sub UpdateConditionName(ByVal OriginalName As String, ByVal NewName As String)
            Dim Index As Integer = -1
            Dim dnNode As Conditions

            For Each dnNode In Me.InnerList
                If dnNode.ConditionName = OriginalName Then
                    Index = Me.InnerList.IndexOf(dnNode)
                End If
            Next

            If Index >= 0 Then
                DirectCast(Me.InnerList.Item(Index), Conditions).ConditionName = NewName
            End If

        End Sub

        Public Function IndexOf(ByVal ConditionsObject As Conditions) As Integer
            Return Me.InnerList.IndexOf(ConditionsObject)
        End Function

        ''' <summary>
        ''' ArrayList.Remove drops the first entry equal to the argument and does nothing if there
        ''' is none.
        ''' </summary>
        Public Sub Remove(ByVal ConditionsObject As Conditions)
            Me.InnerList.Remove(ConditionsObject)
        End Sub

        ''' <summary>
        ''' Finds the last condition with this name, then removes it as an object, which removes the
        ''' first occurrence of that instance.
        ''' </summary>
        Public Sub Remove(ByVal ConditionName As String)

            Dim Index As Integer = -1
            Dim dnNode As Conditions

            For Each dnNode In Me.InnerList
                If dnNode.ConditionName = ConditionName Then
                    Index = Me.InnerList.IndexOf(dnNode)
                End If
            Next

            If Index < 0 Then Exit Sub

            dnNode = DirectCast(Me.InnerList.Item(Index), Conditions)

            If Not dnNode Is Nothing Then
                Me.InnerList.Remove(dnNode)
            End If

        End Sub

        ''' <summary>
        ''' Index must lie between 0 and Count-1, or the indexer throws. Removal goes through the
        ''' object, so if the same instance also sits at a lower index, that earlier entry is
        ''' removed instead.
        ''' </summary>
        Public Sub Remove(ByVal Index As Integer)

            Dim dnNode As Conditions
            dnNode = DirectCast(Me.InnerList.Item(Index), Conditions)

            If Not dnNode Is Nothing Then
                Me.InnerList.Remove(dnNode)
            End If

        End Sub

    End Class

    ''' <summary>
    ''' One node of a condition tree: a field, an operator and up to two values, plus an image
    ''' index, a tag object and its own list of child nodes.
    ''' </summary>
    <System.Serializable()> _
    Public Class ConditionNode
        Implements ISerializable

        Private m_FieldName As String
        Private m_Operator As String
        Private m_Value1 As String
        Private m_Value2 As String
        Private m_ImageIndex As Integer
        ''' <summary>
        ''' Held as Object and serialized as whatever it contains. ExtractTableAliases parses it,
        ''' and ConditionNodes finds and removes nodes by comparing it with a string.
        ''' </summary>
        Private m_NodeTag As Object
        Private m_Nodes As ConditionNodes

        ''' <summary>
        ''' A new node has empty strings in all text fields, image index 0, an empty-string tag and
        ''' no children.
        ''' </summary>
        Sub New()
            MyBase.New()

            With Me
                .m_FieldName = ""
                .m_Operator = ""
                .m_Value1 = ""
                .m_Value2 = ""
                .m_ImageIndex = 0
                .m_NodeTag = New Object
                .m_NodeTag = ""
                .m_Nodes = New ConditionNodes

            End With

        End Sub

        ''' <summary>
        ''' Mirrors GetObjectData key by key, and each unreadable key falls back on its own. A
        ''' missing image index becomes 1, not the 0 that a new node starts with.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            Try
                m_FieldName = CStr(info.GetValue("m_FieldName", GetType(String)))
            Catch ex As Exception
                m_FieldName = ""
            End Try

            Try
                m_Operator = CStr(info.GetValue("m_Operator", GetType(String)))
            Catch ex As Exception
                m_Operator = ""
            End Try

            Try
                m_Value1 = CStr(info.GetValue("m_Value1", GetType(String)))
            Catch ex As Exception
                m_Value1 = ""
            End Try

            Try
                m_Value2 = CStr(info.GetValue("m_Value2", GetType(String)))
            Catch ex As Exception
                m_Value2 = ""
            End Try

            Try
                m_ImageIndex = CInt(info.GetValue("m_ImageIndex", GetType(Integer)))
            Catch ex As Exception
                m_ImageIndex = 1
            End Try

            Try
                m_NodeTag = info.GetValue("m_NodeTag", GetType(Object))
            Catch ex As Exception
                m_NodeTag = New Object
                m_NodeTag = ""
            End Try

            Try
                ' Deserializing the child list brings back every descendant node with it.
                m_Nodes = DirectCast(info.GetValue("m_Nodes", GetType(ConditionNodes)), ConditionNodes)
            Catch ex As Exception
                m_Nodes = New ConditionNodes
            End Try


        End Sub

        ''' <summary>
        ''' These key names must match the ones read in the streaming constructor.
        ''' </summary>
        Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData

            info.AddValue("m_FieldName", m_FieldName)
            info.AddValue("m_Operator", m_Operator)
            info.AddValue("m_Value1", m_Value1)
            info.AddValue("m_Value2", m_Value2)
            info.AddValue("m_ImageIndex", m_ImageIndex)
            info.AddValue("m_NodeTag", m_NodeTag)
            info.AddValue("m_Nodes", m_Nodes)

        End Sub


        Public Property FieldName() As String
            Get
                Return m_FieldName
            End Get
            Set(ByVal Value As String)
                m_FieldName = Value
            End Set
        End Property

        Public Property [Operator]() As String
            Get
                Return m_Operator
            End Get
            Set(ByVal Value As String)
                m_Operator = Value
            End Set
        End Property

        Public Property Value1() As String
            Get
                Return m_Value1
            End Get
            Set(ByVal Value As String)
                m_Value1 = Value
            End Set
        End Property

        Public Property Value2() As String
            Get
                Return m_Value2
            End Get
            Set(ByVal Value As String)
                m_Value2 = Value
            End Set
        End Property

        Public Property ImageIndex() As Integer
            Get
                Return m_ImageIndex
            End Get
            Set(ByVal Value As Integer)
                m_ImageIndex = Value
            End Set
        End Property

        Public Property NodeTag() As Object
            Get
                Return m_NodeTag
            End Get
            Set(ByVal Value As Object)
                m_NodeTag = Value
            End Set
        End Property

        Public Property Nodes() As ConditionNodes
            Get
                Return m_Nodes
            End Get
            Set(ByVal Value As ConditionNodes)
                m_Nodes = Value
            End Set
        End Property

        ''' <summary>
        ''' Copies the scalar fields and deep-copies the children through ConditionNodes.Clone,
        ''' which calls this method for each child, so the whole subtree is duplicated. NodeTag is
        ''' assigned rather than cloned, so the copy and the original share the same tag object.
        ''' </summary>
        Public Function Clone() As ConditionNode
            Dim retval As ConditionNode = New ConditionNode

            retval.FieldName = Me.m_FieldName
            retval.[Operator] = Me.m_Operator
            retval.Value1 = Me.m_Value1
            retval.Value2 = Me.m_Value2
            retval.ImageIndex = Me.m_ImageIndex
            retval.NodeTag = Me.m_NodeTag
            retval.Nodes = Me.m_Nodes.Clone

            Return retval
        End Function

    End Class

    ''' <summary>
    ''' Ordered list of child nodes, used at every level of a condition tree; nodes are found by tag
    ''' through a linear scan.
    ''' </summary>
    <System.Serializable(), System.Xml.Serialization.XmlInclude(GetType(ConditionNode))> _
    Public Class ConditionNodes
        Inherits CollectionBase


        Sub New()
            MyBase.New()
        End Sub


        ''' <summary>
        ''' Builds a new list of cloned nodes in the same order; the mutual recursion with
        ''' ConditionNode.Clone reaches every level. An empty list clones to an empty list.
        ''' </summary>
        Public Function Clone() As ConditionNodes
            Dim retval As ConditionNodes = New ConditionNodes
            Dim Node As ConditionNode
            Dim ClonedNode As ConditionNode

            For Each Node In Me.InnerList
                ClonedNode = Node.Clone
                retval.Add(ClonedNode)
            Next

            Return retval
        End Function

        ''' <summary>
        ''' DirectCast throws InvalidCastException for anything that is not a ConditionNode.
        ''' </summary>
        Public Sub Add(ByVal Value As Object)
            Me.InnerList.Add(DirectCast(Value, ConditionNode))
        End Sub

        Public Function Add(ByVal Value As ConditionNode) As ConditionNode
            Me.InnerList.Add(Value)
            Return Value
        End Function


        Public Function NodeCount() As Integer
            Return Me.InnerList.Count
        End Function


        Default Public Property Item(ByVal idx As Integer) As ConditionNode
            Get
                Return DirectCast(Me.InnerList(idx), ConditionNode)
            End Get
            Set(ByVal Value As ConditionNode)
                Me.InnerList(idx) = Value
            End Set
        End Property

        ''' <summary>
        ''' Finds the last node whose NodeTag equals the given string; since NodeTag is an Object,
        ''' the comparison is resolved at run time. Returns Nothing when no node matches, including
        ''' when the list is empty.
        ''' </summary>
        Public Function ItemData(ByVal Index As String) As ConditionNode
            Dim retVal As ConditionNode = Nothing
            Dim dnNode As ConditionNode
            Dim colIndex As Integer = -1
            For Each dnNode In Me.InnerList
                If dnNode.NodeTag = Index Then
                    colIndex = Me.InnerList.IndexOf(dnNode)
                End If
            Next

            If colIndex < 0 Then Return retVal

            retVal = DirectCast(Me.InnerList.Item(colIndex), ConditionNode)

            Return retVal
        End Function

        ''' <summary>
        ''' The node must be in the list; otherwise IndexOf gives -1 and the indexer throws
        ''' ArgumentOutOfRangeException.
        ''' </summary>
        Public Function ItemData(ByVal node As ConditionNode) As ConditionNode
            Dim index As Integer
            index = Me.InnerList.IndexOf(node)
            Return DirectCast(Me.InnerList.Item(index), ConditionNode)
        End Function


        Public Function IndexOf(ByVal node As ConditionNode) As Integer
            Return Me.InnerList.IndexOf(node)
        End Function

        Public Sub Remove(ByVal node As ConditionNode)
            Me.InnerList.Remove(node)
        End Sub

        ''' <summary>
        ''' Uses the same tag match as ItemData(String): the last match is found and then removed as
        ''' an object, which removes its first occurrence. No match leaves the list unchanged.
        ''' </summary>
        Public Sub Remove(ByVal Index As String)

            Dim colIndex As Integer = -1
            Dim dnNode As ConditionNode

            For Each dnNode In Me.InnerList
                If dnNode.NodeTag = Index Then
                    colIndex = Me.InnerList.IndexOf(dnNode)
                End If
            Next

            If colIndex < 0 Then Exit Sub

            dnNode = DirectCast(Me.InnerList.Item(colIndex), ConditionNode)

            If Not dnNode Is Nothing Then
                Me.InnerList.Remove(dnNode)
            End If

        End Sub

        ''' <summary>
        ''' Index must be in range, or the indexer throws. Removal is by object, so an earlier
        ''' occurrence of the same instance is removed first.
        ''' </summary>
        Public Sub Remove(ByVal Index As Integer)

            Dim dnNode As ConditionNode
            dnNode = DirectCast(Me.InnerList.Item(Index), ConditionNode)

            If Not dnNode Is Nothing Then
                Me.InnerList.Remove(dnNode)
            End If

        End Sub

    End Class

End Namespace
