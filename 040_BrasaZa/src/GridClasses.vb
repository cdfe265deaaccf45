''' <summary>
''' Holds per-column settings for a DevExpress grid, as plain property classes: an expression
''' column, a default value for a field, a sequence code for a field, and a field's format, caption,
''' editability, colours and combo-list source. The two collection classes are typed wrappers over
''' CollectionBase's InnerList that find entries by field name, comparing names case-insensitively
''' through ToUpper. Their name lookups scan the whole list, so when distinct entries share a name
''' the last one is found. Every FieldName in a collection must be set, because a Nothing name
''' throws during the scan. No class checks its values; each property stores what it is given.
''' </summary>
Public Class GridExpressionFields
    ''' <summary>
    ''' With no constructor in this class, this and the other strings start as Nothing until set.
    ''' </summary>
    Private m_FieldName As String
    Private m_Caption As String
    ''' <summary>
    ''' Left at the enum's zero value unless assigned, like the other enum fields here.
    ''' </summary>
    Private m_UnboundColumnType As DevExpress.Data.UnboundColumnType
    Private m_FormatType As DevExpress.Utils.FormatType
    ''' <summary>
    ''' Starts at FixedStyle's zero value; nothing here reads it.
    ''' </summary>
    Private m_FixedStyle As DevExpress.XtraGrid.Columns.FixedStyle
    Private m_FormatString As String
    ''' <summary>
    ''' Starts as the default Color, equal to Color.Empty; BackColor2 and GradientType are stored
    ''' next to it, but this class does not combine them.
    ''' </summary>
    Private m_BackColor As System.Drawing.Color
    Private m_BackColor2 As System.Drawing.Color
    Private m_ForeColor As System.Drawing.Color
    ''' <summary>
    ''' Its zero default is LinearGradientMode.Horizontal.
    ''' </summary>
    Private m_GradientType As System.Drawing.Drawing2D.LinearGradientMode
    ''' <summary>
    ''' Kept as raw text; nothing here parses or checks it.
    ''' </summary>
    Private m_Expression As String
    ''' <summary>
    ''' Starts at 0, and no range is enforced, so negative widths are stored as given.
    ''' </summary>
    Private m_Width As Integer

    ''' <summary>
    ''' Plain wrapper; like every property in this class it has no checks and raises no change
    ''' notice.
    ''' </summary>
    Public Property FieldName() As String
        Get
            Return m_FieldName
        End Get
        Set(ByVal value As String)
            m_FieldName = value
        End Set
    End Property

    Public Property Caption() As String
        Get
            Return m_Caption
        End Get
        Set(ByVal value As String)
            m_Caption = value
        End Set
    End Property

    Public Property UnboundColumnType() As DevExpress.Data.UnboundColumnType
        Get
            Return m_UnboundColumnType
        End Get
        Set(ByVal value As DevExpress.Data.UnboundColumnType)
            m_UnboundColumnType = value
        End Set
    End Property

    Public Property FixedStyle() As DevExpress.XtraGrid.Columns.FixedStyle
        Get
            Return m_FixedStyle
        End Get
        Set(ByVal value As DevExpress.XtraGrid.Columns.FixedStyle)
            m_FixedStyle = value
        End Set
    End Property

    Public Property FormatType() As DevExpress.Utils.FormatType
        Get
            Return m_FormatType
        End Get
        Set(ByVal value As DevExpress.Utils.FormatType)
            m_FormatType = value
        End Set
    End Property

    Public Property FormatString() As String
        Get
            Return m_FormatString
        End Get
        Set(ByVal value As String)
            m_FormatString = value
        End Set
    End Property

    Public Property BackColor() As System.Drawing.Color
        Get
            Return m_BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            m_BackColor = value
        End Set
    End Property

    Public Property BackColor2() As System.Drawing.Color
        Get
            Return m_BackColor2
        End Get
        Set(ByVal value As System.Drawing.Color)
            m_BackColor2 = value
        End Set
    End Property

    Public Property ForeColor() As System.Drawing.Color
        Get
            Return m_ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            m_ForeColor = value
        End Set
    End Property

    Public Property GradientType() As System.Drawing.Drawing2D.LinearGradientMode
        Get
            Return m_GradientType
        End Get
        Set(ByVal value As System.Drawing.Drawing2D.LinearGradientMode)
            m_GradientType = value
        End Set
    End Property

    ''' <summary>
    ''' Returns exactly what was assigned, including Nothing.
    ''' </summary>
    Public Property Expression() As String
        Get
            Return m_Expression
        End Get
        Set(ByVal value As String)
            m_Expression = value
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return m_Width
        End Get
        Set(ByVal value As Integer)
            m_Width = value
        End Set
    End Property
