' Holds the display and editing settings for one table column, and keeps an ordered, serializable
' list of them. Each GenericTableEditorField stores plain values (text, flags, ARGB colour
' integers and a string array). It writes them to a SerializationInfo under string keys, and its
' matching constructor reads the same keys back, falling back key by key to the field
' initializers' defaults. GenericTableEditorFields works directly on CollectionBase's InnerList
' and offers index access, name lookups that ignore case, field-by-field cloning, and removal by
' instance, by name or by position. The name lookups call ToUpper on every item's FieldName, so
' each listed field needs a non-Nothing name for them to work.
Imports System.Runtime.Serialization

''' <summary>
''' One column's settings: every property stores exactly what it is given, with no range checks on
''' Width, the colours or the format mask.
''' </summary>
<System.Serializable()> _
Public Class GenericTableEditorField
    Implements ISerializable

#Region "Declarations"

    ''' <summary>
    ''' GetObjectData writes each field below under a key spelt like the field's name, and the
    ''' deserializing constructor reads the same key. A new field has to be added there and in
    ''' Clone, or it is lost on save, load or copy.
    ''' </summary>
    Private m_FieldName As String = ""
    Private m_IsKeyField As Boolean = False
    Private m_FormatType As FormatTypes = FormatTypes.AsString
    Private m_FormatMask As String = ""
    Private m_UseFormat As Boolean = False
    Private m_Caption As String = ""
    Private m_IsHidden As Boolean = False
    Private m_IsEditable As Boolean = True
    Private m_Width As Integer = 100
    ''' <summary>
    ''' Colours are kept as ARGB integers rather than Color values, so they serialize as plain Int32
    ''' entries. Color.FromArgb turns them back into colours; White.ToArgb is &amp;HFFFFFFFF, which
    ''' as a signed Integer is -1.
    ''' </summary>
    Private m_BackColor As Integer = System.Drawing.Color.White.ToArgb
    Private m_BackColor2 As Integer = System.Drawing.Color.White.ToArgb
    Private m_GradientType As String = ""
    Private m_ForeColor As Integer = System.Drawing.Color.Black.ToArgb
    Private m_IsComboList As Boolean = False
    Private m_ComboSQL As String = ""
    ''' <summary>
    ''' Starts as a one-element array holding an empty string, not an empty array, so reading
    ''' element 0 finds a value; the deserializing fallback restores the same shape.
    ''' </summary>
    Private m_ComboArray() As String = {""}
    Private m_DefaultValue As String = ""
    Private m_FixedLeft As Boolean = False
    Private m_IsIdentity As Boolean = False
    Private m_SequenceCode As String = ""

    ''' <summary>
    ''' GetObjectData stores the enum value itself, so keeping 0, 1 and 2 fixed keeps streams
    ''' already written mapping to the same format.
    ''' </summary>
    Public Enum FormatTypes
        AsString = 0
        AsNumeric = 1
        AsDate = 2
    End Enum


