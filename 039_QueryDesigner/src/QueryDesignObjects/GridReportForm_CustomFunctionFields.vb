' Turns user-written formulas into compiled code and evaluates them for rows of GridView1.
' LoadFunctionClass assembles Visual Basic source from the header, footer and end-class builders,
' compiles it in memory and stores the assembly on the PivotGridFunction. The two grid event
' handlers map a column's field name back to its function, convert the row's cells into an
' argument array using each parameter's recorded FieldType, and invoke the generated shared fx
' method through reflection. DataLevel functions fill unbound column values; CellLevel functions
' set display text. A function must be compiled before its columns render, and failures are
' recorded through AddToErroredFunctionsList, so later rows show "[ERROR]" without calling the
' function again.
Imports DevExpress.XtraEditors

Namespace QueryDesignObjects

    Partial Public Class GridReportForm
        Inherits DevExpress.XtraEditors.XtraForm



#Region " Custom GridView Functions "

        ''' <summary>
        ''' Returns an empty string on success, or the text to show the user on failure. Because
        ''' BuildFunctionHeaderCode clears and refills obj.Parameters from the grid's columns, each
        ''' call also redefines the argument order that the grid handlers use to build objArgs.
        ''' </summary>
        Public Function LoadFunctionClass(ByRef obj As PivotGridFunction) As String
            Dim CodeBuilder As String = ""
            Dim ErrorList As String = ""
            Dim err As System.CodeDom.Compiler.CompilerError
            Dim cp As System.CodeDom.Compiler.CompilerParameters
            Dim Provider As Microsoft.VisualBasic.VBCodeProvider
            Dim References() As String
            Dim Results As System.CodeDom.Compiler.CompilerResults

            CodeBuilder = ""
            ErrorList = ""

            ' The order of these pieces makes one class: the header opens the class, the shared fx
            ' function and a Try block; "Return " plus CleanCode becomes its body; the footer
            ' closes the Try and the function; the predefined functions follow as further members;
            ' the last piece closes the class.
            CodeBuilder += BuildFunctionHeaderCode(obj.FunctionName, obj.OriginalCode, obj.ReturnType, obj.Parameters)
            CodeBuilder += "Return " & obj.CleanCode
            CodeBuilder += BuildFunctionFooterCode()
            CodeBuilder += GetPredefinedFunctionsCode()
            CodeBuilder += BuildFunctionEndClass()
            cp = New System.CodeDom.Compiler.CompilerParameters

            With cp
                ' The assembly exists only in memory and is reached later through
                ' Results.CompiledAssembly.
                .GenerateInMemory = True
                .TreatWarningsAsErrors = False
                ' Warnings are still reported at the highest level, but TreatWarningsAsErrors is
                ' off, so they do not stop the build.
                .WarningLevel = 4

                'Add references here
                ReDim References(1)
                ' The generated source imports System and Microsoft.VisualBasic, so both
                ' assemblies are referenced for the formula body and the predefined functions.
                References(0) = "System.dll"
                References(1) = "Microsoft.VisualBasic.dll"
                .ReferencedAssemblies.AddRange(References)
            End With

            Try
                ' RoslynVBCodeProvider is assigned to a VBCodeProvider variable, so it has to
                ' derive from that class.
                Provider = New RoslynVBCodeProvider
                Results = Provider.CompileAssemblyFromSource(cp, CodeBuilder)
            Catch ex As System.Exception

                ' An exception from creating the provider or from compiling returns only its
                ' message, with no line-by-line list, and obj keeps whatever compiled code it
                ' already held.
                Return ex.Message
            End Try
            ' CompilerResults.Errors also holds warnings (CompilerError.IsWarning). Warnings are
            ' skipped, so a formula that only raises warnings still has its assembly stored.
            For Each err In Results.Errors
                If Not err.IsWarning Then
                    ErrorList &= String.Format("Line {0}, Col {1}: Error {2} - {3}", _
                        err.Line, err.Column, err.ErrorNumber, err.ErrorText) & vbCrLf & vbCrLf
                End If
            Next

            'Set object's compiled code
            If ErrorList.Trim = "" Then
                ' The assembly is stored only when no error was found. A failed compile leaves any
                ' earlier assembly on obj in place.
                obj.SetCompiledCode(Results.CompiledAssembly)
            End If
            ' Callers treat an empty result as success.
            Return ErrorList
        End Function

#End Region

#Region " CustomUnboundFieldData "

        ''' <summary>
        ''' Runs when the grid asks for an unbound column's value. Only DataLevel functions are
        ''' computed here, and their result becomes the cell's value. CellLevel functions are
        ''' handled in grd_CustomCellDisplayText.
        ''' </summary>
        Private Sub grd_CustomUnboundFieldData(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomColumnDataEventArgs) Handles GridView1.CustomUnboundColumnData
            Dim assm As System.Reflection.Assembly
            Dim ModelType, strModelDataType As String
            Dim dv As DataView
            Dim fn As PivotGridFunction = Nothing
            Dim objParams As Hashtable
            Dim col As DevExpress.XtraGrid.Columns.GridColumn = Nothing

            ' This is the default type, used when a parameter has no recorded FieldType.
            ModelType = "System.Decimal"
            Try
                ' Only real requests for data from a data-source row go further. Writes back to
                ' the column (IsSetData) and negative row indexes are skipped.
                If e.IsGetData AndAlso _
                       e.ListSourceRowIndex >= 0 Then

                    ' Function columns carry a "bsFnX" prefix, so a field named "bsFnXMargin"
                    ' looks up the function "Margin".
                    strModelDataType = e.Column.FieldName
                    strModelDataType = strModelDataType.Replace("bsFnX", "")
                    strModelDataType = strModelDataType.Replace("bsFnXHiddenSort_" & ViewTabs.SelectedTabPage.Text & "_", "")
                    ' Lookups run from the most stripped name to the raw field name, and the first
                    ' one that returns a function is used.
                    fn = m_Report.Functions.ItemData(strModelDataType)
                    If fn Is Nothing Then
                        fn = m_Report.Functions.ItemData("bsFnX" & strModelDataType)
                    End If
                    If fn Is Nothing Then fn = m_Report.Functions.ItemData("bsFnXHiddenSort_" & ViewTabs.SelectedTabPage.Text & "_" & strModelDataType)
                    If fn Is Nothing Then fn = m_Report.Functions.ItemData(e.Column.FieldName)

                    ' A function of any other type, or a column with no matching function, leaves
                    ' e.Value untouched.
                    If Not fn Is Nothing AndAlso fn.FunctionType = PivotGridFunction.FunctionTypes.DataLevel Then
                        ' The assembly is Nothing until LoadFunctionClass has compiled this
                        ' function successfully. In that case e.Value stays unset.
                        assm = fn.GetCompiledCode

                        'Got the compiled code...
                        If Not assm Is Nothing Then
                            'Invoke the function!
                            'Re-constitute class
                            'Check if function didn't cause a prior error
                            If Not IsErroredFunction("fx" & fn.StrippedFunctionName) Then
                                ' The type name must match the class that BuildFunctionHeaderCode
                                ' generated, StrippedFunctionName & "_Class". If GetType returns
                                ' Nothing, the InvokeMember call below throws and the Catch marks
                                ' the function as errored.
                                Dim c As Type = assm.GetType(fn.StrippedFunctionName & "_Class")

                                Dim i As Int32 = 0

                                ' There is one slot per parameter. BuildFunctionHeaderCode adds
                                ' each field only once, so the slots line up one-to-one with the
                                ' generated signature when the list is unchanged since compiling.
                                Dim objArgs(fn.Parameters.Count - 1) As Object
                                ' The grid's DataSource is read as a DataView. Any other source
                                ' fails this conversion and is handled by the Catch.
                                dv = GridView1.DataSource
                                i = 0
                                objParams = New Hashtable
                                For Each p As PivotGridFunctionParameter In fn.Parameters

                                    ' Parameters that point at other function columns, and fields
                                    ' already filled, are skipped. The index i advances only for
                                    ' filled slots.
                                    If Not p.FieldName.StartsWith("bsFnX") AndAlso _
                                            objParams(p.FieldName) Is Nothing Then

                                        'Test for default value
                                        If p.FieldType Is Nothing Then
                                            ModelType = "System.Decimal"
                                        Else
                                            ModelType = p.FieldType
                                        End If

                                        ' FieldType holds the ColumnType.ToString() name written
                                        ' by BuildFunctionHeaderCode, e.g. "System.Int32". A
                                        ' missing or unrecognised type is read as Decimal.
                                        ' Convert.ToString turns DBNull into an empty string, but
                                        ' the numeric, date, char and boolean conversions throw on
                                        ' DBNull. A null cell of any other type is therefore passed as
                                        ' Nothing, which becomes the parameter type's default.
                                        If ModelType <> "System.String" AndAlso ModelType <> "System.Object" AndAlso Convert.IsDBNull(dv(e.ListSourceRowIndex)(p.FieldName)) Then
                                            objArgs(i) = Nothing
                                        Else
                                        ' Each case converts the cell to the exact CLR type of the
                                        ' generated parameter. InvokeMember matches arguments to
                                        ' the method signature, so a mismatched boxed type can
                                        ' make the call fail.
                                        Select Case ModelType
                                            Case "System.String"
                                                objArgs(i) = Convert.ToString(dv(e.ListSourceRowIndex)(p.FieldName))
                                            Case "System.Object"
                                                'handle objects with no formatting...
                                                objArgs(i) = Convert.ToString(dv(e.ListSourceRowIndex)(p.FieldName))
                                            Case "System.Decimal"
                                                objArgs(i) = Convert.ToDecimal(dv(e.ListSourceRowIndex)(p.FieldName))
                                            Case "System.Double"
                                                objArgs(i) = Convert.ToDouble(dv(e.ListSourceRowIndex)(p.FieldName))
                                            Case "System.Int16"
                                                objArgs(i) = Convert.ToInt16(dv(e.ListSourceRowIndex)(p.FieldName))
                                            Case "System.Int32"
                                                objArgs(i) = Convert.ToInt32(dv(e.ListSourceRowIndex)(p.FieldName))
                                            Case "System.Int64"
                                                objArgs(i) = Convert.ToInt64(dv(e.ListSourceRowIndex)(p.FieldName))
                                            Case "System.DateTime"
                                                objArgs(i) = Convert.ToDateTime(dv(e.ListSourceRowIndex)(p.FieldName))
                                            Case "System.Date"
                                                objArgs(i) = Convert.ToDateTime(dv(e.ListSourceRowIndex)(p.FieldName))
                                            Case "System.Char"
                                                objArgs(i) = Convert.ToChar(dv(e.ListSourceRowIndex)(p.FieldName))
                                            Case "System.Byte"
                                                objArgs(i) = Convert.ToByte(dv(e.ListSourceRowIndex)(p.FieldName))
                                            Case "System.Boolean"
                                                objArgs(i) = Convert.ToBoolean(dv(e.ListSourceRowIndex)(p.FieldName))
                                            Case "System.SByte"
                                                objArgs(i) = Convert.ToSByte(dv(e.ListSourceRowIndex)(p.FieldName))
                                            Case "System.Single"
                                                objArgs(i) = Convert.ToSingle(dv(e.ListSourceRowIndex)(p.FieldName))
                                            Case "System.UInt16"
                                                objArgs(i) = Convert.ToUInt16(dv(e.ListSourceRowIndex)(p.FieldName))
                                            Case "System.UInt32"
                                                objArgs(i) = Convert.ToUInt32(dv(e.ListSourceRowIndex)(p.FieldName))
                                            Case "System.UInt64"
                                                objArgs(i) = Convert.ToUInt64(dv(e.ListSourceRowIndex)(p.FieldName))

                                            Case Else
                                                ' A FieldType with no case of its own is converted
                                                ' as Decimal, the same default the header builder
                                                ' uses.
                                                objArgs(i) = Convert.ToDecimal(dv(e.ListSourceRowIndex)(p.FieldName))
                                        End Select
                                        End If

                                        i = i + 1
                                        ' The field is recorded so that a second parameter with
                                        ' the same FieldName does not take another slot.
                                        objParams.Add(p.FieldName, p.FieldName)
                                    End If

                                Next

                                ' The target is Nothing because the generated fx method is Shared.
                                ' Exceptions thrown inside the formula body are caught by the
                                ' generated Try and return Nothing, so the cell shows an empty
                                ' value rather than "[ERROR]". Only failures outside that block,
                                ' such as binding or conversion errors, reach the Catch here.
                                e.Value = c.InvokeMember("fx" & fn.StrippedFunctionName, System.Reflection.BindingFlags.InvokeMethod Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.Static, Nothing, Nothing, objArgs)

                            Else
                                ' The function already failed on an earlier row, so it is not
                                ' called again for this one.
                                e.Value = "[ERROR]"
                            End If

                        End If
                    End If
                End If
            Catch ex As System.Exception


                ' Conversion failures, a missing type and reflection errors all arrive here, and
                ' the cell shows "[ERROR]".
                e.Value = "[ERROR]"

                'Stamp the function with the error.
                If Not fn Is Nothing AndAlso Not IsErroredFunction("fx" & fn.StrippedFunctionName) Then
                    ' Only the first failure is recorded. Once the function is in the errored
                    ' list, later rows skip both the call and this stamp, so LastRunTimeError
                    ' keeps the first message.
                    fn.LastRunTimeError = ex.Message
                    AddToErroredFunctionsList("fx" & fn.StrippedFunctionName)
                End If
                Return
            End Try
        End Sub

