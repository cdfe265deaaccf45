' Computes custom pivot grid cell values on this form. Percent-variation cells with a KPI graphic
' are mapped to -1, 0 or 1 from threshold bands. Cells of fields whose names begin with bsFnX are
' filled by running a user-defined cell-level function from a compiled assembly. That function's
' source is assembled in this order: BuildFunctionHeaderCode, the function body,
' BuildFunctionFooterCode, then BuildFunctionEndClass. The header step also fills the function's
' parameter list, which the cell handler later walks to build arguments from the same cell.
' Functions that throw are kept in an errored list shared across cells, so later cells show
' [ERROR] without running them again.
Imports System
Imports System.Collections
Imports DevExpress
Imports DevExpress.XtraPivotGrid
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.CodeDom.Compiler

Imports ValtaTecOlap = QueryDesigner.Documents.BlueSkyOlapReport

Namespace QueryDesignObjects

    Partial Public Class PivotReportForm
        Inherits DevExpress.XtraEditors.XtraForm

#Region "Class Members"
#End Region

#Region "Class Events"
#Region "Grid Events"

        ''' <summary>
        ''' Runs for each cell the grid computes. e.Value may be set several times and the last
        ''' assignment wins; if no branch assigns it, the grid's own value stays.
        ''' </summary>
        Private Sub grd_CustomCellValue(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.PivotCellValueEventArgs) Handles grd.CustomCellValue

            ' Without a data field there is nothing to compute, and returning leaves the grid's
            ' value in place.
            If e.DataField Is Nothing Then Return

            ' Declared outside the Try so the Catch can record the error on the function that was
            ' running.
            Dim _pivotGridFunction As PivotGridFunction = Nothing

            Try
                ' _datatype is the type used when a parameter carries none. The other locals are
                ' fallback arguments for parameters whose field is not in the grid: Nothing for
                ' strings, DateTime.MinValue, the null character and zero bytes.
                Dim _datatype As String = "System.Decimal"
                Dim _fieldname As String = Nothing
                Dim _dt As DateTime = Nothing
                Dim _schar As Char = Nothing
                Dim _byte As Byte = Nothing
                Dim _sbyte As SByte = 0

                ' The KPI mapping applies only to percent-variation fields whose graphic is
                ' neither None nor ServerDefined. VB's And evaluates all three tests.
                If e.DataField.SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentVariation And e.DataField.KPIGraphic <> PivotKPIGraphic.None And e.DataField.KPIGraphic <> PivotKPIGraphic.ServerDefined Then

                    ' When no view object is loaded, the current view name is refreshed before the
                    ' thresholds are read.
                    If m_CurrentViewObject Is Nothing Then
                        m_CurrentView = GetCurrentViewName()
                    End If

                    'If the Views Object is still nothing we can't draw the kpi grahpic 
                    If m_CurrentViewObject IsNot Nothing Then
                        Dim _cellValue As Decimal
                        ' Assigning into a Decimal converts the cell value, so a value that cannot
                        ' convert throws and ends in the Catch as [ERROR].
                        _cellValue = e.GetCellValue(e.DataField)


                        ' Thresholds are stored as percentages and divided by 100, so a
                        ' KPIPercLessThan of -5 means -0.05 and a cell of -0.08 becomes -1. The
                        ' three tests are independent, so overlapping bands resolve to the last
                        ' match, and a value falling in a gap between bands keeps its original
                        ' value.
                        If Convert.ToDouble(_cellValue) < (m_CurrentViewObject.KPIPercLessThan / 100) Then
                            e.Value = -1
                        End If

                        ' The middle band excludes its minimum and includes its maximum: with min
                        ' -5 and max 5, 0.05 maps to 0 but -0.05 does not.
                        If Convert.ToDouble(_cellValue) > (m_CurrentViewObject.KPIPercBetweenMin / 100) And Convert.ToDouble(_cellValue) <= (m_CurrentViewObject.KPIPercBetweenMax / 100) Then
                            e.Value = 0
                        End If

                        ' Strictly greater, so a value equal to KPIPercGreaterThan / 100 is not
                        ' mapped by this test.
                        If Convert.ToDouble(_cellValue) > (m_CurrentViewObject.KPIPercGreaterThan / 100) Then
                            e.Value = 1
                        End If
                    Else
                        Dim _cellValue As Decimal
                        _cellValue = e.GetCellValue(e.DataField)


                        ' With no view object, a fixed band of plus or minus 0.1 (10%) is used. A
                        ' value of exactly -0.1 falls in the middle band and maps to 0.
                        If Convert.ToDouble(_cellValue) < -(0.1) Then
                            e.Value = -1
                        End If

                        If Convert.ToDouble(_cellValue) >= -(0.1) And Convert.ToDouble(_cellValue) <= (0.1) Then
                            e.Value = 0
                        End If

                        If Convert.ToDouble(_cellValue) > 0.1 Then
                            e.Value = 1
                        End If

                    End If
                End If

                ' Function fields are recognised by the bsFnX prefix. Their cell values come from
                ' the compiled function, overwriting any KPI value set above.
                If e.DataField.FieldName.StartsWith("bsFnX") Then
                    Dim FunctionNameWithoutbsFnX As String = e.DataField.FieldName
                    ' Replace removes every occurrence of bsFnX, not just the leading one, so
                    ' "bsFnXMargin" becomes "Margin".
                    FunctionNameWithoutbsFnX = FunctionNameWithoutbsFnX.Replace("bsFnX", "")
                    FunctionNameWithoutbsFnX = FunctionNameWithoutbsFnX.Replace("bsFnXHiddenSort_" & ViewTabs.SelectedTabPage.Text & "_", "")
                    ' The lookup tries the bare name first, then the name with the bsFnX prefix,
                    ' then the hidden-sort form built from the selected tab's caption, e.g.
                    ' "bsFnXHiddenSort_Sales_Margin" for tab "Sales". Each later step runs only
                    ' while the result is Nothing.
                    _pivotGridFunction = m_Report.Functions.ItemData(FunctionNameWithoutbsFnX)

                    If (_pivotGridFunction Is Nothing) Then _pivotGridFunction = m_Report.Functions.ItemData("bsFnX" & FunctionNameWithoutbsFnX)
                    If (_pivotGridFunction Is Nothing) Then _pivotGridFunction = m_Report.Functions.ItemData("bsFnXHiddenSort_" & ViewTabs.SelectedTabPage.Text & "_" & FunctionNameWithoutbsFnX)
                    If (_pivotGridFunction Is Nothing) Then Return
                    ' Data-level functions are not computed per cell here, so the cell keeps the
                    ' grid's value.
                    If (_pivotGridFunction.FunctionType = PivotGridFunction.FunctionTypes.DataLevel) Then Return

                    ' Only CellLevel is handled; any other function type falls through with no
                    ' value set.
                    Select Case _pivotGridFunction.FunctionType
                        Case PivotGridFunction.FunctionTypes.CellLevel

                            Dim ass As System.Reflection.Assembly

                            ' The assembly holds the generated class; a Nothing result leaves the
                            ' cell untouched.
                            ass = _pivotGridFunction.GetCompiledCode

                            If ass Is Nothing Then Return


                            ' Functions already in the errored list are not invoked again and each
                            ' of their cells shows [ERROR]. The "fx" plus name key matches the one
                            ' added in the Catch.
                            If Not IsErroredFunction("fx" & _pivotGridFunction.StrippedFunctionName) Then

                                Dim _type As Type
                                ' The type name follows the <name>_Class pattern emitted by
                                ' BuildFunctionHeaderCode. If no such type exists, _type is
                                ' Nothing and the InvokeMember call throws into the Catch.
                                _type = ass.GetType(_pivotGridFunction.StrippedFunctionName & "_Class")

                                ' The array is sized to Parameters.Count, but _paramCount only
                                ' advances for parameters that receive a value, so filled slots
                                ' are packed at the front in parameter order.
                                Dim _objParams(_pivotGridFunction.Parameters.Count - 1) As Object
                                Dim _paramCount As Int32 = 0

                                Dim param As PivotGridFunctionParameter

                                Dim _fieldExists As PivotGridField = Nothing
                                _paramCount = 0
                                ' Holds field names already turned into arguments, so a field
                                ' listed twice yields one argument, matching the header builder,
                                ' which also declares each field once.
                                Dim _cache As New Hashtable

                                For Each param In _pivotGridFunction.Parameters
                                    'for each field in our function we need to get its value for
                                    'the row we on and pass it back to the function as a parameter
                                    'but only if its a real field
                                    If Not param.FieldName.StartsWith("bsFnX") AndAlso _cache(param.FieldName) Is Nothing Then
                                        ' Types arrive as full names such as System.Int32, as
                                        ' written by the header builder from DataType.ToString; a
                                        ' parameter without a type is treated as Decimal.
                                        If param.FieldType Is Nothing Then
                                            _datatype = "System.Decimal"
                                        Else
                                            _datatype = param.FieldType
                                        End If
                                        ' When the field is not in the grid, each case below falls
                                        ' back to a default value for its type instead of reading
                                        ' the cell.
                                        _fieldExists = grd.Fields(param.FieldName)
                                        Select Case _datatype

                                            Case "System.String", "System.Object"
                                                If Not _fieldExists Is Nothing Then
                                                    ' The value is read from the parameter's field at
                                                    ' the same row and column position as the cell being
                                                    ' computed.
                                                    _objParams(_paramCount) = Convert.ToString(e.GetCellValue(_fieldExists))
                                                Else
                                                    ' _fieldname is never assigned, so a string
                                                    ' parameter with no grid field receives Nothing.
                                                    _objParams(_paramCount) = _fieldname

                                                End If

                                            Case "System.Decimal"
                                                If Not _fieldExists Is Nothing Then
                                                    _objParams(_paramCount) = Convert.ToDecimal(e.GetCellValue(_fieldExists))
                                                Else
                                                    _objParams(_paramCount) = Convert.ToDecimal(0)
                                                End If


                                            Case "System.Double"
                                                If Not _fieldExists Is Nothing Then
                                                    _objParams(_paramCount) = Convert.ToDouble(e.GetCellValue(_fieldExists))
                                                Else
                                                    _objParams(_paramCount) = Convert.ToDouble(0)
                                                End If


                                            Case "System.Int16"
                                                If Not _fieldExists Is Nothing Then
                                                    _objParams(_paramCount) = Convert.ToInt16(e.GetCellValue(_fieldExists))
                                                Else
                                                    _objParams(_paramCount) = Convert.ToInt16(0)
                                                End If

                                            Case "System.Int32"
                                                If Not _fieldExists Is Nothing Then
                                                    _objParams(_paramCount) = Convert.ToInt32(e.GetCellValue(_fieldExists))
                                                Else
                                                    _objParams(_paramCount) = Convert.ToInt32(0)
                                                End If

                                            Case "System.Int64"

                                                If Not _fieldExists Is Nothing Then
                                                    _objParams(_paramCount) = Convert.ToInt64(e.GetCellValue(_fieldExists))
                                                Else
                                                    _objParams(_paramCount) = Convert.ToInt64(0)
                                                End If

                                            Case "System.DateTime"
                                                If Not _fieldExists Is Nothing Then
                                                    _objParams(_paramCount) = Convert.ToDateTime(e.GetCellValue(_fieldExists))
                                                Else
                                                    ' _dt was set to Nothing, which for a DateTime is
                                                    ' DateTime.MinValue.
                                                    _objParams(_paramCount) = _dt
                                                End If

                                            ' Accepted as an alternate name and handled exactly
                                            ' like System.DateTime.
                                            Case "System.Date"
                                                If Not _fieldExists Is Nothing Then
                                                    _objParams(_paramCount) = Convert.ToDateTime(e.GetCellValue(_fieldExists))
                                                Else
                                                    _objParams(_paramCount) = _dt
                                                End If

                                            Case "System.Char"
                                                If Not _fieldExists Is Nothing Then
                                                    _objParams(_paramCount) = Convert.ToChar(e.GetCellValue(_fieldExists))
                                                Else
                                                    ' _schar was set to Nothing, which for a Char is the
                                                    ' null character.
                                                    _objParams(_paramCount) = _schar
                                                End If


                                            Case "System.Byte"
                                                If Not _fieldExists Is Nothing Then
                                                    _objParams(_paramCount) = Convert.ToByte(e.GetCellValue(_fieldExists))
                                                Else
                                                    _objParams(_paramCount) = _byte
                                                End If

                                            Case "System.Boolean"
                                                If Not _fieldExists Is Nothing Then
                                                    _objParams(_paramCount) = Convert.ToBoolean(e.GetCellValue(_fieldExists))
                                                Else
                                                    _objParams(_paramCount) = False
                                                End If

                                            Case "System.SByte"
                                                If Not _fieldExists Is Nothing Then
                                                    _objParams(_paramCount) = Convert.ToSByte(e.GetCellValue(_fieldExists))
                                                Else
                                                    _objParams(_paramCount) = _sbyte
                                                End If

                                            Case "System.Single"
                                                If Not _fieldExists Is Nothing Then
                                                    _objParams(_paramCount) = Convert.ToSingle(e.GetCellValue(_fieldExists))
                                                Else
                                                    _objParams(_paramCount) = Convert.ToSingle(0)
                                                End If

                                            Case "System.UInt16"
                                                If Not _fieldExists Is Nothing Then
                                                    _objParams(_paramCount) = Convert.ToUInt16(e.GetCellValue(_fieldExists))
                                                Else
                                                    _objParams(_paramCount) = Convert.ToUInt16(0)
                                                End If

                                            Case "System.UInt32"
                                                If Not _fieldExists Is Nothing Then
                                                    _objParams(_paramCount) = Convert.ToUInt32(e.GetCellValue(_fieldExists))
                                                Else
                                                    _objParams(_paramCount) = Convert.ToUInt32(0)
                                                End If

                                            Case "System.UInt64"
                                                If Not _fieldExists Is Nothing Then
                                                    _objParams(_paramCount) = Convert.ToUInt64(e.GetCellValue(_fieldExists))
                                                Else
                                                    _objParams(_paramCount) = Convert.ToUInt64(0)
                                                End If
                                            ' Unrecognised type names, including the plain
                                            ' "Decimal" the header builder writes for untyped
                                            ' fields, are converted as Decimal.
                                            Case Else
                                                If Not _fieldExists Is Nothing Then
                                                    _objParams(_paramCount) = Convert.ToDecimal(e.GetCellValue(_fieldExists))
                                                Else
                                                    _objParams(_paramCount) = Convert.ToDecimal(0)
                                                End If

                                        End Select
                                        _paramCount = _paramCount + 1
                                        ' Hashtable.Add throws on a duplicate key; the cache test
                                        ' above keeps that from happening.
                                        _cache.Add(param.FieldName, param.FieldName)
                                    End If
                                Next

                                ' The generated method is Shared, so no instance is created and
                                ' Nothing is passed as the target, with BindingFlags.Static
                                ' letting reflection find it. Whatever the method returns,
                                ' including Nothing from its own Catch, becomes the cell value.
                                e.Value = _type.InvokeMember("fx" & _pivotGridFunction.StrippedFunctionName, _
                                                   BindingFlags.InvokeMethod Or BindingFlags.Public Or _
                                                   BindingFlags.Instance Or BindingFlags.Static, _
                                                   Nothing, Nothing, _objParams)
                            Else
                                ' An errored function is not run; the cell only shows the error
                                ' marker.
                                e.Value = "[ERROR]"
                            End If

                    End Select


                End If

            Catch ex As Exception
                ' Any failure here shows [ERROR], whether from a conversion, a missing type or an
                ' argument mismatch. Only the first failure's message is kept on the function, and
                ' its name is added to the errored list so later cells skip invoking it.
                e.Value = "[ERROR]"
                If Not _pivotGridFunction Is Nothing Then
                    If Not IsErroredFunction("fx" & _pivotGridFunction.StrippedFunctionName) Then
                        _pivotGridFunction.LastRunTimeError = ex.Message
                        AddToErroredFunctionsList("fx" & _pivotGridFunction.StrippedFunctionName)
                    End If
                End If

            End Try

        End Sub