#End Region


    Public Sub New()
        ' Create an empty, default object here
    End Sub

    ''' <summary>
    ''' The formatter calls this on deserialization. Each key is read in its own Try, so a stream
    ''' that lacks an entry, or holds one that cannot be converted, only resets that field. A stream
    ''' with no m_SequenceCode entry still yields its saved m_FieldName, with SequenceCode left
    ''' empty.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        'Deserialize
        Try
            ' GetValue returns Object; the assignment relies on an implicit narrowing conversion
            ' to store it in the typed field.
            m_FieldName = info.GetValue("m_FieldName", GetType(String))
        Catch ex As Exception
            m_FieldName = ""
        End Try
        Try
            m_IsKeyField = info.GetValue("m_IsKeyField", GetType(Boolean))
        Catch ex As Exception
            m_IsKeyField = False
        End Try
        Try
            m_FormatType = info.GetValue("m_FormatType", GetType(FormatTypes))
        Catch ex As Exception
            m_FormatType = FormatTypes.AsString
        End Try
        Try
            m_FormatMask = info.GetValue("m_FormatMask", GetType(String))
        Catch ex As Exception
            m_FormatMask = ""
        End Try
        Try
            m_UseFormat = info.GetValue("m_UseFormat", GetType(Boolean))
        Catch ex As Exception
            m_UseFormat = False
        End Try
        Try
            m_Caption = info.GetValue("m_Caption", GetType(String))
        Catch ex As Exception
            m_Caption = ""
        End Try
        Try
            m_IsHidden = info.GetValue("m_IsHidden", GetType(Boolean))
        Catch ex As Exception
            m_IsHidden = False
        End Try
        Try
            m_IsEditable = info.GetValue("m_IsEditable", GetType(Boolean))
        Catch ex As Exception
            m_IsEditable = True
        End Try
        Try
            m_Width = info.GetValue("m_Width", GetType(Integer))
        Catch ex As Exception
            m_Width = 100
        End Try
        Try
            m_BackColor = info.GetValue("m_BackColor", GetType(Integer))
        Catch ex As Exception
            ' A stream without a colour entry yields the same White or Black ARGB values that
            ' New() starts from, so the two ways of creating an object agree in colour.
            m_BackColor = System.Drawing.Color.White.ToArgb
        End Try
        Try
            m_BackColor2 = info.GetValue("m_BackColor2", GetType(Integer))
        Catch ex As Exception
            m_BackColor2 = System.Drawing.Color.White.ToArgb
        End Try
        Try
            m_GradientType = info.GetValue("m_GradientType", GetType(String))
        Catch ex As Exception
            m_GradientType = ""
        End Try
        Try
            m_ForeColor = info.GetValue("m_ForeColor", GetType(Integer))
        Catch ex As Exception
            m_ForeColor = System.Drawing.Color.Black.ToArgb
        End Try
        Try
            m_IsComboList = info.GetValue("m_IsComboList", GetType(Boolean))
        Catch ex As Exception
            m_IsComboList = False
        End Try
        Try
            m_ComboSQL = info.GetValue("m_ComboSQL", GetType(String))
        Catch ex As Exception
            m_ComboSQL = ""
        End Try
        Try
            ' A saved Nothing array comes back as Nothing rather than the one-element default,
            ' since the Catch runs only when GetValue throws.
            m_ComboArray = info.GetValue("m_ComboArray", GetType(String()))
        Catch ex As Exception
            m_ComboArray = {""}
        End Try
        Try
            m_DefaultValue = info.GetValue("m_DefaultValue", GetType(String))
        Catch ex As Exception
            m_DefaultValue = ""
        End Try
        Try
            m_FixedLeft = info.GetValue("m_FixedLeft", GetType(Boolean))
        Catch ex As Exception
            m_FixedLeft = False
        End Try
        Try
            m_IsIdentity = info.GetValue("m_IsIdentity", GetType(Boolean))
        Catch ex As Exception
            m_IsIdentity = False
        End Try
        Try
            m_SequenceCode = info.GetValue("m_SequenceCode", GetType(String))
        Catch ex As Exception
            m_SequenceCode = ""
        End Try

    End Sub

    ' Implement this method to serialize data. The method is called 
    ' on serialization.
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        ' Keys written here must match the constructor's keys character for character. A misspelt
        ' key raises no error on save, but on load that field silently gets its default.
        info.AddValue("m_FieldName", m_FieldName)
        info.AddValue("m_IsKeyField", m_IsKeyField)
        info.AddValue("m_FormatType", m_FormatType)
        info.AddValue("m_FormatMask", m_FormatMask)
        info.AddValue("m_UseFormat", m_UseFormat)
        info.AddValue("m_Caption", m_Caption)
        info.AddValue("m_IsHidden", m_IsHidden)
        info.AddValue("m_IsEditable", m_IsEditable)
        info.AddValue("m_Width", m_Width)
        info.AddValue("m_BackColor", m_BackColor)
        info.AddValue("m_BackColor2", m_BackColor2)
        info.AddValue("m_GradientType", m_GradientType)
        info.AddValue("m_ForeColor", m_ForeColor)
        info.AddValue("m_IsComboList", m_IsComboList)
        info.AddValue("m_ComboSQL", m_ComboSQL)
        ' The array is added as a whole, so its elements travel with it; a Nothing array is stored
        ' as a null entry.
        info.AddValue("m_ComboArray", m_ComboArray)
        info.AddValue("m_DefaultValue", m_DefaultValue)
        info.AddValue("m_FixedLeft", m_FixedLeft)
        info.AddValue("m_IsIdentity", m_IsIdentity)
        info.AddValue("m_SequenceCode", m_SequenceCode)
    End Sub

    ''' <summary>
    ''' Category and Description only shape how a PropertyGrid groups and labels the property. Each
    ''' property here is a plain get/set over its field, with no checks and no change notification.
    ''' </summary>
    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property FieldName() As String
        Get
            Return m_FieldName
        End Get
        Set(ByVal Value As String)
            m_FieldName = Value
        End Set
    End Property

    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property IsKeyField() As Boolean
        Get
            Return m_IsKeyField
        End Get
        Set(ByVal Value As Boolean)
            m_IsKeyField = Value
        End Set
    End Property

    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property FormatType() As FormatTypes
        Get
            Return m_FormatType
        End Get
        Set(ByVal Value As FormatTypes)
            m_FormatType = Value
        End Set
    End Property

    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property FormatMask() As String
        Get
            Return m_FormatMask
        End Get
        Set(ByVal Value As String)
            m_FormatMask = Value
        End Set
    End Property

    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property UseFormat() As Boolean
        Get
            Return m_UseFormat
        End Get
        Set(ByVal Value As Boolean)
            m_UseFormat = Value
        End Set
    End Property

    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property Caption() As String
        Get
            Return m_Caption
        End Get
        Set(ByVal Value As String)
            m_Caption = Value
        End Set
    End Property

    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property IsHidden() As Boolean
        Get
            Return m_IsHidden
        End Get
        Set(ByVal Value As Boolean)
            m_IsHidden = Value
        End Set
    End Property

    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property IsEditable() As Boolean
        Get
            Return m_IsEditable
        End Get
        Set(ByVal Value As Boolean)
            m_IsEditable = Value
        End Set
    End Property

    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property Width() As Integer
        Get
            Return m_Width
        End Get
        Set(ByVal Value As Integer)
            m_Width = Value
        End Set
    End Property

    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property BackColor() As Integer
        Get
            Return m_BackColor
        End Get
        Set(ByVal Value As Integer)
            m_BackColor = Value
        End Set
    End Property

    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property BackColor2() As Integer
        Get
            Return m_BackColor2
        End Get
        Set(ByVal Value As Integer)
            m_BackColor2 = Value
        End Set
    End Property

    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property GradientType() As String
        Get
            Return m_GradientType
        End Get
        Set(ByVal Value As String)
            m_GradientType = Value
        End Set
    End Property

    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property ForeColor() As Integer
        Get
            Return m_ForeColor
        End Get
        Set(ByVal Value As Integer)
            m_ForeColor = Value
        End Set
    End Property

    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property IsComboList() As Boolean
        Get
            Return m_IsComboList
        End Get
        Set(ByVal Value As Boolean)
            m_IsComboList = Value
        End Set
    End Property

    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property ComboSQL() As String
        Get
            Return m_ComboSQL
        End Get
        Set(ByVal Value As String)
            m_ComboSQL = Value
        End Set
    End Property

    ''' <summary>
    ''' Get hands out the stored array itself and Set keeps the caller's array, so later changes to
    ''' that array's elements show through this property.
    ''' </summary>
    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property ComboArray() As String()
        Get
            Return m_ComboArray
        End Get
        Set(ByVal Value As String())
            m_ComboArray = Value
        End Set
    End Property

    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property DefaultValue() As String
        Get
            Return m_DefaultValue
        End Get
        Set(ByVal Value As String)
            m_DefaultValue = Value
        End Set
    End Property

    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property FixedLeft() As Boolean
        Get
            Return m_FixedLeft
        End Get
        Set(ByVal Value As Boolean)
            m_FixedLeft = Value
        End Set
    End Property

    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property IsIdentity() As Boolean
        Get
            Return m_IsIdentity
        End Get
        Set(ByVal Value As Boolean)
            m_IsIdentity = Value
        End Set
    End Property

    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property SequenceCode() As String
        Get
            Return m_SequenceCode
        End Get
        Set(ByVal Value As String)
            m_SequenceCode = Value
        End Set
    End Property

End Class


''' <summary>
''' Every member works on InnerList directly, so CollectionBase's OnInsert, OnRemove and OnValidate
''' hooks are not invoked by these methods.
''' </summary>
<System.Serializable()> _
Public Class GenericTableEditorFields
    Inherits CollectionBase

    Public Sub New()
    End Sub

    Public Function Add(ByVal Value As GenericTableEditorField) As GenericTableEditorField
        ' Duplicates and Nothing are accepted as they are; the returned instance is the one that
        ' was stored.
        InnerList.Add(Value)
        Add = Value
    End Function

    Public Sub AppendCollection(ByVal Objects As GenericTableEditorFields)
        ' Adds the other collection's items in order as the same instances, not copies, so editing
        ' one afterwards shows in both lists. Passing Nothing makes ArrayList.AddRange throw
        ' ArgumentNullException.
        InnerList.AddRange(Objects)
    End Sub

    ''' <summary>
    ''' Builds a new list of new field objects, copying each property, so later edits to a clone's
    ''' settings leave the source untouched. The one exception is ComboArray.
    ''' </summary>
    Public Function Clone() As GenericTableEditorFields
        Dim retval As New GenericTableEditorFields
        Try
            ' A Nothing entry in the list reaches the property reads, raises
            ' NullReferenceException and is rethrown by the Catch.
            For Each obj As GenericTableEditorField In InnerList
                ' copy the object to retval
                Dim newobj As New GenericTableEditorField
                newobj.FieldName = obj.FieldName
                newobj.IsKeyField = obj.IsKeyField
                newobj.FormatType = obj.FormatType
                newobj.FormatMask = obj.FormatMask
                newobj.UseFormat = obj.UseFormat
                newobj.Caption = obj.Caption
                newobj.IsHidden = obj.IsHidden
                newobj.IsEditable = obj.IsEditable
                newobj.Width = obj.Width
                newobj.BackColor = obj.BackColor
                newobj.BackColor2 = obj.BackColor2
                newobj.GradientType = obj.GradientType
                newobj.ForeColor = obj.ForeColor
                newobj.IsComboList = obj.IsComboList
                newobj.ComboSQL = obj.ComboSQL
                ' Only the array reference is copied, so clone and source share one ComboArray
                ' until either is assigned a new array.
                newobj.ComboArray = obj.ComboArray
                newobj.DefaultValue = obj.DefaultValue
                newobj.FixedLeft = obj.FixedLeft
                newobj.IsIdentity = obj.IsIdentity
                newobj.SequenceCode = obj.SequenceCode

                retval.Add(newobj)
            Next
        Catch ex As Exception
            Throw ex
        Finally
            If retval Is Nothing Then retval = New GenericTableEditorFields
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Gives the same number as the inherited Count property.
    ''' </summary>
    Public Function ObjectCount() As Integer
        Return InnerList.Count
    End Function

    ''' <summary>
    ''' Zero-based. An index outside 0 to Count-1 makes the ArrayList throw
    ''' ArgumentOutOfRangeException; on get, the stored Object is converted implicitly to the field
    ''' type.
    ''' </summary>
    Default Public Property Item(ByVal idx As Integer) As GenericTableEditorField
        Get
            Return InnerList(idx)
        End Get
        Set(ByVal Value As GenericTableEditorField)
            InnerList(idx) = Value
        End Set
    End Property

    ''' <summary>
    ''' Looks up a field by name, ignoring case, and scans the whole list without stopping, so with
    ''' duplicate names the last match wins. With "ID" at 0 and "id" at 2, ItemData("Id") returns
    ''' the item at 2. It returns Nothing when no name matches, and a Nothing argument throws
    ''' NullReferenceException at ToUpper.
    ''' </summary>
    Public Function ItemData(ByVal FieldName As String) As GenericTableEditorField
        Dim idx As Integer = -1
        Dim obj As GenericTableEditorField
        For Each obj In InnerList
            ' IndexOf compares by Equals, which this class does not override, so it finds the
            ' instance by reference and yields its first position if that instance was added
            ' twice.
            If obj.FieldName.ToUpper = FieldName.ToUpper Then idx = InnerList.IndexOf(obj)
        Next
        If idx <> -1 Then
            obj = InnerList(idx)
        Else
            obj = Nothing
        End If
        Return obj
    End Function

    Public Function IndexOf(ByVal TheObject As GenericTableEditorField) As Integer
        IndexOf = InnerList.IndexOf(TheObject)
    End Function

    ''' <summary>
    ''' Same scan as ItemData, but returns the position: -1 when nothing matches, and the last
    ''' matching position when names repeat.
    ''' </summary>
    Public Function IndexOf(ByVal FieldName As String) As Integer
        Dim idx As Integer = -1
        Dim obj As GenericTableEditorField
        For Each obj In InnerList
            If obj.FieldName.ToUpper = FieldName.ToUpper Then idx = InnerList.IndexOf(obj)
        Next
        Return idx
    End Function

    Public Sub Remove(ByVal TheObject As GenericTableEditorField)
        ' Removes the first occurrence of this instance; if it is not in the list, nothing
        ' changes.
        InnerList.Remove(TheObject)
    End Sub

    ''' <summary>
    ''' Returns True when a field with that name, ignoring case, was found and removed, and False
    ''' otherwise. Each call removes one item, the last match in list order, so a name present twice
    ''' needs two calls.
    ''' </summary>
    Public Function Remove(ByVal FieldName As String) As Boolean
        Dim retVal As Boolean = True
        Dim i As Integer = -1
        Dim Obj As GenericTableEditorField
        For Each Obj In InnerList
            If Obj.FieldName.ToUpper = FieldName.ToUpper Then i = InnerList.IndexOf(Obj)
        Next
        If i <> -1 Then
            Obj = InnerList(i)
        Else
            Obj = Nothing
        End If
        If Obj IsNot Nothing Then
            InnerList.Remove(Obj)
        Else
            retVal = False
        End If
        Return retVal
    End Function

    Public Sub Remove(ByVal Index As Integer)
        ' A bad index throws ArgumentOutOfRangeException here before anything is removed, and a
        ' Nothing slot is left in place. Removal then goes by instance, so it clears that
        ' instance's first position, which differs from Index only if the same object also sits
        ' earlier.
        Dim TheObject As GenericTableEditorField = InnerList(Index)
        If TheObject IsNot Nothing Then InnerList.Remove(TheObject)
    End Sub

End Class
