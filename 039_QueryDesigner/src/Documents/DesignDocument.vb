' Defines two serializable settings types and a typed collection for a query designer's grid
' formatting. ExceptionHighlightObject holds one conditional highlight rule: flags for which cells
' it applies to, two comparison values, a condition string and four colours.
' BlueSkyOlapReportFieldOption marks whether one field shows as a progress bar, and
' BlueSkyOlapReportFieldOptions collects those options with case-insensitive lookup and removal by
' field name. Both settings types write every field under its own key in GetObjectData and read
' each key back separately in their deserialization constructors, so a missing or bad key falls
' back to a default instead of failing the whole object.
Imports System.Xml
Imports QueryDesigner.UserMsg.msgs

Namespace Documents
    ''' <summary>
    ''' A conditional highlight rule. Each colour is stored twice, as a Color and as an ARGB
    ''' integer, and the public colour getters rebuild their result from the integer only.
    ''' </summary>
    <Serializable()> _
    Public Class ExceptionHighlightObject
        Implements System.Runtime.Serialization.ISerializable

#Region "Private Declarations"

        Private m_Active As Boolean = True
        Private m_ViewName As String = ""
        Private m_Name As String = ""
        Private m_ApplyToCell As Boolean = False
        Private m_ApplyToCustomTotalCell As Boolean = False
        Private m_ApplyToGrandTotalCell As Boolean = False
        Private m_ApplyToTotalCell As Boolean = False
        Private m_Tag As String = ""
        Private m_Value1 As String = ""
        Private m_Value2 As String = ""
        ''' <summary>
        ''' These Color fields are written by the colour setters, Clone and serialization, but no
        ''' getter reads them; the matching ArgB fields decide what BackColor, BackColor2,
        ''' BorderColor and ForeColor return.
        ''' </summary>
        Private m_BackColor As System.Drawing.Color
        Private m_BackColor2 As System.Drawing.Color
        Private m_BorderColor As System.Drawing.Color
        Private m_GradientMode As String
        Private m_ForeColor As System.Drawing.Color
        Private m_FieldName As String = ""
        Private m_Condition As String = ""
        ''' <summary>
        ''' Zero here makes the colour getters return Color.FromArgb(0), which is transparent black,
        ''' until a colour or ARGB value is set.
        ''' </summary>
        Private m_BackColorArgB As Integer = 0
        Private m_BackColor2ArgB As Integer = 0
        Private m_ForeColorArgB As Integer = 0
        Private m_BorderColorArgB As Integer = 0

#End Region

#Region "Constructors"

        Public Sub New()
            ' empty constructor
        End Sub

        ''' <summary>
        ''' Deserialization constructor. Each key is read inside its own Try so a stream lacking
        ''' some keys still loads, with only the failed field taking its fallback.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                ByVal context As System.Runtime.Serialization.StreamingContext)

            Try
                m_Active = CType(info.GetValue("m_Active", GetType(Boolean)), Boolean)

            Catch ex As Exception
                m_Active = True
            End Try

            Try
                m_ViewName = CType(info.GetValue("m_ViewName", GetType(String)), String)

            Catch ex As Exception
                m_ViewName = ""
            End Try

            Try
                m_Name = CType(info.GetValue("m_Name", GetType(String)), String)

            Catch ex As Exception
                m_Name = ""
            End Try

            Try
                m_ApplyToCell = CType(info.GetValue("m_ApplyToCell", GetType(Boolean)), Boolean)

            Catch ex As Exception
                m_ApplyToCell = False
            End Try

            Try
                m_ApplyToCustomTotalCell = CType(info.GetValue("m_ApplyToCustomTotalCell", GetType(Boolean)), Boolean)

            Catch ex As Exception
                m_ApplyToCustomTotalCell = False
            End Try

            Try
                m_ApplyToGrandTotalCell = CType(info.GetValue("m_ApplyToGrandTotalCell", GetType(Boolean)), Boolean)

            Catch ex As Exception
                m_ApplyToGrandTotalCell = False
            End Try

            Try
                m_ApplyToTotalCell = CType(info.GetValue("m_ApplyToTotalCell", GetType(Boolean)), Boolean)

            Catch ex As Exception
                m_ApplyToTotalCell = False
            End Try

            ' The fallback for the string fields from here on is Nothing, not the empty string the
            ' field declarations start with, so code reading Tag, Value1, Value2, FieldName,
            ' Condition or GradientMode after loading must allow for Nothing.
            Try
                m_Tag = CType(info.GetValue("m_Tag", GetType(String)), String)

            Catch ex As Exception
                m_Tag = Nothing
            End Try

            Try
                m_Value1 = CType(info.GetValue("m_Value1", GetType(String)), String)

            Catch ex As Exception
                m_Value1 = Nothing
            End Try

            Try
                m_Value2 = CType(info.GetValue("m_Value2", GetType(String)), String)

            Catch ex As Exception
                m_Value2 = Nothing
            End Try

            ' Assigning Nothing to a Color structure gives its default value, which equals
            ' Color.Empty.
            Try
                m_BackColor = CType(info.GetValue("m_BackColor", GetType(System.Drawing.Color)), System.Drawing.Color)

            Catch ex As Exception
                m_BackColor = Nothing
            End Try

            Try
                m_BackColor2 = CType(info.GetValue("m_BackColor2", GetType(System.Drawing.Color)), System.Drawing.Color)

            Catch ex As Exception
                m_BackColor2 = Nothing
            End Try

            Try
                m_BorderColor = CType(info.GetValue("m_BorderColor", GetType(System.Drawing.Color)), System.Drawing.Color)

            Catch ex As Exception
                m_BorderColor = Nothing
            End Try

            Try
                m_ForeColor = CType(info.GetValue("m_ForeColor", GetType(System.Drawing.Color)), System.Drawing.Color)

            Catch ex As Exception
                m_ForeColor = Nothing
            End Try

            Try
                m_FieldName = CType(info.GetValue("m_FieldName", GetType(String)), String)

            Catch ex As Exception
                m_FieldName = Nothing
            End Try

            Try
                m_Condition = CType(info.GetValue("m_Condition", GetType(String)), String)

            Catch ex As Exception
                m_Condition = Nothing
            End Try

            Try
                m_GradientMode = CType(info.GetValue("m_GradientMode", GetType(String)), String)

            Catch ex As Exception
                m_GradientMode = Nothing
            End Try

            ' A stream without the ArgB keys leaves these at 0 even if the Color keys above were
            ' read, so the colour getters then return transparent black instead of the stored
            ' Color.
            Try
                m_BackColorArgB = CType(info.GetValue("m_BackColorArgB", GetType(Integer)), Integer)

            Catch ex As Exception
                m_BackColorArgB = 0
            End Try

            Try
                m_BackColor2ArgB = CType(info.GetValue("m_BackColor2ArgB", GetType(Integer)), Integer)

            Catch ex As Exception
                m_BackColor2ArgB = 0
            End Try

            Try
                m_ForeColorArgB = CType(info.GetValue("m_ForeColorArgB", GetType(Integer)), Integer)

            Catch ex As Exception
                m_ForeColorArgB = 0
            End Try

            Try
                m_BorderColorArgB = CType(info.GetValue("m_BorderColorArgB", GetType(Integer)), Integer)

            Catch ex As Exception
                m_BorderColorArgB = 0
            End Try
        End Sub

