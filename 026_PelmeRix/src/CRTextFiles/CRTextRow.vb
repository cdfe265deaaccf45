' Holds one row as an ordered list of CRTextColumn objects. The constructor creates one empty
' column per definition, in structure order. Callers fill values by alias with SetValue and read
' typed values with Column, which uses CRTextColumn.GetValue. Add and both Item overloads report
' failures as text in LastError instead of throwing. Each call resets LastError first, so it only
' describes the most recent such call.
Imports Microsoft.VisualBasic

Namespace CRTextFiles
    <Serializable()> _
    Public Class CRTextRow
        Inherits CollectionBase

        ''' <summary>
        ''' Filled from LogMessageEx.BuildMessage. It is cleared at the start of Add, Item and
        ''' Column, but not by SetValue, IndexOf or Remove.
        ''' </summary>
        Dim m_LastError As String

        ''' <summary>
        ''' A Nothing structure gives a row with no columns. Each column keeps a reference to its
        ''' definition from the structure.
        ''' </summary>
        Public Sub New(ByVal drataRa As CRTextFileStructure)
            Dim Fs As TextFileStructure : Dim crc As CRTextColumn
            If Not drataRa Is Nothing Then
                For Each Fs In drataRa
                    crc = New CRTextColumn(Fs)
                    crc.Value = Nothing
                    InnerList.Add(crc)
                Next
            End If
        End Sub

        Public ReadOnly Property LastError() As String
            Get
                Return m_LastError
            End Get
        End Property
        ''' <summary>
        ''' Builds the message, then the first inner exception's message in brackets on a new line,
        ''' then a blank line and the stack trace. Deeper inner exceptions are left out, and Nothing
        ''' gives "".
        ''' </summary>
        Public Shared Function ParseException(ByVal Ex As Exception) As String
            Dim NL As String = vbCrLf : Dim TemplateMessage As String = ""
            If Not Ex Is Nothing Then
                If Not Ex.Message Is Nothing Then TemplateMessage = Ex.Message
                If Not Ex.InnerException Is Nothing Then TemplateMessage += NL & " [" & Ex.InnerException.Message & "]"
                If Not Ex.StackTrace Is Nothing Then TemplateMessage += NL & NL & Ex.StackTrace
            End If
            Return TemplateMessage
        End Function

#Region "Dictionary methods"
        Public Function Add(ByVal Value As CRTextColumn) As Boolean
            Dim Ret As Boolean = True : Dim LogEx As LogMessageEx = Nothing
            m_LastError = ""
            Try
                InnerList.Add(Value)
            Catch ex As Exception
                ' The header and body are fixed text; only the exception part changes with the
                ' error.
                LogEx = New LogMessageEx("Error", CRTextRow.ParseException(ex), "Error in CRTextRow.Add", "Unable to add column to text row")
                m_LastError = LogEx.BuildMessage
                Ret = False
            Finally
                If Not LogEx Is Nothing Then
                    LogEx = Nothing
                End If
            End Try
            Return Ret
        End Function

        ''' <summary>
        ''' The value is stored unconverted; type checks happen only when the column is read.
        ''' </summary>
        Public Function Add(ByVal Fs As TextFileStructure, ByVal Value As Object) As Boolean
            Dim crc As New CRTextColumn(Fs)
            crc.Value = Value
            Return Add(crc)
        End Function

        Public Function ColumnCount() As Integer
            Return Me.InnerList.Count
        End Function

        Public Function Item(ByVal Index As Integer) As CRTextColumn
            Dim LogEx As LogMessageEx = Nothing : Dim crc As CRTextColumn
            m_LastError = ""
            Try
                ' An out-of-range index is caught here. The method returns Nothing and sets
                ' LastError instead of throwing.
                crc = CType(InnerList(Index), CRTextColumn)
            Catch ex As Exception
                LogEx = New LogMessageEx("Error", CRTextRow.ParseException(ex), "Error in CRTextRow.Item", "")
                m_LastError = LogEx.BuildMessage
                crc = Nothing
            Finally
                If Not LogEx Is Nothing Then
                    LogEx = Nothing
                End If
            End Try
            Return crc
        End Function

        Public Function Item(ByVal Index As String) As CRTextColumn
            m_LastError = "" : Dim LogEx As LogMessageEx : Dim I As Integer = -1 : Dim crc As CRTextColumn
            ' All columns are scanned and the last alias match is kept, the same rule IndexOf,
            ' SetValue and Remove follow.
            For Each crc In InnerList
                If crc.ColumnDef.AliasColumnName = Index Then
                    I = InnerList.IndexOf(crc)
                End If
            Next
            If I = -1 Then
                LogEx = New LogMessageEx("Error", "", "Column name does not exist", "Attempting to access Column: " & Index)
                m_LastError = LogEx.BuildMessage
                LogEx = Nothing
                Return Nothing
            Else
                ' On success this call clears LastError again, so a successful lookup leaves it
                ' empty.
                Return Item(I)
            End If
        End Function

        ''' <summary>
        ''' Nothing means the alias was not found, because GetValue always returns at least a
        ''' default. Conversion exceptions from GetValue are not caught.
        ''' </summary>
        Public Function Column(ByVal Index As String) As Object
            m_LastError = "" : Dim CR As CRTextColumn = Item(Index)
            If Not CR Is Nothing Then
                Return CR.GetValue
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Returns -1 when the alias is absent.
        ''' </summary>
        Public Function IndexOf(ByVal ColumnName As String) As Integer
            Dim Pos As Integer = -1 : Dim cr As CRTextColumn
            For Each cr In Me.InnerList
                If cr.ColumnDef.AliasColumnName = ColumnName Then
                    Pos = Me.InnerList.IndexOf(cr)
                End If
            Next
            Return Pos
        End Function

        ''' <summary>
        ''' An unknown alias returns False without setting LastError. The value is stored raw and
        ''' converted only when read.
        ''' </summary>
        Public Function SetValue(ByVal ColumnName As String, ByVal Value As Object) As Boolean
            Dim I As Integer = -1 : Dim cr As CRTextColumn : Dim Res As Boolean = False
            For Each cr In InnerList
                If cr.ColumnDef.AliasColumnName = ColumnName Then
                    I = InnerList.IndexOf(cr)
                End If
            Next
            cr = Nothing
            If I >= 0 Then
                cr = CType(InnerList(I), CRTextColumn)
                cr.Value = Value
                InnerList(I) = cr
                Res = True
            End If
            Return Res
        End Function

        Public Sub Remove(ByVal str As CRTextColumn)
            InnerList.Remove(str)
        End Sub
        ''' <summary>
        ''' The result is set through the function name. False means no column had this alias.
        ''' </summary>
        Public Function Remove(ByVal ColumnName As String) As Boolean
            Dim I As Integer = -1 : Dim cr As CRTextColumn
            For Each cr In InnerList
                If cr.ColumnDef.AliasColumnName = ColumnName Then
                    I = InnerList.IndexOf(cr)
                End If
            Next
            If I < 0 Then
                Remove = False
            Else
                cr = CType(InnerList(I), CRTextColumn)
                If Not cr Is Nothing Then
                    InnerList.Remove(cr)
                    Remove = True
                End If
            End If
        End Function
        ''' <summary>
        ''' Unlike Item(Integer), an out-of-range index throws here.
        ''' </summary>
        Public Function Remove(ByVal Index As Integer) As Boolean
            Dim Res As Boolean = False : Dim cr As CRTextColumn
            cr = CType(InnerList(Index), CRTextColumn)

            If Not cr Is Nothing Then
                InnerList.Remove(cr)
                Res = True
            End If

            Return Res
        End Function

        ''' <summary>
        ''' Works only from the value and the given definition, not from this row. Numeric and
        ''' Boolean values are trimmed, so " 42 " becomes "42". Text, date and unlisted types keep
        ''' their padding, which fixed-width output may depend on.
        ''' </summary>
        Public Function ConvertValueToString(ByVal Value As Object, ByVal fs As TextFileStructure) As String
            Dim Ret As String = ""
            Select Case fs.Datatype
                Case "BigInt"
                    Ret = CType(Value, String).Trim
                Case "Long"
                    Ret = CType(Value, String).Trim
                Case "Boolean"
                    Ret = CType(Value, String).Trim
                Case "Char"
                    Ret = CType(Value, String)
                Case "String"
                    Ret = CType(Value, String)
                Case "DateTime"
                    Ret = CType(Value, String)
                Case "Date"
                    Ret = CType(Value, String)
                Case "Decimal"
                    Ret = CType(Value, String).Trim
                Case "Double"
                    Ret = CType(Value, String).Trim
                Case "Integer"
                    Ret = CType(Value, String).Trim
                Case "Number"
                    Ret = CType(Value, String).Trim
                Case "SmallInt"
                    Ret = CType(Value, String).Trim
                Case "Varchar"
                    Ret = CType(Value, String)
                Case Else
                    Ret = CType(Value, String)
            End Select
            Return Ret
        End Function

#End Region

    End Class
End Namespace