End Class

''' <summary>
''' Pairs a field name with a value of any type; DefaultValue holds a reference, so a mutable object
''' passed in stays shared with the caller.
''' </summary>
Public Class GridFieldDefaultValue
    Private m_FieldName As String
    ''' <summary>
    ''' Typed as Object so one collection can hold defaults of mixed types; value types are stored
    ''' boxed.
    ''' </summary>
    Private m_DefaultValue As Object

    ''' <summary>
    ''' The only constructor, so every instance is built with both values supplied, even if either
    ''' is Nothing.
    ''' </summary>
    Public Sub New(ByVal FieldName As String, ByVal DefaultValue As Object)
        m_FieldName = FieldName
        m_DefaultValue = DefaultValue
    End Sub

    Public Property FieldName() As String
        Get
            Return m_FieldName
        End Get
        Set(ByVal value As String)
            m_FieldName = value
        End Set
    End Property

    Public Property DefaultValue() As Object
        Get
            Return m_DefaultValue
        End Get
        Set(ByVal value As Object)
            m_DefaultValue = value
        End Set
    End Property
End Class

''' <summary>
''' Typed list of GridFieldDefaultValue; Add and the indexer work on InnerList directly, so
''' CollectionBase's OnInsert and OnSet callbacks are not involved.
''' </summary>
<Serializable()> _
Public Class GridFieldDefaultValueCollection
    Inherits CollectionBase

    Public Sub New()

    End Sub

    ''' <summary>
    ''' idx must be 0 to Count-1, or ArrayList throws ArgumentOutOfRangeException; the setter
    ''' replaces in place without checking for a duplicate name.
    ''' </summary>
    Default Public Property Item(ByVal idx As Integer) As GridFieldDefaultValue
        Get
            Return CType(InnerList(idx), GridFieldDefaultValue)
        End Get
        Set(ByVal value As GridFieldDefaultValue)
            InnerList(idx) = value
        End Set
    End Property

    ''' <summary>
    ''' Appends without looking for an entry with the same name, and returns the same instance for
    ''' the caller's convenience.
    ''' </summary>
    Public Function Add(ByVal Value As GridFieldDefaultValue) As GridFieldDefaultValue
        InnerList.Add(Value)
        Return Value
    End Function

    ''' <summary>
    ''' Adds the elements of Objects, the same instances, to the end of this list; Objects must not
    ''' be Nothing, or AddRange throws ArgumentNullException.
    ''' </summary>
    Public Sub AppendCollection(ByVal Objects As GridFieldDefaultValueCollection)
        InnerList.AddRange(Objects)
    End Sub

    ''' <summary>
    ''' Builds new entries with the same names, so renaming a clone's entry leaves the original
    ''' alone; DefaultValue references are shared, so a mutable default object is the same instance
    ''' in both lists.
    ''' </summary>
    Public Function Clone() As GridFieldDefaultValueCollection
        Dim Objects As New GridFieldDefaultValueCollection
        Try

            For Each Obj As GridFieldDefaultValue In InnerList
                Dim tempObj As GridFieldDefaultValue
                tempObj = New GridFieldDefaultValue(Obj.FieldName, Obj.DefaultValue)
                tempObj.FieldName = Obj.FieldName
                tempObj.DefaultValue = Obj.DefaultValue
                Objects.Add(tempObj)
            Next
        Catch ex As Exception
            Throw ex
        Finally
            If Objects Is Nothing Then
                Objects = New GridFieldDefaultValueCollection
            End If
        End Try
        Return Objects
    End Function

    ''' <summary>
    ''' Same number CollectionBase.Count gives.
    ''' </summary>
    Public Function ObjectCount() As Integer
        ObjectCount = InnerList.Count
    End Function

    ''' <summary>
    ''' Case-insensitive, so "Price" matches "PRICE". Each match overwrites Idx, so with distinct
    ''' entries "price" at 0 and "Price" at 2 the result is the one at 2. Returns Nothing when no
    ''' name matches; a Nothing argument or element name throws NullReferenceException.
    ''' </summary>
    Public Function ItemData(ByVal FieldName As String) As GridFieldDefaultValue
        Dim Idx As Integer = -1
        Dim Obj As GridFieldDefaultValue

        For Each Obj In InnerList
            If Obj.FieldName.ToUpper = FieldName.ToUpper Then
                ' IndexOf compares references, so this is this object's position unless the same
                ' instance was also added earlier.
                Idx = InnerList.IndexOf(Obj)
            End If
        Next
        If Idx <> -1 Then
            Obj = CType(InnerList(Idx), GridFieldDefaultValue)
        Else
            Obj = Nothing
        End If
        Return Obj
    End Function

    ''' <summary>
    ''' Position of the same instance, or -1 when it is not in the list.
    ''' </summary>
    Public Function IndexOf(ByVal TheObject As GridFieldDefaultValue) As Integer
        Return InnerList.IndexOf(TheObject)
    End Function

    ''' <summary>
    ''' Same matching as ItemData but returns the position, or -1 when no name matches.
    ''' </summary>
    Public Function IndexOf(ByVal FieldName As String) As Integer
        Dim Idx As Integer = -1
        Dim Obj As GridFieldDefaultValue
        For Each Obj In InnerList
            If Obj.FieldName.ToUpper = FieldName.ToUpper Then
                Idx = InnerList.IndexOf(Obj)
            End If
        Next
        Return Idx
    End Function

    ''' <summary>
    ''' Removes the first reference-equal entry, and does nothing when there is none.
    ''' </summary>
    Public Sub Remove(ByVal TheObject As GridFieldDefaultValue)
        InnerList.Remove(TheObject)
    End Sub

    ''' <summary>
    ''' Removes only the last entry whose name matches, leaving earlier duplicates in place; returns
    ''' False when nothing matched, and the list is then unchanged.
    ''' </summary>
    Public Function Remove(ByVal FieldName As String) As Boolean
        Dim Success As Boolean = True
        Dim Idx As Integer = -1
        Dim Obj As GridFieldDefaultValue

        For Each Obj In InnerList
            If Obj.FieldName.ToUpper = FieldName.ToUpper Then
                Idx = InnerList.IndexOf(Obj)
            End If
        Next
        If Idx <> -1 Then
            Obj = CType(InnerList(Idx), GridFieldDefaultValue)
        Else
            Obj = Nothing
        End If
        If Not Obj Is Nothing Then
            InnerList.Remove(Obj)
        Else
            Success = False
        End If
        Return Success
    End Function

    ''' <summary>
    ''' Takes the element at Index and removes it by reference, so if the same instance also sits
    ''' earlier, that earlier slot is the one removed; an out-of-range Index throws, and a Nothing
    ''' element is left in place.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        Dim Obj As GridFieldDefaultValue

        Obj = CType(InnerList(Index), GridFieldDefaultValue)
        If Not Obj Is Nothing Then
            InnerList.Remove(Obj)
        End If
    End Sub
