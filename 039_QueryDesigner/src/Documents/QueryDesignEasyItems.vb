' Holds simple query conditions and typed lists of them, with custom binary serialization.
' ConditionsEasyObject keeps a field's name, tag and simple type, two where-values, an in-list
' string and a list of values. GetObjectData writes each field under a fixed key, and the
' serialization constructor reads the keys back one by one, falling back to a default for any
' entry it cannot read. ConditionsEasyObjects and ConditionEasyObjectValues wrap CollectionBase's
' inner list with a typed Add, an indexer, lookup by key and removal. ConditionEasyObjectValue
' wraps one string whose setter turns Nothing into an empty string.
Imports System.Runtime.Serialization
Imports System.Collections.Generic
Imports System.Collections

Namespace Documents

    <Serializable()> _
    Public Class ConditionsEasyObject
        Implements ISerializable

        Private m_FieldName As String
        Private m_FieldTag As String
        Private m_FieldType As ConditionsEasyObject.SimpleTypes

        'Fields Conditions
        Private m_ConditionType As ConditionsEasyObject.EasyConditionTypes
        Private m_WhereValue1 As String
        Private m_WhereValue2 As String
        Private m_InListString As String
        ''' <summary>
        ''' The parameterless constructor does not set this, so it stays Nothing until assigned.
        ''' Only the deserialization constructor supplies an empty collection, and only when the
        ''' entry is missing or unreadable.
        ''' </summary>
        Private m_Values As ConditionEasyObjectValues

        ''' <summary>
        ''' Stored as its Integer value in GetObjectData, so reordering or inserting members changes
        ''' how already stored data is read back.
        ''' </summary>
        Public Enum EasyConditionTypes
            INLIST
            VALUES
        End Enum
        ''' <summary>
        ''' Chooses whether ItemData and Remove in ConditionsEasyObjects compare the key with
        ''' FieldName or with FieldTag.
        ''' </summary>
        Public Enum KeyTypes
            FieldName
            FieldTag
        End Enum
        ''' <summary>
        ''' Persisted as an Integer, like EasyConditionTypes, so member order is part of the stored
        ''' format.
        ''' </summary>
        Public Enum SimpleTypes
            StringValue
            DateValue
            NumericValue
        End Enum
        ''' <summary>
        ''' Leaves every string and m_Values as Nothing, and both enums at their first member
        ''' (StringValue, INLIST). These are the same enum defaults the deserialization constructor
        ''' falls back to.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Each entry is read in its own Try, so a missing or mistyped entry resets only that
        ''' field. For example, a stream without "m_InListString" loads with InListString = "" while
        ''' the other fields keep their stored values.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            Try
                Me.m_FieldName = CStr(info.GetValue("m_FieldName", GetType(String)))
            Catch ex As Exception
                Me.m_FieldName = ""
            End Try
            Try
                Me.m_FieldTag = CStr(info.GetValue("m_FieldTag", GetType(String)))
            Catch ex As Exception
                Me.m_FieldTag = ""
            End Try
            Try
                ' Reads the Integer written by GetObjectData and casts it to the enum without a
                ' range check, so an unknown number is kept as is.
                Me.m_FieldType = CType(info.GetInt32("m_FieldType"), ConditionsEasyObject.SimpleTypes)
            Catch ex As Exception
                Me.m_FieldType = ConditionsEasyObject.SimpleTypes.StringValue
            End Try
            Try
                Me.m_ConditionType = CType(info.GetInt32("m_ConditionType"), ConditionsEasyObject.EasyConditionTypes)
            Catch ex As Exception
                Me.m_ConditionType = ConditionsEasyObject.EasyConditionTypes.INLIST
            End Try
            Try
                Me.m_WhereValue1 = CStr(info.GetValue("m_WhereValue1", GetType(String)))
            Catch ex As Exception
                Me.m_WhereValue1 = ""
            End Try
            Try
                Me.m_WhereValue2 = CStr(info.GetValue("m_WhereValue2", GetType(String)))
            Catch ex As Exception
                Me.m_WhereValue2 = ""
            End Try
            Try
                Me.m_InListString = CStr(info.GetValue("m_InListString", GetType(String)))
            Catch ex As Exception
                Me.m_InListString = ""
            End Try
            Try
                ' An entry stored as Nothing comes back as Nothing without an exception, so the
                ' new empty collection is created only when the key is absent or of the wrong
                ' type.
                Me.m_Values = CType(info.GetValue("m_Values", GetType(ConditionEasyObjectValues)), ConditionEasyObjectValues)
            Catch ex As Exception
                Me.m_Values = New ConditionEasyObjectValues
            End Try

        End Sub

        ''' <summary>
        ''' The keys here must match the ones the serialization constructor reads. A renamed key
        ''' would load silently as its default instead of failing.
        ''' </summary>
        Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
            info.AddValue("m_FieldName", Me.m_FieldName)
            info.AddValue("m_FieldTag", Me.m_FieldTag)
            info.AddValue("m_FieldType", CType(Me.m_FieldType, Integer))
            info.AddValue("m_ConditionType", CType(Me.m_ConditionType, Integer))
            info.AddValue("m_WhereValue1", Me.m_WhereValue1)
            info.AddValue("m_WhereValue2", Me.m_WhereValue2)
            info.AddValue("m_InListString", Me.m_InListString)
            ' If Values was never assigned, this stores Nothing, and the object reloads with
            ' Values still Nothing.
            info.AddValue("m_Values", Me.m_Values)
        End Sub

        Public Property FieldName() As String
            Get
                Return Me.m_FieldName
            End Get
            Set(ByVal value As String)
                Me.m_FieldName = value
            End Set
        End Property

        Public Property FieldTag() As String
            Get
                Return Me.m_FieldTag
            End Get
            Set(ByVal value As String)
                Me.m_FieldTag = value
            End Set
        End Property

        Public Property FieldType() As ConditionsEasyObject.SimpleTypes
            Get
                Return Me.m_FieldType
            End Get
            Set(ByVal value As ConditionsEasyObject.SimpleTypes)
                Me.m_FieldType = value
            End Set
        End Property

        Public Property ConditionType() As ConditionsEasyObject.EasyConditionTypes
            Get
                Return Me.m_ConditionType
            End Get
            Set(ByVal value As ConditionsEasyObject.EasyConditionTypes)
                Me.m_ConditionType = value
            End Set
        End Property

        Public Property WhereValue1() As String
            Get
                Return Me.m_WhereValue1
            End Get
            Set(ByVal value As String)
                Me.m_WhereValue1 = value
            End Set
        End Property

        Public Property WhereValue2() As String
            Get
                Return Me.m_WhereValue2
            End Get
            Set(ByVal value As String)
                Me.m_WhereValue2 = value
            End Set
        End Property

        Public Property InListString() As String
            Get
                Return Me.m_InListString
            End Get
            Set(ByVal value As String)
                Me.m_InListString = value
            End Set
        End Property

        Public Property Values() As ConditionEasyObjectValues
            Get
                Return Me.m_Values
            End Get
            Set(ByVal value As ConditionEasyObjectValues)
                Me.m_Values = value
            End Set
        End Property

    End Class

    <Serializable(), _
    System.Xml.Serialization.XmlInclude(GetType(ConditionsEasyObject))> _
    Public Class ConditionsEasyObjects
        Inherits CollectionBase

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' The cast throws InvalidCastException for any other type before the list changes. Nothing
        ''' passes the cast and is stored.
        ''' </summary>
        Public Sub Add(ByVal Value As Object)
            Me.InnerList.Add(CType(Value, ConditionsEasyObject))
        End Sub

        ''' <summary>
        ''' An argument typed as ConditionsEasyObject binds to this overload, which returns the same
        ''' instance it adds.
        ''' </summary>
        Public Function Add(ByVal Value As ConditionsEasyObject) As ConditionsEasyObject

            Me.InnerList.Add(Value)
            Return Value
        End Function

        Public Function ConditionsCount() As Integer
            Return Me.InnerList.Count
        End Function

        ''' <summary>
        ''' An idx outside 0 to count minus 1 throws ArgumentOutOfRangeException from the inner
        ''' ArrayList.
        ''' </summary>
        Default Public Property Item(ByVal idx As Integer) As ConditionsEasyObject
            Get
                Return CType(Me.InnerList(idx), ConditionsEasyObject)
            End Get
            Set(ByVal Value As ConditionsEasyObject)
                Me.InnerList(idx) = Value
            End Set
        End Property

        ''' <summary>
        ''' Linear search that returns the first condition whose FieldName or FieldTag equals
        ''' FieldKey, or Nothing. VB string "=" treats Nothing and "" as equal, so a key of "" also
        ''' matches an unset field. Every stored item must be non-Nothing, because each one is
        ''' dereferenced.
        ''' </summary>
        Public Function ItemData(ByVal FieldKey As String, ByVal KeyType As ConditionsEasyObject.KeyTypes) As ConditionsEasyObject
            Dim cnd As ConditionsEasyObject = Nothing
            Dim idx As Integer = -1

            If Me.InnerList.Count = 0 Then
                Return cnd
            End If

            ' Exit For stops at the first match, so later conditions with the same key are never
            ' returned.
            For Each cnd In Me.InnerList
                If KeyType = ConditionsEasyObject.KeyTypes.FieldName Then
                    If cnd.FieldName = FieldKey Then
                        idx = Me.InnerList.IndexOf(cnd)
                        Exit For
                    End If
                Else
                    If cnd.FieldTag = FieldKey Then
                        idx = Me.InnerList.IndexOf(cnd)
                        Exit For
                    End If
                End If
            Next
            ' After a loop with no match, cnd still holds the last item visited, so it has to be
            ' reset to Nothing here rather than returned directly.
            If idx >= 0 Then
                If CType(Me.InnerList(idx), ConditionsEasyObject) IsNot Nothing Then
                    cnd = CType(Me.InnerList(idx), ConditionsEasyObject)
                Else
                    cnd = Nothing
                End If
            Else
                cnd = Nothing
            End If

            Return cnd
        End Function

        Public Function IndexOf(ByVal obj As ConditionsEasyObject) As Integer
            Return Me.InnerList.IndexOf(obj)
        End Function

        Public Sub Remove(ByVal obj As ConditionsEasyObject)
            Me.InnerList.Remove(obj)
        End Sub

        ''' <summary>
        ''' Removes only the first condition matching the key; duplicates with the same name or tag
        ''' stay in the list. Nothing happens when there is no match.
        ''' </summary>
        Public Sub Remove(ByVal FieldKey As String, ByVal KeyType As ConditionsEasyObject.KeyTypes)
            Dim cnd As ConditionsEasyObject
            Dim idx As Integer = -1

            For Each cnd In Me.InnerList
                If KeyType = ConditionsEasyObject.KeyTypes.FieldName Then
                    If cnd.FieldName = FieldKey Then
                        idx = Me.InnerList.IndexOf(cnd)
                        Exit For
                    End If
                Else
                    If cnd.FieldTag = FieldKey Then
                        idx = Me.InnerList.IndexOf(cnd)
                        Exit For
                    End If
                End If
            Next
            If idx >= 0 Then
                cnd = CType(Me.InnerList(idx), ConditionsEasyObject)
                If cnd IsNot Nothing Then
                    ' ArrayList.Remove deletes the first occurrence equal to this object.
                    Me.InnerList.Remove(cnd)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Removes by item rather than by position. An out-of-range Index throws from the inner
        ''' list before anything is removed.
        ''' </summary>
        Public Sub Remove(ByVal Index As Integer)
            Dim cnd As ConditionsEasyObject = CType(Me.InnerList(Index), ConditionsEasyObject)
            If cnd IsNot Nothing Then
                Me.InnerList.Remove(cnd)
            End If
        End Sub

    End Class


    <Serializable()> _
    Public Class ConditionEasyObjectValue
        Implements ISerializable

        Private m_Value As String

        Public Sub New()
            Me.m_Value = ""
        End Sub

        ''' <summary>
        ''' Goes through the Value property, so passing Nothing stores "".
        ''' </summary>
        Public Sub New(ByVal Value As String)
            Me.Value = Value
        End Sub

        ''' <summary>
        ''' Sets the field directly, bypassing the setter, so a value stored as Nothing is read back
        ''' as Nothing. Only a missing or unreadable entry becomes "".
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            Try
                Me.m_Value = CStr(info.GetValue("m_Value", GetType(String)))
            Catch ex As Exception
                Me.m_Value = ""
            End Try
        End Sub

        Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
            info.AddValue("m_Value", Me.m_Value)
        End Sub

        Public Property Value() As String
            Get
                Return Me.m_Value
            End Get
            Set(ByVal Value As String)
                Me.m_Value = Value
                If Me.m_Value Is Nothing Then
                    Me.m_Value = ""
                End If
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Same wrapper pattern as ConditionsEasyObjects, but lookup and removal are keyed by the
    ''' item's string Value.
    ''' </summary>
    <Serializable(), _
    System.Xml.Serialization.XmlInclude(GetType(ConditionEasyObjectValue))> _
    Public Class ConditionEasyObjectValues
        Inherits CollectionBase

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' A non-ConditionEasyObjectValue argument throws InvalidCastException before anything is
        ''' added.
        ''' </summary>
        Public Sub Add(ByVal Value As Object)
            Me.InnerList.Add(CType(Value, ConditionEasyObjectValue))
        End Sub

        Public Function Add(ByVal Value As ConditionEasyObjectValue) As ConditionEasyObjectValue
            Me.InnerList.Add(Value)
            Return Value
        End Function

        Public Function ValuesCount() As Integer
            Return Me.InnerList.Count
        End Function

        Default Public Property Item(ByVal idx As Integer) As ConditionEasyObjectValue
            Get
                Return CType(Me.InnerList(idx), ConditionEasyObjectValue)
            End Get
            Set(ByVal Value As ConditionEasyObjectValue)
                Me.InnerList(idx) = Value
            End Set
        End Property

        ''' <summary>
        ''' Unlike the condition lookup, the loop does not exit early, so idx ends at the last
        ''' match. For example, with values "a", "b", "a", ItemData("a") returns the item at index
        ''' 2. Returns Nothing for an empty list or when nothing matches.
        ''' </summary>
        Public Function ItemData(ByVal Value As String) As ConditionEasyObjectValue
            Dim val As ConditionEasyObjectValue = Nothing
            Dim idx As Integer = -1

            If Me.InnerList.Count = 0 Then
                Return val
            End If

            For Each val In Me.InnerList
                If val.Value = Value Then
                    idx = Me.InnerList.IndexOf(val)
                End If
            Next
            ' When nothing matched, val still refers to the last item visited, so it is cleared
            ' here before returning.
            If idx >= 0 Then
                If CType(Me.InnerList(idx), ConditionEasyObjectValue) IsNot Nothing Then
                    val = CType(Me.InnerList(idx), ConditionEasyObjectValue)
                Else
                    val = Nothing
                End If
            Else
                val = Nothing
            End If

            Return val
        End Function

        Public Function IndexOf(ByVal obj As ConditionEasyObjectValue) As Integer
            Return Me.InnerList.IndexOf(obj)
        End Function

        Public Sub Remove(ByVal obj As ConditionEasyObjectValue)
            Me.InnerList.Remove(obj)
        End Sub

        ''' <summary>
        ''' Also keeps the last match. With "a", "b", "a", Remove("a") removes index 2 and leaves
        ''' index 0, provided the two "a" entries are separate objects.
        ''' </summary>
        Public Sub Remove(ByVal Value As String)

            Dim val As ConditionEasyObjectValue
            Dim idx As Integer = -1

            For Each val In Me.InnerList
                If val.Value = Value Then
                    idx = Me.InnerList.IndexOf(val)
                End If
            Next

            If idx >= 0 Then
                val = CType(Me.InnerList(idx), ConditionEasyObjectValue)
                If val IsNot Nothing Then
                    Me.InnerList.Remove(val)
                End If
            End If
        End Sub

        ''' <summary>
        ''' An out-of-range Index throws before the list changes. The matching object is then
        ''' removed through ArrayList.Remove.
        ''' </summary>
        Public Sub Remove(ByVal Index As Integer)
            Dim val As ConditionEasyObjectValue = CType(Me.InnerList(Index), ConditionEasyObjectValue)
            If val IsNot Nothing Then
                Me.InnerList.Remove(val)
            End If
        End Sub

    End Class
End Namespace