#End Region

#Region "ISerializable Implementation"

        ''' <summary>
        ''' Writes 21 keys whose names must match the strings read in the deserialization
        ''' constructor exactly; a key renamed on only one side makes that field fall back to its
        ''' default on load.
        ''' </summary>
        Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, _
               ByVal context As System.Runtime.Serialization.StreamingContext) _
               Implements System.Runtime.Serialization.ISerializable.GetObjectData

            info.AddValue("m_Active", m_Active)
            info.AddValue("m_ViewName", m_ViewName)
            info.AddValue("m_Name", m_Name)
            info.AddValue("m_ApplyToCell", m_ApplyToCell)
            info.AddValue("m_ApplyToCustomTotalCell", m_ApplyToCustomTotalCell)
            info.AddValue("m_ApplyToGrandTotalCell", m_ApplyToGrandTotalCell)
            info.AddValue("m_ApplyToTotalCell", m_ApplyToTotalCell)
            info.AddValue("m_Tag", m_Tag)
            info.AddValue("m_Value1", m_Value1)
            info.AddValue("m_Value2", m_Value2)
            info.AddValue("m_BackColor", m_BackColor)
            info.AddValue("m_BackColor2", m_BackColor2)
            info.AddValue("m_BorderColor", m_BorderColor)
            info.AddValue("m_ForeColor", m_ForeColor)
            info.AddValue("m_FieldName", m_FieldName)
            info.AddValue("m_Condition", m_Condition)
            info.AddValue("m_GradientMode", m_GradientMode)
            info.AddValue("m_BackColorArgB", m_BackColorArgB)
            info.AddValue("m_BackColor2ArgB", m_BackColor2ArgB)
            info.AddValue("m_ForeColorArgB", m_ForeColorArgB)
            info.AddValue("m_BorderColorArgB", m_BorderColorArgB)

        End Sub

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Copies every field into a new instance. The ArgB assignments come after the colour
        ''' assignments because each colour setter also overwrites its ArgB field from the Color, so
        ''' the copy ends up with the source's ARGB values even when they differ from its Color
        ''' fields.
        ''' </summary>
        Public Function Clone() As ExceptionHighlightObject
            Dim so As New ExceptionHighlightObject

            ' clone data
            so.Active = m_Active
            so.ViewName = m_ViewName
            so.Name = m_Name
            so.ApplyToCell = m_ApplyToCell
            so.ApplyToCustomTotalCell = m_ApplyToCustomTotalCell
            so.ApplyToGrandTotalCell = m_ApplyToGrandTotalCell
            so.ApplyToTotalCell = m_ApplyToTotalCell
            so.Tag = m_Tag
            so.Value1 = m_Value1
            so.Value2 = m_Value2
            so.BackColor = m_BackColor
            ' Written straight to the field, so unlike the other colours this one does not pass
            ' through a setter and does not touch m_BackColor2ArgB before it is copied below.
            so.m_BackColor2 = m_BackColor2
            so.BorderColor = m_BorderColor
            so.ForeColor = m_ForeColor
            so.FieldName = m_FieldName
            so.Condition = m_Condition
            so.GradientMode = m_GradientMode
            so.BackColorArgB = m_BackColorArgB
            so.BackColor2ArgB = m_BackColor2ArgB
            so.ForeColorArgB = m_ForeColorArgB
            so.BorderColorArgB = m_BorderColorArgB

            Return so
        End Function

        ''' <summary>
        ''' Turns a comma-separated "r,g,b" string into a Color by parsing each part with ParseArgb.
        ''' Any parse failure is caught and gives Color.Empty.
        ''' </summary>
        Private Function HighlightColors(ByVal value As String) As System.Drawing.Color

            Dim intR As Integer
            Dim intG As Integer
            Dim intB As Integer


            Try
                intR = ParseArgb("r", value)
                intG = ParseArgb("g", value)
                intB = ParseArgb("b", value)

                ' kick out of routine if there is an invalid color value
                If intR = 0 And intG = 0 And intB = 0 Then
                    ' empty color
                    Return System.Drawing.Color.Empty
                End If

                ' FromArgb with three arguments makes an opaque colour and throws for a part
                ' outside 0 to 255, which the Catch below turns into Color.Empty.
                Return System.Drawing.Color.FromArgb(intR, intG, intB)

            Catch ex As Exception
                ' empty color
                Return System.Drawing.Color.Empty
            End Try


        End Function

        ''' <summary>
        ''' Cuts one component out of a comma-separated string by the positions of its first two
        ''' commas. For "255,10,0", pos1 is 3, so "r" takes Substring(0, 3), which is "255", and
        ''' pos2 is 6, so "b" takes Substring(7), which is "0".
        ''' </summary>
        Private Function ParseArgb(ByVal Type As String, ByVal Values As String) As Integer
            Dim pos1 As Integer
            Dim pos2 As Integer

            ' With no comma, pos1 is -1 and the "r" branch asks for Substring(0, -1), which
            ' throws; HighlightColors catches that.
            pos1 = Values.IndexOf(",")
            pos2 = Values.IndexOf(",", pos1 + 1)

            ' Any Type other than "r", "g" or "b" leaves the Select without a Return, so the
            ' function yields the Integer default, 0.
            Select Case Type
                Case "r"
                    Return CType(Values.Substring(0, pos1), Integer)
                Case "g"
                    Return CType(Values.Substring(pos1 + 1, pos2 - pos1), Integer)
                Case "b"
                    Return CType(Values.Substring(pos2 + 1), Integer)

            End Select
        End Function