#End Region

#Region " CustomCellDisplayText "

        ''' <summary>
        ''' Sets the display text of bsFnX columns for CellLevel functions. It calls the generated
        ''' fx method with the row's values and formats the result with the column's
        ''' DisplayFormat.FormatString. The underlying cell value is not changed.
        ''' </summary>
        Private Sub grd_CustomCellDisplayText(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs) Handles GridView1.CustomColumnDisplayText
            Dim fn As PivotGridFunction = Nothing
            Dim assm As System.Reflection.Assembly
            Dim ModelType, strModelDataType As String
            Dim dv As DataView
            Dim objParams As Hashtable
            Dim col As DevExpress.XtraGrid.Columns.GridColumn = Nothing
            ModelType = "System.Decimal"
            ' These default values stand in for an argument when col is Nothing. ddt holds
            ' DateTime.MinValue, dchar holds the character with code 0, and dd is a Nothing
            ' string.
            Dim dd As String = Nothing
            Dim ddt As DateTime = Nothing
            Dim dchar As Char = Nothing
            Dim dbyte As Byte = Nothing
            Dim dsbyte As SByte = Nothing

            ' Rows that are not data-source rows, such as group rows with negative indexes, keep
            ' their normal text.
            If e.Column Is Nothing OrElse e.ListSourceRowIndex < 0 Then Return

            Try
                ' Ordinary data columns keep the grid's own text. Only function columns are
                ' rewritten.
                If e.Column.FieldName.StartsWith("bsFnX") Then

                    strModelDataType = e.Column.FieldName
                    strModelDataType = strModelDataType.Replace("bsFnX", "")
                    strModelDataType = strModelDataType.Replace("bsFnXHiddenSort_" & ViewTabs.SelectedTabPage.Text & "_", "")
                    ' The lookup order matches grd_CustomUnboundFieldData, without the final
                    ' raw-field-name attempt.
                    fn = m_Report.Functions.ItemData(strModelDataType)
                    If fn Is Nothing Then
                        fn = m_Report.Functions.ItemData("bsFnX" & strModelDataType)
                    End If
                    If fn Is Nothing Then fn = m_Report.Functions.ItemData("bsFnXHiddenSort_" & ViewTabs.SelectedTabPage.Text & "_" & strModelDataType)

                    ' DataLevel functions are evaluated as unbound data instead. Of the remaining
                    ' types, only CellLevel has a case below, so any other type leaves the text
                    ' unchanged.
                    If Not fn Is Nothing AndAlso fn.FunctionType <> PivotGridFunction.FunctionTypes.DataLevel Then

                        Select Case fn.FunctionType
                            Case PivotGridFunction.FunctionTypes.CellLevel

                                assm = fn.GetCompiledCode

                                'Got the compiled code...
                                If Not assm Is Nothing Then
                                    'Invoke the function!
                                    'Re-constitute class
                                    'Check if function didn't cause a prior error
                                    If Not IsErroredFunction("fx" & fn.StrippedFunctionName) Then
                                        ' The class name must match what BuildFunctionHeaderCode
                                        ' generated. A missing type makes InvokeMember throw, and
                                        ' the Catch marks the function as errored.
                                        Dim c As Type = assm.GetType(fn.StrippedFunctionName & "_Class")

                                        Dim i As Int32 = 0

                                        ' As in the data handler, the slots line up with the
                                        ' compiled signature, and i advances only for fields that
                                        ' are filled.
                                        Dim objArgs(fn.Parameters.Count - 1) As Object
                                        dv = GridView1.DataSource
                                        i = 0
                                        objParams = New Hashtable
                                        For Each p As PivotGridFunctionParameter In fn.Parameters

                                            If Not p.FieldName.StartsWith("bsFnX") AndAlso _
                                                    objParams(p.FieldName) Is Nothing Then

                                                'Test for default value
                                                If p.FieldType Is Nothing Then
                                                    ModelType = "System.Decimal"
                                                Else
                                                    ModelType = p.FieldType
                                                End If

                                                ' col acts as a flag. When it is Nothing, each case
                                                ' below passes a zero or default value of the
                                                ' parameter's type instead of reading the row.
                                                col = GridView1.Columns(p.FieldName)
                                                ' A null cell is passed as that default too, except to text.
                                                If Not col Is Nothing AndAlso ModelType <> "System.String" AndAlso ModelType <> "System.Object" AndAlso Convert.IsDBNull(dv(e.ListSourceRowIndex)(p.FieldName)) Then col = Nothing

                                                ' Unlike grd_CustomUnboundFieldData, which passes
                                                ' Nothing, this handler passes explicitly typed
                                                ' defaults. A null Int32 cell, for example, arrives
                                                ' as a boxed 0 of type Int32.
                                                Select Case ModelType
                                                    Case "System.String", "System.Object"
                                                        If Not col Is Nothing Then
                                                            ' A null text cell still comes through here, because
                                                            ' the null check above excludes String and Object,
                                                            ' and Convert.ToString turns it into an empty
                                                            ' string.
                                                            objArgs(i) = Convert.ToString(dv(e.ListSourceRowIndex)(p.FieldName))
                                                        Else
                                                            objArgs(i) = dd
                                                        End If

                                                    Case "System.Decimal"
                                                        If Not col Is Nothing Then
                                                            objArgs(i) = Convert.ToDecimal(dv(e.ListSourceRowIndex)(p.FieldName))
                                                        Else
                                                            objArgs(i) = Convert.ToDecimal(0)
                                                        End If

                                                    Case "System.Double"
                                                        If Not col Is Nothing Then
                                                            objArgs(i) = Convert.ToDouble(dv(e.ListSourceRowIndex)(p.FieldName))
                                                        Else
                                                            objArgs(i) = Convert.ToDouble(0)
                                                        End If
                                                    Case "System.Int16"
                                                        If Not col Is Nothing Then
                                                            objArgs(i) = Convert.ToInt16(dv(e.ListSourceRowIndex)(p.FieldName))
                                                        Else
                                                            objArgs(i) = Convert.ToInt16(0)
                                                        End If
                                                    Case "System.Int32"
                                                        If Not col Is Nothing Then
                                                            objArgs(i) = Convert.ToInt32(dv(e.ListSourceRowIndex)(p.FieldName))
                                                        Else
                                                            objArgs(i) = Convert.ToInt32(0)
                                                        End If
                                                    Case "System.Int64"
                                                        If Not col Is Nothing Then
                                                            objArgs(i) = Convert.ToInt64(dv(e.ListSourceRowIndex)(p.FieldName))
                                                        Else
                                                            objArgs(i) = Convert.ToInt64(0)
                                                        End If
                                                    Case "System.DateTime"
                                                        If Not col Is Nothing Then
                                                            objArgs(i) = Convert.ToDateTime(dv(e.ListSourceRowIndex)(p.FieldName))
                                                        Else
                                                            objArgs(i) = ddt
                                                        End If

                                                    Case "System.Date"
                                                        If Not col Is Nothing Then
                                                            objArgs(i) = Convert.ToDateTime(dv(e.ListSourceRowIndex)(p.FieldName))
                                                        Else
                                                            objArgs(i) = ddt
                                                        End If

                                                    Case "System.Char"
                                                        If Not col Is Nothing Then
                                                            objArgs(i) = Convert.ToChar(dv(e.ListSourceRowIndex)(p.FieldName))
                                                        Else
                                                            objArgs(i) = dchar
                                                        End If
                                                    Case "System.Byte"
                                                        If Not col Is Nothing Then
                                                            objArgs(i) = Convert.ToByte(dv(e.ListSourceRowIndex)(p.FieldName))
                                                        Else
                                                            objArgs(i) = dbyte
                                                        End If
                                                    Case "System.Boolean"
                                                        If Not col Is Nothing Then
                                                            objArgs(i) = Convert.ToBoolean(dv(e.ListSourceRowIndex)(p.FieldName))
                                                        Else
                                                            objArgs(i) = False
                                                        End If
                                                    Case "System.SByte"
                                                        If Not col Is Nothing Then
                                                            objArgs(i) = Convert.ToSByte(dv(e.ListSourceRowIndex)(p.FieldName))
                                                        Else
                                                            objArgs(i) = dsbyte
                                                        End If
                                                    Case "System.Single"
                                                        If Not col Is Nothing Then
                                                            objArgs(i) = Convert.ToSingle(dv(e.ListSourceRowIndex)(p.FieldName))
                                                        Else
                                                            objArgs(i) = Convert.ToSingle(0)
                                                        End If
                                                    Case "System.UInt16"
                                                        If Not col Is Nothing Then
                                                            objArgs(i) = Convert.ToUInt16(dv(e.ListSourceRowIndex)(p.FieldName))
                                                        Else
                                                            objArgs(i) = Convert.ToUInt16(0)
                                                        End If
                                                    Case "System.UInt32"
                                                        If Not col Is Nothing Then
                                                            objArgs(i) = Convert.ToUInt32(dv(e.ListSourceRowIndex)(p.FieldName))
                                                        Else
                                                            objArgs(i) = Convert.ToUInt32(0)
                                                        End If
                                                    Case "System.UInt64"
                                                        If Not col Is Nothing Then
                                                            objArgs(i) = Convert.ToUInt64(dv(e.ListSourceRowIndex)(p.FieldName))
                                                        Else
                                                            objArgs(i) = Convert.ToUInt64(0)
                                                        End If

                                                    ' An unrecognised FieldType is read as Decimal,
                                                    ' matching the compiler-side default.
                                                    Case Else
                                                        If Not col Is Nothing Then
                                                            objArgs(i) = Convert.ToDecimal(dv(e.ListSourceRowIndex)(p.FieldName))
                                                        Else
                                                            objArgs(i) = Convert.ToDecimal(0)
                                                        End If
                                                End Select

                                                i = i + 1
                                                ' Recording the field stops a repeated FieldName
                                                ' from taking a second argument slot.
                                                objParams.Add(p.FieldName, p.FieldName)
                                            End If

                                        Next

                                        ' Because fx is Shared, no instance is needed. The result
                                        ' is formatted with the column's format string. As in the
                                        ' data handler, an exception inside the formula body is
                                        ' absorbed by the generated Try and returns Nothing.
                                        e.DisplayText = Format(c.InvokeMember("fx" & fn.StrippedFunctionName, System.Reflection.BindingFlags.InvokeMethod Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.Static, Nothing, Nothing, objArgs), e.Column.DisplayFormat.FormatString)

                                    Else
                                        ' The function failed on an earlier row, so the call is
                                        ' skipped.
                                        e.DisplayText = "[ERROR]"
                                    End If

                                End If


                        End Select
                    End If
                End If
            Catch ex As System.Exception


                ' Any failure while binding, converting or invoking shows "[ERROR]" in the cell.
                e.DisplayText = "[ERROR]"


                'Stamp the function with the error.
                If Not fn Is Nothing AndAlso Not IsErroredFunction("fx" & fn.StrippedFunctionName) Then
                    ' Only the first runtime error message is kept. Once the function is listed as
                    ' errored, later rows skip both the call and this stamp.
                    fn.LastRunTimeError = ex.Message
                    AddToErroredFunctionsList("fx" & fn.StrippedFunctionName)
                End If
                Return
            End Try
        End Sub

#End Region

#Region " String helper functions "

        ''' <summary>
        ''' Removes each listed character from the whole string, one entry at a time, including the
        ''' underscore. For example, "Net_Sales (USD)" becomes "NetSalesUSD".
        ''' </summary>
        Private Function StripSpecialChars(ByVal str As String) As String
            Dim m_UnallowedStringCharacters() As String
            Dim retVal As String
            m_UnallowedStringCharacters = New String() {".", ",", "<", ">", _
                ":", "?", """", "/", "{", "[", "}", "]", "`", "~", "!", "@", "#", "$", "%", "^", "&", "*", "(", ")", "_", _
                "-", "+", "=", "|", " ", "\"}
            retVal = str
            ' UBound covers every entry in the list. str is reused as a temporary for each pass.
            For i As Int32 = 0 To UBound(m_UnallowedStringCharacters)
                str = Replace(retVal, m_UnallowedStringCharacters(i), "")
                retVal = str
            Next
            Return retVal
        End Function

        ''' <summary>
        ''' Uses the same list as StripSpecialChars but keeps underscores, which Visual Basic
        ''' identifiers allow. For example, "Net_Sales (USD)" becomes "Net_SalesUSD", and the result
        ''' names both the generated class and the fx function.
        ''' </summary>
        Private Function StripSpecialCharsForVBNET(ByVal str As String) As String
            Dim m_UnallowedStringCharacters() As String
            Dim retVal As String
            m_UnallowedStringCharacters = New String() {".", ",", "<", ">", _
                ":", "?", """", "/", "{", "[", "}", "]", "`", "~", "!", "@", "#", "$", "%", "^", "&", "*", "(", ")", _
                "-", "+", "=", "|", " ", "\"}
            retVal = str
            For i As Int32 = 0 To UBound(m_UnallowedStringCharacters)
                str = Replace(retVal, m_UnallowedStringCharacters(i), "")
                retVal = str
            Next
            Return retVal
        End Function

#End Region

#Region " Functions to Build Code Strings for Custom Function "

        ''' <summary>
        ''' Builds the source from the Imports lines down to the opening Try of the shared fx
        ''' function. The side effect matters too: Params is cleared and refilled with one entry per
        ''' grid column whose "&lt;FieldName&gt;" tag appears in FunctionCode. For "&lt;Price&gt; *
        ''' &lt;Qty&gt;" with Decimal and Int32 columns in that grid order, the signature becomes
        ''' "(ByVal Price As System.Decimal, ByVal Qty As System.Int32)".
        ''' </summary>
        Private Function BuildFunctionHeaderCode(ByVal FunctionName As String, ByVal FunctionCode As String, ByVal ReturnType As String, ByRef Params As PivotGridFunctionParameters) As String
            Dim retVal As String = ""
            Dim pgfp As PivotGridFunctionParameter
            Dim termchar As String = vbCrLf
            Dim col As DevExpress.XtraGrid.Columns.GridColumn = Nothing
            Dim sig As String = ""
            Dim firstpass As Boolean = True
            Dim hshParams As New Hashtable
            Dim FuncReturnType As String = "Decimal" 'default to Numeric
            Dim FieldReturnType As String = ""

            ' "Numeric" and any unlisted ReturnType both give a Decimal return type.
            Select Case ReturnType
                Case "Numeric"
                    FuncReturnType = "Decimal"
                Case "String"
                    FuncReturnType = "String"
                Case "DateTime"
                    FuncReturnType = "DateTime"
            End Select

            ' Because Params is ByRef, a newly created collection reaches the caller, so
            ' obj.Parameters is populated even when it started as Nothing.
            If Params Is Nothing Then Params = New PivotGridFunctionParameters

            ' Parameters are rebuilt on every compile. This keeps their order and count in step
            ' with the signature, which the grid handlers rely on when they fill objArgs.
            Params.Clear()

            retVal &= "Imports System" & termchar
            retVal &= "Imports Microsoft.VisualBasic" & termchar
            retVal &= termchar

            ' Both the class name and the fx function name come from the same cleaned name. The
            ' runtime handlers rebuild them from StrippedFunctionName, so the two have to agree.
            retVal &= "Public Class " & StripSpecialCharsForVBNET(FunctionName) & "_Class" & termchar
            retVal &= "     Public Shared Function fx" & StripSpecialCharsForVBNET(FunctionName) & "("


            firstpass = True
            ' Parameters appear in grid column order, not in the order the tags occur in the
            ' formula.
            For Each col In GridView1.Columns

                ' Function columns cannot be parameters, and a FieldName that has already been
                ' added is skipped, so no name is declared twice.
                If Not col.FieldName.StartsWith("bsFnX") AndAlso hshParams.Item(col.FieldName) Is Nothing Then
                    ' A column becomes a parameter only when its tag, written in angle brackets,
                    ' occurs somewhere in the formula text.
                    If InStr(FunctionCode, "<" & col.FieldName & ">") > 0 Then

                        If firstpass Then
                            firstpass = False
                        Else
                            ' sig is empty for the first parameter and ", " from then on, so it
                            ' separates every later parameter.
                            sig = ", "
                        End If

                        'get the column data type
                        If col.ColumnType Is Nothing Then 'assume numeric
                            FieldReturnType = "Decimal"
                        Else
                            ' The full CLR name, for example "System.Int32", is valid as a Visual
                            ' Basic type. It is also stored as the parameter's FieldType, which is
                            ' the value the grid handlers switch on.
                            FieldReturnType = col.ColumnType.ToString()
                        End If

                        retVal &= sig & "ByVal " & col.FieldName & " As " & FieldReturnType
                        hshParams.Add(col.FieldName, col.FieldName)
                        ' The parameter records the field name and type that the grid handlers use
                        ' to read the row and choose a conversion.
                        pgfp = New PivotGridFunctionParameter(col.FieldName, FieldReturnType)
                        Params.Add(pgfp)
                    End If
                End If
            Next

            retVal &= ") As " & FuncReturnType & termchar
            ' The Try is left open here. BuildFunctionFooterCode supplies its Catch and End Try,
            ' and LoadFunctionClass inserts the Return line in between.
            retVal &= "          Try" & termchar

            Return retVal

        End Function

        ''' <summary>
        ''' Closes the Try and the fx function. Its Catch returns Nothing, so exceptions raised
        ''' while the formula runs come back as an empty result instead of propagating to the grid
        ''' handlers.
        ''' </summary>
        Private Function BuildFunctionFooterCode() As String
            Dim retVal As String = ""
            Dim CodeBuilder As String = ""
            Dim termchar As String = vbCrLf

            CodeBuilder = "          Catch ex As System.Exception" & termchar
            CodeBuilder &= "               Return Nothing" & termchar
            CodeBuilder &= "          End Try" & termchar
            CodeBuilder &= "     End Function"

            ' The leading line break ends the "Return …" line that LoadFunctionClass appends just
            ' before this text.
            retVal = termchar
            retVal &= CodeBuilder
            retVal &= termchar
            retVal &= termchar

            Return retVal
        End Function

        ''' <summary>
        ''' The leading line break keeps "End Class" off the last line of the predefined functions
        ''' code that precedes it.
        ''' </summary>
        Private Function BuildFunctionEndClass() As String
            Dim retVal As String = ""
            Dim termchar As String = vbCrLf
            retVal = termchar
            retVal &= "End Class" & termchar
            Return retVal
        End Function

#End Region

    End Class

End Namespace