End Class

''' <summary>
''' Same wrapper as GridFieldDefaultValueCollection but for GridFieldSequenceCode; lookups,
''' duplicates and removal follow the same rules.
''' </summary>
<Serializable()> _
Public Class GridFieldSequenceCodeCollection
    Inherits CollectionBase

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Cast on read, so the getter yields a GridFieldSequenceCode directly.
    ''' </summary>
    Default Public Property Item(ByVal idx As Integer) As GridFieldSequenceCode
        Get
            Return CType(InnerList(idx), GridFieldSequenceCode)
        End Get
        Set(ByVal value As GridFieldSequenceCode)
            InnerList(idx) = value
        End Set
    End Property

    Public Function Add(ByVal Value As GridFieldSequenceCode) As GridFieldSequenceCode
        InnerList.Add(Value)
        Return Value
    End Function

    Public Sub AppendCollection(ByVal Objects As GridFieldSequenceCodeCollection)
        InnerList.AddRange(Objects)
    End Sub

    ''' <summary>
    ''' Both strings go into fresh objects made with the parameterless constructor, and strings
    ''' cannot be changed in place, so a clone shares nothing mutable with the original.
    ''' </summary>
    Public Function Clone() As GridFieldSequenceCodeCollection
        Dim Objects As New GridFieldSequenceCodeCollection
        Try

            For Each Obj As GridFieldSequenceCode In InnerList
                Dim tempObj As GridFieldSequenceCode
                tempObj = New GridFieldSequenceCode
                tempObj.FieldName = Obj.FieldName
                tempObj.SequenceCode = Obj.SequenceCode
                Objects.Add(tempObj)
            Next
        Catch ex As Exception
            Throw ex
        Finally
            If Objects Is Nothing Then
                Objects = New GridFieldSequenceCodeCollection
            End If
        End Try
        Return Objects
    End Function

    Public Function ObjectCount() As Integer
        ObjectCount = InnerList.Count
    End Function

    ''' <summary>
    ''' Returns Nothing when no entry matches; among matches, the last wins.
    ''' </summary>
    Public Function ItemData(ByVal FieldName As String) As GridFieldSequenceCode
        Dim Idx As Integer = -1
        Dim Obj As GridFieldSequenceCode

        For Each Obj In InnerList
            If Obj.FieldName.ToUpper = FieldName.ToUpper Then
                Idx = InnerList.IndexOf(Obj)
            End If
        Next
        If Idx <> -1 Then
            Obj = CType(InnerList(Idx), GridFieldSequenceCode)
        Else
            Obj = Nothing
        End If
        Return Obj
    End Function

    Public Function IndexOf(ByVal TheObject As GridFieldSequenceCode) As Integer
        Return InnerList.IndexOf(TheObject)
    End Function

    ''' <summary>
    ''' -1 signals no match; otherwise the position of the last matching entry.
    ''' </summary>
    Public Function IndexOf(ByVal FieldName As String) As Integer
        Dim Idx As Integer = -1
        Dim Obj As GridFieldSequenceCode
        For Each Obj In InnerList
            If Obj.FieldName.ToUpper = FieldName.ToUpper Then
                Idx = InnerList.IndexOf(Obj)
            End If
        Next
        Return Idx
    End Function

    Public Sub Remove(ByVal TheObject As GridFieldSequenceCode)
        InnerList.Remove(TheObject)
    End Sub

    ''' <summary>
    ''' False means nothing was removed.
    ''' </summary>
    Public Function Remove(ByVal FieldName As String) As Boolean
        Dim Success As Boolean = True
        Dim Idx As Integer = -1
        Dim Obj As GridFieldSequenceCode

        For Each Obj In InnerList
            If Obj.FieldName.ToUpper = FieldName.ToUpper Then
                Idx = InnerList.IndexOf(Obj)
            End If
        Next
        If Idx <> -1 Then
            Obj = CType(InnerList(Idx), GridFieldSequenceCode)
        Else
            Obj = Nothing
        End If
        If Not Obj Is Nothing Then
            InnerList.Remove(Obj)
        Else
            Success = False
        End If
        Return Success
    End Function

    ''' <summary>
    ''' An out-of-range Index throws from InnerList before any removal happens.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        Dim Obj As GridFieldSequenceCode

        Obj = CType(InnerList(Index), GridFieldSequenceCode)
        If Not Obj Is Nothing Then
            InnerList.Remove(Obj)
        End If
    End Sub