#End Region

#Region "Public Properties"

        ''' <summary>Gets or sets whether conditional formatting is active.</summary>
        Public Property Active() As Boolean
            Get
                Return m_Active
            End Get
            Set(ByVal Value As Boolean)
                m_Active = Value
            End Set
        End Property

        Public Property ViewName() As String
            Get
                Return m_ViewName
            End Get
            Set(ByVal Value As String)
                m_ViewName = Value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return m_Name
            End Get
            Set(ByVal Value As String)
                m_Name = Value
            End Set
        End Property

        Public Property ApplyToCell() As Boolean
            Get
                Return m_ApplyToCell
            End Get
            Set(ByVal Value As Boolean)
                m_ApplyToCell = Value
            End Set
        End Property

        Public Property ApplyToCustomTotalCell() As Boolean
            Get
                Return m_ApplyToCustomTotalCell
            End Get
            Set(ByVal Value As Boolean)
                m_ApplyToCustomTotalCell = Value
            End Set

        End Property

        Public Property ApplyToGrandTotalCell() As Boolean
            Get
                Return m_ApplyToGrandTotalCell
            End Get
            Set(ByVal Value As Boolean)
                m_ApplyToGrandTotalCell = Value
            End Set

        End Property

        Public Property ApplyToTotalCell() As Boolean
            Get
                Return m_ApplyToTotalCell
            End Get
            Set(ByVal Value As Boolean)
                m_ApplyToTotalCell = Value
            End Set

        End Property

        Public Property Tag() As String
            Get
                Return m_Tag
            End Get
            Set(ByVal Value As String)
                m_Tag = Value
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

        ''' <summary>
        ''' The getter ignores m_BackColor and rebuilds the colour from m_BackColorArgB, so it
        ''' returns a plain ARGB colour without any known-colour name. Setting Color.Empty stores 0,
        ''' which reads back as transparent black.
        ''' </summary>
        Public Property BackColor() As System.Drawing.Color
            Get
                Return Drawing.Color.FromArgb(m_BackColorArgB)
            End Get
            Set(ByVal Value As System.Drawing.Color)
                m_BackColor = Value
                m_BackColorArgB = Value.ToArgb
            End Set
        End Property

        ''' <summary>
        ''' Same pairing as BackColor: the getter reads m_BackColor2ArgB and the setter keeps both
        ''' fields in step.
        ''' </summary>
        Public Property BackColor2() As System.Drawing.Color
            Get
                Return Drawing.Color.FromArgb(m_BackColor2ArgB)
            End Get
            Set(ByVal Value As System.Drawing.Color)
                m_BackColor2 = Value
                m_BackColor2ArgB = Value.ToArgb
            End Set
        End Property

        ''' <summary>
        ''' Same pairing as BackColor, using m_BorderColorArgB.
        ''' </summary>
        Public Property BorderColor() As System.Drawing.Color
            Get
                Return Drawing.Color.FromArgb(m_BorderColorArgB)
            End Get
            Set(ByVal Value As System.Drawing.Color)
                m_BorderColor = Value
                m_BorderColorArgB = Value.ToArgb
            End Set
        End Property

        ''' <summary>
        ''' Same pairing as BackColor, using m_ForeColorArgB.
        ''' </summary>
        Public Property ForeColor() As System.Drawing.Color
            Get
                Return Drawing.Color.FromArgb(m_ForeColorArgB)
            End Get
            Set(ByVal Value As System.Drawing.Color)
                m_ForeColor = Value
                m_ForeColorArgB = Value.ToArgb
            End Set
        End Property

        Public Property FieldName() As String
            Get
                Return m_FieldName
            End Get
            Set(ByVal Value As String)
                m_FieldName = Value
            End Set

        End Property

        Public Property Condition() As String
            Get
                Return m_Condition
            End Get
            Set(ByVal Value As String)
                m_Condition = Value
            End Set

        End Property

        Public Property GradientMode() As String
            Get
                Return m_GradientMode
            End Get
            Set(ByVal Value As String)
                m_GradientMode = Value
            End Set

        End Property

        ''' <summary>
        ''' Setting this directly changes what BackColor returns but leaves m_BackColor unchanged,
        ''' so the two serialized values can then disagree.
        ''' </summary>
        Public Property BackColorArgB() As Integer
            Get
                Return m_BackColorArgB
            End Get
            Set(ByVal Value As Integer)
                m_BackColorArgB = Value
            End Set
        End Property

        ''' <summary>
        ''' Setting this directly changes what BackColor2 returns but leaves m_BackColor2 unchanged.
        ''' </summary>
        Public Property BackColor2ArgB() As Integer
            Get
                Return m_BackColor2ArgB
            End Get
            Set(ByVal Value As Integer)
                m_BackColor2ArgB = Value
            End Set
        End Property

        ''' <summary>
        ''' Setting this directly changes what ForeColor returns but leaves m_ForeColor unchanged.
        ''' </summary>
        Public Property ForeColorArgB() As Integer
            Get
                Return m_ForeColorArgB
            End Get
            Set(ByVal Value As Integer)
                m_ForeColorArgB = Value
            End Set
        End Property

        ''' <summary>
        ''' Setting this directly changes what BorderColor returns but leaves m_BorderColor
        ''' unchanged.
        ''' </summary>
        Public Property BorderColorArgB() As Integer
            Get
                Return m_BorderColorArgB
            End Get
            Set(ByVal Value As Integer)
                m_BorderColorArgB = Value
            End Set
        End Property

