''' <summary>
''' Represents a piece of row data
''' </summary>
''' <remarks></remarks>
<Serializable()>
Public Class EvvaRelColumn

    ''' <summary>
    ''' Shared with the structure and every row built from it, so changing a field here changes
    ''' it for all of them.
    ''' </summary>
    Private m_Definition As HashFileStructure
    Private m_Value As Object

    ''' <summary>
    ''' Create a new column based on a definition
    ''' </summary>
    ''' <param name="Def"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Def As HashFileStructure)


        'Create a new DataColumn based on the structure passed
        m_Definition = Def
        m_Value = Nothing
    End Sub

    ''' <summary>
    ''' Set the value of the column
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public WriteOnly Property Value() As Object
        Set(ByVal value As Object)
            m_Value = value
        End Set
    End Property

    ''' <summary>
    ''' The definition of the column
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property ColumnDef() As HashFileStructure
        Get
            Return m_Definition
        End Get
        Set(ByVal Value As HashFileStructure)
            m_Definition = Value
        End Set
    End Property

    ''' <summary>
    ''' Get the column value or a default value
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetValue() As Object


        ' Nothing and the empty string both read as the type default, e.g. 0 for Integer,
        ' False for Boolean and "" for String.
        If (m_Value Is Nothing) Then
            Return Me.GetDefault
        ElseIf TypeOf m_Value Is [String] AndAlso (m_Value = "") Then
            Return Me.GetDefault()
        End If

        'Value is a real value, so return this.
        Return ConvertValueToDefinition()

    End Function

    ''' <summary>
    ''' Convert a value to its definition column type
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ConvertValueToDefinition() As Object

        ' Runs on every read. Text that does not parse throws InvalidCastException.
        ' Out-of-range numbers throw OverflowException, e.g. 40000 in a SmallInt. CInt and
        ' CShort round half to even, so 2.5 gives 2 and 3.5 gives 4. DateTime is returned as
        ' text.
        Select Case m_Definition.Datatype
            Case "BigInt" 'System.Int64
                Return CLng(m_Value)
            Case "Boolean"
                Return CBool(m_Value)
            Case "Char"
                Return CStr(m_Value)
            Case "String"
                Return CStr(m_Value)
            Case "DateTime"
                Return CStr(m_Value)
            Case "Decimal"
                Return CDec(m_Value)
            Case "Double"
                Return CDbl(m_Value)
            Case "Integer"
                Return CInt(m_Value)
            Case "Number" 'Used for MS SQL Server
                Return CDec(m_Value)
            Case "SmallInt" 'System.Int16
                Return CShort(m_Value)
            Case "Varchar"
                Return CStr(m_Value)
            Case Else
                Return CStr(m_Value)
        End Select

    End Function

    ''' <summary>
    ''' Get a default value for this column from the datatype
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetDefault() As Object

        ' A Number column yields Decimal 0 when empty and Decimal when filled, so the result
        ' type does not depend on whether a value is set.
        Select Case m_Definition.Datatype
            Case "BigInt" 'System.Int64
                Return CLng(0)
            Case "Boolean"
                Return CBool(0)
            Case "Char"
                Return ""
            Case "String"
                Return ""
            Case "DateTime"
                Return ""
            Case "Decimal"
                Return CDec(0)
            Case "Double"
                Return CDbl(0)
            Case "Integer"
                Return CInt(0)
            Case "Number" 'Used for MS SQL Server
                Return CDec(0)
            Case "SmallInt" 'System.Int16
                Return CShort(0)
            Case "Varchar"
                Return ""
            Case Else
                Return ""
        End Select

    End Function


End Class