#End Region
#End Region

#Region "Class Procedures/Functions"


        ''' <summary>
        ''' Removes each listed character one at a time: punctuation, space, double quote, backslash
        ''' and underscore. For example, "Sales %_Q1" becomes "SalesQ1".
        ''' </summary>
        Private Function StripSpecialChars(ByVal str As String) As String
            Dim Reserved() As String = New String() {".", ",", "<", ">", ":", "?", Chr(34), "/", "{", "[", "}", "]", "`", "~", "!", "@", "#", "$", "%", "^", "&", "*", "(", ")", "_", "-", "+", "=", "|", " ", Chr(92)}
            Dim s As String = str
            For i As Integer = 0 To Reserved.Length - 1
                str = Replace(s, Reserved(i), "")
                s = str
            Next
            Return s
        End Function

        ''' <summary>
        ''' Same list as StripSpecialChars but keeps the underscore, which is valid in VB.NET
        ''' identifiers, so "Sales %_Q1" becomes "Sales_Q1". Used for the generated class and method
        ''' names.
        ''' </summary>
        Private Function StripSpecialCharsForVBNET(ByVal str As String) As String
            Dim Reserved() As String = New String() {".", ",", "<", ">", ":", "?", Chr(34), "/", "{", "[", "}", "]", "`", "~", "!", "@", "#", "$", "%", "^", "&", "*", "(", ")", "-", "+", "=", "|", " ", Chr(92)}
            Dim s As String = str
            For i As Integer = 0 To Reserved.Length - 1
                str = Replace(s, Reserved(i), "")
                s = str
            Next
            Return s
        End Function


        ''' <summary>
        ''' Builds the opening of the generated VB.NET source and returns text ending right after
        ''' Try. Callers must append the body, then BuildFunctionFooterCode, then
        ''' BuildFunctionEndClass for the source to be complete. Params is ByRef and is rebuilt to
        ''' match the emitted signature.
        ''' </summary>
        Private Function BuildFunctionHeaderCode(ByVal FunctionName As String, _
                                                ByVal FunctionCode As String, _
                                                ByVal ReturnType As String, _
                                                ByRef Params As PivotGridFunctionParameters) As String


            Dim bscode As String = ""
            Dim NewLine As String = vbCrLf
            Dim pivotField As PivotGridField = Nothing

            Dim FirstParam As Boolean = True
            Dim comma As String = ""
            Dim _subFunctionCache As New Hashtable
            Dim retType As String = "Decimal"
            Dim _datatype As String = ""


            ' Any ReturnType other than the three listed keeps Decimal.
            Select Case ReturnType
                Case "Numeric"
                    retType = "Decimal"
                Case "String"
                    retType = "String"
                Case "DateTime"
                    retType = "DateTime"
            End Select

            ' Clearing keeps repeated calls from accumulating parameters from earlier builds.
            If Params Is Nothing Then Params = New PivotGridFunctionParameters
            Params.Clear()

            'Imports
            bscode = bscode & "Imports System" & NewLine
            bscode = bscode & "Imports Microsoft.VisualBasic" & NewLine & NewLine
            'Start of class
            bscode = bscode & "Public Class " & StripSpecialCharsForVBNET(FunctionName) & "_Class" & NewLine

            'Start of our method
            bscode = bscode & "     Public Shared Function fx" & StripSpecialCharsForVBNET(FunctionName) & "("

            FirstParam = True
            ' Walks grid fields in grid order, which sets the parameter order both in the
            ' signature and in Params.
            For Each pivotField In grd.Fields
                ' A field becomes a parameter only if the function code mentions it as
                ' <FieldName>, e.g. code containing <Revenue> adds Revenue; unreferenced fields
                ' and bsFnX function fields are left out.
                Dim _blankPivotGridFunctionParameter As PivotGridFunctionParameter

                'for each field in our function we need to get its value for
                'the row we on and pass it back to the function as a parameter
                'but only if its a real field
                If Not pivotField.FieldName.StartsWith("bsFnX") AndAlso _subFunctionCache(pivotField.FieldName) Is Nothing AndAlso InStr(FunctionCode, "<" & pivotField.FieldName & ">") > 0 Then
                    ' comma stays empty before the first parameter and is ", " after it, giving
                    ' e.g. "(ByVal Revenue As System.Decimal, ByVal Cost As System.Decimal".
                    If FirstParam = True Then
                        FirstParam = False
                    Else
                        comma = ", "
                    End If
                    ' DataType.ToString yields a full name such as System.Decimal, which the cell
                    ' handler matches by name; a field with no type is written as Decimal.
                    If pivotField.DataType Is Nothing Then
                        _datatype = "Decimal"
                    Else
                        _datatype = pivotField.DataType.ToString
                    End If
                    ' The field name is used unchanged as the parameter name, so it has to be a
                    ' valid VB.NET identifier for the source to compile.
                    bscode = bscode & comma & "ByVal " & pivotField.FieldName & " As " & _datatype
                    _subFunctionCache.Add(pivotField.FieldName, pivotField.FieldName)

                    _blankPivotGridFunctionParameter = New PivotGridFunctionParameter(pivotField.FieldName, _datatype)
                    Params.Add(_blankPivotGridFunctionParameter)
                End If
            Next


            ' The Try opened here is closed by BuildFunctionFooterCode.
            bscode = bscode & ") As " & retType & NewLine
            bscode = bscode & "          Try" & NewLine

            Return bscode


        End Function

        ''' <summary>
        ''' Closes the header's Try with a Catch that returns Nothing. Errors thrown inside the
        ''' function body therefore yield a Nothing cell value rather than reaching
        ''' grd_CustomCellValue's Catch.
        ''' </summary>
        Private Function BuildFunctionFooterCode() As String

            Dim bscode As String
            Dim NewLine As String = vbCrLf
            ' Add the vars and code to the class
            bscode = "          Catch ex As System.Exception" & NewLine & "               Return Nothing" & NewLine & "          End Try" & NewLine & "     End Function"
            Return NewLine & bscode & NewLine & NewLine

        End Function

        ''' <summary>
        ''' Closes the generated class and must be appended after the footer.
        ''' </summary>
        Private Function BuildFunctionEndClass() As String

            Dim bscode As String
            Dim NewLine As String = vbCrLf
            ' Add the last of the class
            bscode = NewLine & "End Class" & NewLine

            Return bscode

        End Function

#End Region


    End Class
End Namespace