#End Region


    End Class

    ''' <summary>
    ''' Per-field display option that says whether a field's values are drawn as a progress bar. It
    ''' serializes its two fields under their own names, like ExceptionHighlightObject.
    ''' </summary>
    <Serializable()> _
    Public Class BlueSkyOlapReportFieldOption
        Implements System.Runtime.Serialization.ISerializable

#Region "Private Declarations"

        Private m_FieldName As String = ""
        Private m_IsProgressBar As Boolean = False

#End Region

#Region "Constructors"

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Creates an option for a named field with the progress bar off, the form that
        ''' BlueSkyOlapReportFieldOptions.Clone uses.
        ''' </summary>
        Public Sub New(ByVal Field As String)
            m_FieldName = Field
            m_IsProgressBar = False

        End Sub

        ''' <summary>
        ''' A missing field name key leaves FieldName as Nothing, and the collection lookups call
        ''' ToUpper on it.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
            ByVal context As System.Runtime.Serialization.StreamingContext)

            Try
                m_FieldName = CType(info.GetValue("m_FieldName", GetType(String)), String)

            Catch ex As Exception
                m_FieldName = Nothing
            End Try

            Try
                m_IsProgressBar = CType(info.GetValue("m_IsProgressBar", GetType(Boolean)), Boolean)
            Catch ex As Exception
                m_IsProgressBar = False
            End Try

        End Sub

#End Region

#Region "ISerializable Implementation"

        ''' <summary>
        ''' Key names must match those read by the deserialization constructor above.
        ''' </summary>
        Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, _
               ByVal context As System.Runtime.Serialization.StreamingContext) _
               Implements System.Runtime.Serialization.ISerializable.GetObjectData


            info.AddValue("m_FieldName", m_FieldName)
            info.AddValue("m_IsProgressBar", m_IsProgressBar)


        End Sub