End Class

''' <summary>
''' The parameterless constructor starts both strings as empty text, so entries made that way never
''' break the collection's name lookups; the two-argument one stores whatever it gets, including
''' Nothing.
''' </summary>
Public Class GridFieldSequenceCode
    Private m_FieldName As String
    Private m_SequenceCode As String

    Public Sub New()
        m_FieldName = ""
        m_SequenceCode = ""
    End Sub

    Public Sub New(ByVal FieldName As String, ByVal SequenceCode As String)
        m_FieldName = FieldName
        m_SequenceCode = SequenceCode
    End Sub

    Public Property FieldName() As String
        Get
            Return m_FieldName
        End Get
        Set(ByVal value As String)
            m_FieldName = value
        End Set
    End Property

    ''' <summary>
    ''' Free text; nothing here checks its format.
    ''' </summary>
    Public Property SequenceCode() As String
        Get
            Return m_SequenceCode
        End Get
        Set(ByVal value As String)
            m_SequenceCode = value
        End Set
    End Property
End Class

''' <summary>
''' Settings for one grid field. Each of the five constructors assigns all fifteen fields, so none
''' is left to the type's implicit default.
''' </summary>
Public Class GridFieldFormat
    Private m_FieldName As String
    Private m_FormatType As DevExpress.Utils.FormatType
    Private m_FormatString As String
    ''' <summary>
    ''' Stored next to FormatType and FormatString; this class makes no decision from it.
    ''' </summary>
    Private m_UseFormat As Boolean
    Private m_Caption As String
    ''' <summary>
    ''' Stored flag only; nothing here enforces it.
    ''' </summary>
    Private m_IsEditable As Boolean
    Private m_Width As Integer
    Private m_BackColor As System.Drawing.Color
    Private m_BackColor2 As System.Drawing.Color
    Private m_ForeColor As System.Drawing.Color
    Private m_GradientType As System.Drawing.Drawing2D.LinearGradientMode
    ''' <summary>
    ''' Only a flag; the combo source itself is held in ComboSQL or ComboArray.
    ''' </summary>
    Private m_IsComboList As Boolean
    ''' <summary>
    ''' Each constructor fills at most one of ComboSQL and ComboArray and sets the other to Nothing;
    ''' the properties can still set both later.
    ''' </summary>
    Private m_ComboSQL As String
    Private m_ComboArray As ArrayList
    ''' <summary>
    ''' Empty text, not Nothing, unless a SequenceCode argument or the property supplies one.
    ''' </summary>
    Private m_SequenceCode As String

    ''' <summary>
    ''' Seven-argument form: colours start as the default Color, equal to Color.Empty, with a
    ''' Horizontal gradient, no combo list and an empty sequence code.
    ''' </summary>
    Public Sub New(ByVal FieldName As String, ByVal FormatType As DevExpress.Utils.FormatType, ByVal FormatString As String, ByVal UseFormat As Boolean, ByVal Caption As String, ByVal IsEditable As Boolean, ByVal Width As Integer)
        m_FieldName = FieldName
        m_FormatType = FormatType
        m_FormatString = FormatString
        m_UseFormat = UseFormat
        m_Caption = Caption
        m_IsEditable = IsEditable
        m_Width = Width
        ' Assigning Nothing to a Structure gives its default value, so these hold empty colours,
        ' not a null reference.
        m_BackColor = Nothing
        m_BackColor2 = Nothing
        m_ForeColor = Nothing
        m_GradientType = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        m_IsComboList = False
        m_ComboSQL = Nothing
        m_ComboArray = Nothing
        m_SequenceCode = ""
    End Sub

    ''' <summary>
    ''' Thirteen-argument form whose last String argument goes to ComboSQL; ComboArray stays
    ''' Nothing.
    ''' </summary>
    Public Sub New(ByVal FieldName As String, ByVal FormatType As DevExpress.Utils.FormatType, ByVal FormatString As String, ByVal UseFormat As Boolean, ByVal Caption As String, ByVal IsEditable As Boolean, ByVal Width As Integer, ByVal BackColor As System.Drawing.Color, ByVal BackColor2 As System.Drawing.Color, ByVal GradientType As System.Drawing.Drawing2D.LinearGradientMode, ByVal ForeColor As System.Drawing.Color, ByVal IsComboList As Boolean, ByVal ComboSQL As String)
        m_FieldName = FieldName
        m_FormatType = FormatType
        m_FormatString = FormatString
        m_UseFormat = UseFormat
        m_Caption = Caption
        m_IsEditable = IsEditable
        m_Width = Width
        m_BackColor = BackColor
        m_BackColor2 = BackColor2
        m_ForeColor = ForeColor
        m_GradientType = GradientType
        m_IsComboList = IsComboList
        m_ComboSQL = ComboSQL
        m_ComboArray = Nothing
        m_SequenceCode = ""
    End Sub

    ''' <summary>
    ''' Same shape as the ComboSQL form, but the last argument is an ArrayList stored as ComboArray;
    ''' the argument's declared type decides which of the two runs.
    ''' </summary>
    Public Sub New(ByVal FieldName As String, ByVal FormatType As DevExpress.Utils.FormatType, ByVal FormatString As String, ByVal UseFormat As Boolean, ByVal Caption As String, ByVal IsEditable As Boolean, ByVal Width As Integer, ByVal BackColor As System.Drawing.Color, ByVal BackColor2 As System.Drawing.Color, ByVal GradientType As System.Drawing.Drawing2D.LinearGradientMode, ByVal ForeColor As System.Drawing.Color, ByVal IsComboList As Boolean, ByVal ComboArray As ArrayList)
        m_FieldName = FieldName
        m_FormatType = FormatType
        m_FormatString = FormatString
        m_UseFormat = UseFormat
        m_Caption = Caption
        m_IsEditable = IsEditable
        m_Width = Width
        m_BackColor = BackColor
        m_BackColor2 = BackColor2
        m_ForeColor = ForeColor
        m_GradientType = GradientType
        m_IsComboList = IsComboList
        m_ComboSQL = Nothing
        m_ComboArray = ComboArray
        m_SequenceCode = ""
    End Sub

    ''' <summary>
    ''' ComboSQL form with a SequenceCode added.
    ''' </summary>
    Public Sub New(ByVal FieldName As String, ByVal FormatType As DevExpress.Utils.FormatType, ByVal FormatString As String, ByVal UseFormat As Boolean, ByVal Caption As String, ByVal IsEditable As Boolean, ByVal Width As Integer, ByVal BackColor As System.Drawing.Color, ByVal BackColor2 As System.Drawing.Color, ByVal GradientType As System.Drawing.Drawing2D.LinearGradientMode, ByVal ForeColor As System.Drawing.Color, ByVal IsComboList As Boolean, ByVal ComboSQL As String, ByVal SequenceCode As String)
        m_FieldName = FieldName
        m_FormatType = FormatType
        m_FormatString = FormatString
        m_UseFormat = UseFormat
        m_Caption = Caption
        m_IsEditable = IsEditable
        m_Width = Width
        m_BackColor = BackColor
        m_BackColor2 = BackColor2
        m_ForeColor = ForeColor
        m_GradientType = GradientType
        m_IsComboList = IsComboList
        m_ComboSQL = ComboSQL
        m_ComboArray = Nothing
        m_SequenceCode = SequenceCode
    End Sub

    ''' <summary>
    ''' ComboArray form with a SequenceCode added.
    ''' </summary>
    Public Sub New(ByVal FieldName As String, ByVal FormatType As DevExpress.Utils.FormatType, ByVal FormatString As String, ByVal UseFormat As Boolean, ByVal Caption As String, ByVal IsEditable As Boolean, ByVal Width As Integer, ByVal BackColor As System.Drawing.Color, ByVal BackColor2 As System.Drawing.Color, ByVal GradientType As System.Drawing.Drawing2D.LinearGradientMode, ByVal ForeColor As System.Drawing.Color, ByVal IsComboList As Boolean, ByVal ComboArray As ArrayList, ByVal SequenceCode As String)
        m_FieldName = FieldName
        m_FormatType = FormatType
        m_FormatString = FormatString
        m_UseFormat = UseFormat
        m_Caption = Caption
        m_IsEditable = IsEditable
        m_Width = Width
        m_BackColor = BackColor
        m_BackColor2 = BackColor2
        m_ForeColor = ForeColor
        m_GradientType = GradientType
        m_IsComboList = IsComboList
        m_ComboSQL = Nothing
        m_ComboArray = ComboArray
        m_SequenceCode = SequenceCode
    End Sub

    Public Property FieldName() As String
        Get
            Return m_FieldName
        End Get
        Set(ByVal value As String)
            m_FieldName = value
        End Set
    End Property

    Public Property FormatType() As DevExpress.Utils.FormatType
        Get
            Return m_FormatType
        End Get
        Set(ByVal value As DevExpress.Utils.FormatType)
            m_FormatType = value
        End Set
    End Property

    Public Property FormatString() As String
        Get
            Return m_FormatString
        End Get
        Set(ByVal value As String)
            m_FormatString = value
        End Set
    End Property

    Public Property UseFormat() As Boolean
        Get
            Return m_UseFormat
        End Get
        Set(ByVal value As Boolean)
            m_UseFormat = value
        End Set
    End Property

    Public Property Caption() As String
        Get
            Return m_Caption
        End Get
        Set(ByVal value As String)
            m_Caption = value
        End Set
    End Property

    Public Property IsEditable() As Boolean
        Get
            Return m_IsEditable
        End Get
        Set(ByVal value As Boolean)
            m_IsEditable = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given; no lower or upper bound is applied.
    ''' </summary>
    Public Property Width() As Integer
        Get
            Return m_Width
        End Get
        Set(ByVal value As Integer)
            m_Width = value
        End Set
    End Property

    Public Property BackColor() As System.Drawing.Color
        Get
            Return m_BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            m_BackColor = value
        End Set
    End Property

    Public Property BackColor2() As System.Drawing.Color
        Get
            Return m_BackColor2
        End Get
        Set(ByVal value As System.Drawing.Color)
            m_BackColor2 = value
        End Set
    End Property

    Public Property ForeColor() As System.Drawing.Color
        Get
            Return m_ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            m_ForeColor = value
        End Set
    End Property

    Public Property GradientType() As System.Drawing.Drawing2D.LinearGradientMode
        Get
            Return m_GradientType
        End Get
        Set(ByVal value As System.Drawing.Drawing2D.LinearGradientMode)
            m_GradientType = value
        End Set
    End Property

    Public Property IsComboList() As Boolean
        Get
            Return m_IsComboList
        End Get
        Set(ByVal value As Boolean)
            m_IsComboList = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as text only; nothing here runs or checks it.
    ''' </summary>
    Public Property ComboSQL() As String
        Get
            Return m_ComboSQL
        End Get
        Set(ByVal value As String)
            m_ComboSQL = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored list itself, so changes a caller makes to it show up here, and the
    ''' reverse.
    ''' </summary>
    Public Property ComboArray() As ArrayList
        Get
            Return m_ComboArray
        End Get
        Set(ByVal value As ArrayList)
            m_ComboArray = value
        End Set
    End Property

    Public Property SequenceCode() As String
        Get
            Return m_SequenceCode
        End Get
        Set(ByVal value As String)
            m_SequenceCode = value
        End Set
    End Property
End Class
