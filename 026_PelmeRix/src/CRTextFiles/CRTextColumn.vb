' Pairs one column definition with a raw value and turns that value into a typed result when it is
' read. The definition's Datatype string picks the target type. GetValue returns a per-type
' default when the value is Nothing, or when a "String" column holds empty text. Otherwise it
' converts through ConvertValueToDefinition. The value can only be set, never read back raw, so
' every read goes through this conversion.
Imports Microsoft.VisualBasic

Namespace CRTextFiles
    <Serializable()> _
    Public Class CRTextColumn

        ''' <summary>
        ''' Holds a reference to the caller's definition object, so later edits to that definition
        ''' change how this column converts.
        ''' </summary>
        Dim m_Definition As TextFileStructure
        ''' <summary>
        ''' Stored exactly as given; no conversion happens until GetValue or
        ''' ConvertValueToDefinition is called.
        ''' </summary>
        Dim m_Value As Object

        Public Sub New(ByVal Def As TextFileStructure)
            Me.m_Definition = Def
            Me.m_Value = Nothing
        End Sub

        Public WriteOnly Property Value() As Object
            Set(ByVal value As Object)
                m_Value = value
            End Set
        End Property

        Public Property ColumnDef() As TextFileStructure
            Get
                Return m_Definition
            End Get
            Set(Value As TextFileStructure)
                m_Definition = Value
            End Set
        End Property

        Public Function GetValue() As Object
            'Return built-in type, not object type
            If Not Me.m_Value Is Nothing Then
                ' Only the "String" datatype treats empty text as missing. An empty "Varchar" or
                ' "Char" value still goes through conversion and comes back as "".
                If m_Definition.Datatype = "String" Then
                    If CType(Me.m_Value, String) = "" Then
                        Return GetDefault()
                    End If
                End If
                ' Conversion errors are not caught here. For example, a value of "abc" on an
                ' "Integer" column makes CType throw, and the exception reaches the caller.
                Return ConvertValueToDefinition()
            Else
                Return GetDefault()
            End If
        End Function

        Public Function ConvertValueToDefinition() As Object
            Dim Ret As Object = Nothing
            ' The datatype name is compared as an exact string. "Date" and "DateTime" values stay
            ' as text, and any unlisted datatype is treated as a string.
            Select Case m_Definition.Datatype
                Case "BigInt"
                    Ret = CType(Me.m_Value, Long)
                Case "Long"
                    Ret = CType(Me.m_Value, Long)
                Case "Boolean"
                    Ret = CType(Me.m_Value, Boolean)
                Case "Char"
                    Ret = CType(Me.m_Value, String)
                Case "String"
                    Ret = CType(Me.m_Value, String)
                Case "DateTime"
                    Ret = CType(m_Value, String)
                Case "Date"
                    Ret = CType(m_Value, String)
                Case "Decimal"
                    Ret = CType(Me.m_Value, Decimal)
                Case "Double"
                    Ret = CType(Me.m_Value, Double)
                Case "Integer"
                    Ret = CType(Me.m_Value, Integer)
                Case "Number"
                    Ret = CType(Me.m_Value, Decimal)
                Case "SmallInt"
                    Ret = CType(Me.m_Value, Short)
                Case "Varchar"
                    Ret = CType(Me.m_Value, String)
                Case Else
                    Ret = CType(Me.m_Value, String)
            End Select
            Return Ret
        End Function

        ''' <summary>
        ''' Numeric datatypes default to a zero of their listed type, for example Short 0 for
        ''' "SmallInt". "Boolean" defaults to False, because CType(Nothing, Boolean) gives False.
        ''' Text, date and unlisted datatypes default to "".
        ''' </summary>
        Public Function GetDefault() As Object
            Dim Ret As Object = ""
            Select Case m_Definition.Datatype
                Case "BigInt"
                    Ret = CType(0, Long)
                Case "Long"
                    Ret = CType(0, Long)
                Case "Boolean"
                    Ret = CType(Nothing, Boolean)
                Case "Char"
                    Ret = ""
                Case "String"
                    Ret = ""
                Case "DateTime"
                    Ret = ""
                Case "Date"
                    Ret = ""
                Case "Decimal"
                    Ret = CType(0, Decimal)
                Case "Double"
                    Ret = CType(0, Double)
                Case "Integer"
                    Ret = 0
                Case "Number"
                    Ret = CType(0, Double)
                Case "SmallInt"
                    Ret = CType(0, Short)
                Case "Varchar"
                    Ret = ""
                Case Else
                    Ret = ""
            End Select
            Return Ret
        End Function

    End Class
End Namespace