#End Region

#Region "Public Properties"

        Public Property FieldName() As String
            Get
                Return m_FieldName
            End Get
            Set(ByVal Value As String)
                m_FieldName = Value
            End Set
        End Property

        Public Property IsProgressBar() As Boolean
            Get
                Return m_IsProgressBar
            End Get
            Set(ByVal Value As Boolean)
                m_IsProgressBar = Value
            End Set
        End Property

#End Region

    End Class

    ''' <summary>
    ''' Typed list of field options kept in CollectionBase's InnerList. The XmlInclude attribute
    ''' tells XmlSerializer about the element type so the list can be written to and read from XML.
    ''' </summary>
    <Serializable()> _
    <System.Xml.Serialization.XmlInclude(GetType(BlueSkyOlapReportFieldOption))> _
    Public Class BlueSkyOlapReportFieldOptions
        Inherits System.Collections.CollectionBase

#Region "CollectionBase Overrides"

        Public Sub New()

        End Sub

        ''' <summary>
        ''' DirectCast throws InvalidCastException for any value that is not a
        ''' BlueSkyOlapReportFieldOption, so only that type enters the list through this overload.
        ''' </summary>
        Public Sub Add(ByVal Value As Object) ' Required by XMLSerializer to avoid invalid cast error, do not remove 
            Me.InnerList.Add(DirectCast(Value, BlueSkyOlapReportFieldOption))
        End Sub

        ''' <summary>
        ''' Appends without checking for an existing option with the same field name and returns the
        ''' same instance that was passed in.
        ''' </summary>
        Public Function Add(ByVal Value As BlueSkyOlapReportFieldOption) As BlueSkyOlapReportFieldOption
            Me.InnerList.Add(Value)

            Return (Value)
        End Function

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Builds new option objects with the same field name and progress bar flag, so changing
        ''' the copy does not affect the options in this list.
        ''' </summary>
        Public Function Clone() As BlueSkyOlapReportFieldOptions
            Dim cloneFieldOptions As New BlueSkyOlapReportFieldOptions
            Dim objFieldOption As BlueSkyOlapReportFieldOption

            For Each fo As BlueSkyOlapReportFieldOption In InnerList
                objFieldOption = New BlueSkyOlapReportFieldOption(fo.FieldName)
                objFieldOption.IsProgressBar = fo.IsProgressBar

                cloneFieldOptions.Add(objFieldOption)
            Next

            Return cloneFieldOptions
        End Function

        ''' <summary>
        ''' Gives the same number as CollectionBase.Count.
        ''' </summary>
        Public Function OptionsCount() As Integer

            Return InnerList.Count
        End Function

        ''' <summary>
        ''' Index-based access. ArrayList throws ArgumentOutOfRangeException for an index below 0 or
        ''' at or past the count.
        ''' </summary>
        Default Public Property Item(ByVal idx As Integer) As BlueSkyOlapReportFieldOption
            Get
                Return DirectCast(InnerList.Item(idx), BlueSkyOlapReportFieldOption)
            End Get
            Set(ByVal Value As BlueSkyOlapReportFieldOption)
                InnerList.Item(idx) = Value
            End Set
        End Property

        ''' <summary>
        ''' Finds an option by field name, ignoring case by comparing ToUpper forms, and returns
        ''' Nothing when there is no match.
        ''' </summary>
        Public Function ItemData(ByVal FieldName As String) As BlueSkyOlapReportFieldOption
            Dim fo As BlueSkyOlapReportFieldOption = Nothing
            Dim indx As Integer = -1

            ' The loop does not stop at a match, so when several options share a name the last one
            ' wins; for "A", "b", "a", a search for "a" returns index 2.
            For Each fo In InnerList
                If fo.FieldName.ToUpper = FieldName.ToUpper Then
                    indx = InnerList.IndexOf(fo)
                End If
            Next

            If indx >= 0 Then
                fo = CType(Me.InnerList.Item(indx), BlueSkyOlapReportFieldOption)
            Else
                fo = Nothing
            End If

            Return fo
        End Function

        ''' <summary>
        ''' IndexOf uses Equals, which this option type does not override, so only the same instance
        ''' matches. An instance not in the list gives -1, which InnerList.Item rejects with
        ''' ArgumentOutOfRangeException.
        ''' </summary>
        Public Function ItemData(ByVal so As BlueSkyOlapReportFieldOption) As BlueSkyOlapReportFieldOption
            Dim indx As Integer = InnerList.IndexOf(so)

            Return DirectCast(InnerList.Item(indx), BlueSkyOlapReportFieldOption)
        End Function

        ''' <summary>
        ''' Reference match as in ItemData; returns -1 when the instance is not in the list.
        ''' </summary>
        Public Function IndexOf(ByVal so As BlueSkyOlapReportFieldOption) As Integer

            Return InnerList.IndexOf(so)
        End Function

        ''' <summary>
        ''' Removes the first occurrence of this instance and does nothing if it is absent.
        ''' </summary>
        Public Sub Remove(ByVal so As BlueSkyOlapReportFieldOption)

            InnerList.Remove(so)
        End Sub

        ''' <summary>
        ''' Same case-insensitive search as ItemData, so with duplicate names only the last matching
        ''' option is removed and a name with no match leaves the list unchanged.
        ''' </summary>
        Public Sub Remove(ByVal FieldName As String)
            Dim fo As BlueSkyOlapReportFieldOption
            Dim indx As Integer = -1

            For Each fo In InnerList
                If fo.FieldName.ToUpper = FieldName.ToUpper Then
                    indx = InnerList.IndexOf(fo)
                End If
            Next

            If indx >= 0 Then
                fo = CType(Me.InnerList.Item(indx), BlueSkyOlapReportFieldOption)
                If Not fo Is Nothing Then
                    Me.InnerList.Remove(fo)
                End If
            End If

        End Sub

        ''' <summary>
        ''' Fetches the option at Index and removes it by reference, so ArrayList removes the first
        ''' occurrence of that instance, which is the one at Index unless the same instance also
        ''' sits earlier in the list. An index out of range throws before anything is removed.
        ''' </summary>
        Public Sub Remove(ByVal Index As Integer)
            Dim fo As BlueSkyOlapReportFieldOption = DirectCast(InnerList.Item(Index), BlueSkyOlapReportFieldOption)
            If Not fo Is Nothing Then
                Me.InnerList.Remove(fo)
            End If

        End Sub
#End Region
    End Class

End Namespace
