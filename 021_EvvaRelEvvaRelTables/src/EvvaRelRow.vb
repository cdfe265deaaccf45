''' <summary>
''' Represents a row
''' </summary>
''' <remarks></remarks>
<Serializable()>
Public Class EvvaRelRow
    Inherits System.Collections.CollectionBase

    ''' <summary>
    ''' Builds one column per definition, in the structure's order. Each column holds no value,
    ''' so reads return the type default. A Nothing structure leaves the row empty. Each column
    ''' keeps a reference to the same definition object, not a copy.
    ''' </summary>
    Public Sub New(ByVal drataRa As EvvaRelFileStructure)
        'Create row structure from structure definition
        If Not drataRa Is Nothing Then
            Dim fs As HashFileStructure
            For Each fs In drataRa
                Dim c As EvvaRelColumn
                c = New EvvaRelColumn(fs)
                c.Value = Nothing
                MyBase.InnerList.Add(c)
            Next
        End If
    End Sub


    ''' <summary>
    ''' Add a new column by column
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Add(ByVal Value As EvvaRelColumn) As Object
        MyBase.InnerList.Add(Value)
        Return Value

    End Function

    ''' <summary>
    ''' Add a columns by value
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Add(ByVal Fs As HashFileStructure, ByVal Value As Object) As Object

        ' Stores the value as given. Conversion to the definition's type happens only on read,
        ' so an unconvertible value fails later in GetValue, not here. Returns the value
        ' passed in, not the new column.
        Dim c As EvvaRelColumn

        c = New EvvaRelColumn(Fs)
        c.Value = Value

        MyBase.InnerList.Add(c)

        Return Value

    End Function

    ''' <summary>
    ''' Return the number of columns
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ColumnCount() As Integer
        Return MyBase.InnerList.Count
    End Function

    ''' <summary>
    ''' Find a specific item in the collection
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Item(ByVal Index As Integer) As EvvaRelColumn
        Return DirectCast(MyBase.InnerList.Item(Index), EvvaRelColumn)
    End Function

    ''' <summary>
    ''' Find a specific item in the structure
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Item(ByVal Index As String) As EvvaRelColumn
        ' The loop does not stop at the first hit, so when two columns share an alias the last
        ' one is returned.
        Dim i As Integer = -1
        Dim str As EvvaRelColumn

        For Each str In MyBase.InnerList
            If str.ColumnDef.AliasColumnName = Index Then
                i = MyBase.InnerList.IndexOf(str)
            End If
        Next

        Dim col As EvvaRelColumn
        If i < 0 Then Return Nothing
        col = DirectCast(MyBase.InnerList.Item(i), EvvaRelColumn)

        If Not col Is Nothing Then
            Return col
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Return the value of a column within the row
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Column(ByVal Index As String) As Object
        'Get the column value if it exists
        Return Me.Item(Index).GetValue()
    End Function

    ''' <summary>
    ''' Find a specific column by name and return its index
    ''' </summary>
    ''' <param name="ColumnName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IndexOf(ByVal ColumnName As String) As Integer
        'Find index of a specific item in the structure
        Dim i As Integer = -1
        ' Returns -1 when no column has this alias. With duplicate aliases the last index
        ' wins.
        Dim str As EvvaRelColumn

        For Each str In MyBase.InnerList
            If str.ColumnDef.AliasColumnName = ColumnName Then
                i = MyBase.InnerList.IndexOf(str)
            End If
        Next

        Return i

    End Function


    ''' <summary>
    ''' Set the value in a column
    ''' </summary>
    ''' <param name="ColumnName">Alias name of a column</param>
    ''' <param name="Value">Value to set the column to</param>
    ''' <returns>True if present in row or false if not</returns>
    ''' <remarks></remarks>
    Public Function SetValue(ByVal ColumnName As String, ByVal Value As Object) As Boolean

        ' Returns False and changes nothing when the alias is absent. As in Add, the value is
        ' stored unconverted.
        Dim i As Integer = -1
        Dim b As Boolean
        Dim str As EvvaRelColumn

        b = False

        For Each str In MyBase.InnerList
            If str.ColumnDef.AliasColumnName = ColumnName Then
                i = MyBase.InnerList.IndexOf(str)
            End If
        Next

        str = Nothing

        If i >= 0 Then
            str = DirectCast(MyBase.InnerList.Item(i), EvvaRelColumn)
            str.Value = Value

            'Replace'
            MyBase.InnerList.Item(i) = str
            b = True

        End If

        Return b

    End Function

    ''' <summary>
    ''' Remove a element from the list
    ''' </summary>
    ''' <param name="str"></param>
    ''' <remarks></remarks>
    Public Sub Remove(ByVal str As EvvaRelColumn)
        MyBase.InnerList.Remove(str)
    End Sub

    ''' <summary>
    ''' Remove a element by name from list
    ''' </summary>
    ''' <param name="ColumnName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Remove(ByVal ColumnName As String) As Boolean

        ' Removes the last column with this alias and returns True. Returns False when none
        ' matches.
        Dim i As Integer = -1
        Dim b As Boolean
        Dim str As EvvaRelColumn

        b = False

        For Each str In MyBase.InnerList
            If str.ColumnDef.AliasColumnName = ColumnName Then
                i = MyBase.InnerList.IndexOf(str)
            End If
        Next

        If i < 0 Then
            b = False
        Else
            'Get item '
            str = DirectCast(MyBase.InnerList.Item(i), EvvaRelColumn)
            If Not str Is Nothing Then
                MyBase.InnerList.Remove(str)
                b = True
            End If

        End If

        Return b

    End Function

    ''' <summary>
    ''' Remove an element by index from the list
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <remarks></remarks>
    Public Function Remove(ByVal Index As Integer) As Boolean

        ' An index outside the list throws rather than returning False. Removal is by
        ' reference, so if the same column instance sits in the list twice, the first copy
        ' goes, which may not be the one at Index.
        Dim b As Boolean
        b = False
        Dim str As EvvaRelColumn

        'Get item '
        str = DirectCast(MyBase.InnerList.Item(Index), EvvaRelColumn)
        If Not str Is Nothing Then
            MyBase.InnerList.Remove(str)
            b = True
        End If

        Return b

    End Function

    ''' <summary>
    ''' Build a primary key from the structure elements
    ''' </summary>
    ''' <param name="drataRa"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function BuildKey(ByVal drataRa As EvvaRelFileStructure) As String

        ' Key parts are joined in structure order with no separator, so Integer keys 12 and 3
        ' give "123", the same as 1 and 23. An empty key column adds its default, e.g. "0" for
        ' Integer. Lookup is by alias in this row, so drataRa need not be the structure the row
        ' was built from.
        Dim s As String
        s = ""

        For Each fs As HashFileStructure In drataRa
            If fs.IsKey Then
                s = s & ConvertValueToString(Item(fs.AliasColumnName).GetValue(), fs)
            End If
        Next

        Return s

    End Function

    ''' <summary>
    ''' Convert a value from its value to a dataset/ hashtable string equivalent
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <param name="fs"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ConvertValueToString(ByVal Value As Object, ByVal fs As HashFileStructure) As String

        Dim cValue As String

        ' Numeric and Boolean text is trimmed. Char, String, Varchar, DateTime and unknown
        ' types keep their spaces, so " A" and "A" make different keys. CStr uses the current
        ' culture, so a Double 1.5 can become "1,5" and change the key.
        Select Case fs.Datatype
            Case "BigInt" 'System.Int64
                cValue = CStr(Value).Trim
            Case "Boolean"
                cValue = CStr(Value).Trim
            Case "Char"
                cValue = CStr(Value)
            Case "String"
                cValue = CStr(Value)
            Case "DateTime"
                cValue = CStr(Value)
            Case "Decimal"
                cValue = CStr(Value).Trim
            Case "Double"
                cValue = CStr(Value).Trim
            Case "Integer"
                cValue = CStr(Value).Trim
            Case "Number" 'Used for MS SQL Server
                cValue = CStr(Value).Trim
            Case "SmallInt" 'System.Int16
                cValue = CStr(Value).Trim
            Case "Varchar"
                cValue = CStr(Value)
            Case Else
                cValue = CStr(Value)
        End Select

        Return cValue

    End Function

End Class
