Imports System.IO
Imports DevExpress.XtraEditors.Repository
Imports NorteVo

Namespace QueryDesignObjects
Partial Public Class PivotReportForm
    Inherits DevExpress.XtraEditors.XtraForm

    'PROTECTED AREA - KEEP CODE WITHIN THIS AREA!
#Region "Report Viewer Implementation"
    'IMPORTANT**********************
#Region "Items Filters Code"
    'This code handles notification of filter changes
    Private Sub grd_FieldFilterChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraPivotGrid.PivotFieldEventArgs) Handles grd.FieldFilterChanged
        FireWorkbookInfoEvent()

        If Me.lblStatus.Caption = "Running..." Then Exit Sub
        If m_SettingFilters Then Exit Sub

        Try
            If m_Report.GlobalFiltersEnabled AndAlso Not m_SettingFilters Then CaptureCurrentFilters("grd_FieldFilterChanged")
        Catch ex As Exception
        End Try

        UpdateStatus(Me.m_LastLoadStatusMsg & " (Grid Rows: " & GetFormattedGridRowCount() & ")", False)
    End Sub
#End Region 'Items Filters Code

#Region "Drag and Drop Code"
    Private Sub Chart_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Chart.MouseDown
        Dim bmp As Drawing.Bitmap = Nothing
        Try

            Dim v As String = GetCurrentViewName()
            Dim vo As QueryDesigner.Documents.BlueSkyOlapReportView = m_Report.Views.ItemData(v)

            'remove any sticky notes that might be selected before capturing image
            For Each oNote As QueryDesigner.Controls.StickyNote In vo.StickyNoteArray
                oNote.IsSelected = False
            Next

        Catch ex As Exception
        End Try
        System.Windows.Forms.Application.DoEvents()

        Try
            'JPG CHART IMAGE**************************************
            'THIS MUST BE JPG FORMAT, OTHERWISE strange error on 2007 ppt (no error on 2003)
            CurrentChartMemoryImageJPG = Nothing
            CurrentChartMemoryImageJPG = New System.IO.MemoryStream
            Me.Chart.ExportToImage(CurrentChartMemoryImageJPG, System.Drawing.Imaging.ImageFormat.Jpeg)
            If CurrentChartMemoryImageJPG IsNot Nothing Then
                CurrentChartMemoryImageJPG.Seek(0, SeekOrigin.Begin)
            End If
            'JPG CHART IMAGE**************************************

            'JPG GRID IMAGE**************************************
            CurrentGridMemoryImageJPG = Nothing
            CurrentGridMemoryImageJPG = New IO.MemoryStream
            Dim bsc As New ScreenshotGenerator
            bsc.Window = Me.grd.Handle
            bmp = bsc.Capture
            bmp.Save(CurrentGridMemoryImageJPG, Drawing.Imaging.ImageFormat.Jpeg)
            If CurrentGridMemoryImageJPG IsNot Nothing Then
                CurrentGridMemoryImageJPG.Seek(0, SeekOrigin.Begin)
            End If
            'JPG GRID IMAGE**************************************

        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        Finally
            If bmp IsNot Nothing Then bmp.Dispose()
        End Try
    End Sub
    Private Sub Chart_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Chart.MouseMove
        'drag/drop of chart, call DoDragDrop for Drop to other applications
        Dim bPPTExportAllowed As Boolean = True
        If m_Report IsNot Nothing AndAlso m_Report.InitMode = QueryDesigner.Documents.BlueSkyOlapReport.InitModes.DSSReportFile Then
            If m_Report.DSSConfig IsNot Nothing Then
                bPPTExportAllowed = m_Report.DSSConfig.CanPPT
            End If
        End If

        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            If Not bPPTExportAllowed Then
                bsMessageBox("The sender of this Workbook has disabled the PowerPoint functionality", , bsMsgBox.MsgBoxStyle.Information, "Disabled")
                Exit Sub
            End If
            If CurrentChartMemoryImageJPG IsNot Nothing Then
                Dim oDragger As New ChartDragObject
                oDragger.JpgImage = CurrentChartMemoryImageJPG
                oDragger.GridImage = CurrentGridMemoryImageJPG
                oDragger.PowerPointDragOption = m_Report.PowerPointDragOption
                Me.Chart.DoDragDrop(oDragger, DragDropEffects.Copy)
            End If

        End If
    End Sub
#End Region 'Drag and Drop Code

#Region "Functions Code"
    Private Sub CompileAllFunctions()
        For Each PivotGridFunction As QueryDesigner.PivotGridFunction In m_Report.Functions
            PivotGridFunction.LastRunTimeError = ""
            Me.LoadFunctionClass(PivotGridFunction)
        Next
    End Sub

    Private Sub btnFunctions_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnFunctions.ItemClick
        Try
            Dim f As New CalculatedColumnsMain(Me, Me.grd, m_Report, Me.ViewTabs.SelectedTabPage.Name)
            f.ShowDialog()

        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        End Try
    End Sub

    Public Sub EditExistingFunction(ByVal p As DevExpress.XtraPivotGrid.PivotGridField)
        Dim bsFieldNames As New ArrayList
        Dim dataField As DevExpress.XtraPivotGrid.PivotGridField = Nothing
        'make sure we have a function (not regular column)
        Dim pggUnboundName As String = p.UnboundFieldName
        If pggUnboundName Is Nothing Then pggUnboundName = ""
        If pggUnboundName.Trim = "" Then Exit Sub

        'build a list of source fields
        For Each dataField In Me.grd.Fields
            If dataField.FieldName.StartsWith("bsFnX") = False Then bsFieldNames.Add(dataField.FieldName)
        Next
        dataField = Nothing


        'strip identifiers (that add uniqueness to the function name)
        Dim PivotGridFunctionName As String = pggUnboundName.Replace("bsFnX", "")

        Dim PivotGridFunction As QueryDesigner.PivotGridFunction = Me.m_Report.Functions.ItemData(PivotGridFunctionName)
        If PivotGridFunction Is Nothing Then PivotGridFunction = Me.m_Report.Functions.ItemData("bsFnX" & PivotGridFunctionName)

        If PivotGridFunction Is Nothing = False Then
            Dim bs As New PivotGridFunctionBuilder(bsFieldNames, Me, p)

            bs.FunctionName = PivotGridFunctionName
            bs.OriginalCode = PivotGridFunction.OriginalCode
            bs.CleanCode = PivotGridFunction.CleanCode
            bs.SummaryType = PivotGridFunction.SummaryType
            bs.ReturnType = PivotGridFunction.ReturnType
            bs.FunctionType = PivotGridFunction.FunctionType

            bs.LastRuntimeError = PivotGridFunction.LastRunTimeError

            'Show the form by calling the parents classes form show method
            bs.ShowDialog()

            If bs.Status Then
                If bs.OriginalFunctionName <> bs.FunctionName Then
                    p.UnboundFieldName = "bsFnX" & bs.FunctionName
                    p.FieldName = "bsFnX" & bs.FunctionName
                    p.Caption = bs.FunctionName
                End If
                PivotGridFunction.OriginalCode = bs.OriginalCode
                PivotGridFunction.CleanCode = bs.CleanCode
                PivotGridFunction.SummaryType = bs.SummaryType
                PivotGridFunction.ReturnType = bs.ReturnType
                PivotGridFunction.FunctionType = bs.FunctionType

                If p.CellFormat.FormatString Is Nothing Then p.CellFormat.FormatString = ""
                If p.CellFormat.FormatString.Trim = "" Then
                    'use progress field format if present
                    If p.FieldEdit Is Nothing = False AndAlso TypeOf p.FieldEdit Is RepositoryItemProgressBar Then
                        p.CellFormat.FormatString = DirectCast(p.FieldEdit, RepositoryItemProgressBar).DisplayFormat.FormatString
                        p.CellFormat.FormatType = DirectCast(p.FieldEdit, RepositoryItemProgressBar).DisplayFormat.FormatType
                    End If
                End If
                PivotGridFunction.FormatString = p.CellFormat.FormatString


                'handles existing functions with name change
                Me.m_Report.Functions.AddOrUpdateFunction(bs.OriginalFunctionName, bs.FunctionName, PivotGridFunction)

                PivotGridFunction.FunctionName = bs.FunctionName
                PivotGridFunction.LastRunTimeError = "" 'reset error open be opening the form


                'recompile the function code
                Me.LoadFunctionClass(PivotGridFunction)

                Me.grd.RefreshData()
            End If

        End If

    End Sub

    'returns the compiler error string
    Public Function LoadFunctionClass(ByRef obj As QueryDesigner.PivotGridFunction) As String
        Dim strErrors As String = ""
        Dim strProgram As String = ""

        Dim sCrLf As String = vbCrLf
        strProgram &= BuildFunctionHeaderCode(obj.FunctionName, obj.OriginalCode, obj.ReturnType, obj.Parameters)
        strProgram &= "Return " & obj.CleanCode
        strProgram &= BuildFunctionFooterCode()
        strProgram &= GetPredefinedFunctionsCode()
        strProgram &= BuildFunctionEndClass()

        'Now compile the class
        Dim cparams As New System.CodeDom.Compiler.CompilerParameters
        cparams.GenerateInMemory = True
        cparams.TreatWarningsAsErrors = False
        cparams.WarningLevel = 4

        Dim sReferencedAssemblies As String() = New String() {"System.dll", "Microsoft.VisualBasic.dll"}

        'add the list of referenced dlls
        cparams.ReferencedAssemblies.AddRange(sReferencedAssemblies)

        Dim results As System.CodeDom.Compiler.CompilerResults
        Try
            Dim compiler As New RoslynVBCodeProvider
            results = compiler.CompileAssemblyFromSource(cparams, strProgram)
        Catch ex As Exception
            Return ex.Message
        End Try

        'add up all the errors into a string
        Dim e As System.CodeDom.Compiler.CompilerError
        For Each e In results.Errors
            If Not e.IsWarning Then strErrors &= String.Format("Line {0}, Col {1}: Error {2} - {3}", New Object() {e.Line, e.Column, e.ErrorNumber, e.ErrorText}) & ControlChars.CrLf & ControlChars.CrLf
        Next

        'if no errors, place the compiled dll into the object reference
        If strErrors.Trim = "" Then obj.SetCompiledCode(results.CompiledAssembly)

        Return strErrors
    End Function
    Private Sub grd_CustomUnboundFieldData(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.CustomFieldDataEventArgs) Handles grd.CustomUnboundFieldData
        Dim bsFunction As QueryDesigner.PivotGridFunction = Nothing
        Dim h As Hashtable
        Dim dColumn As DevExpress.XtraPivotGrid.PivotGridField = Nothing
        Dim sDataType As String = "System.Decimal"
        Dim t As System.Type 'get the datatype of the class
        Dim FunctionName As String

        Try
            'retrieve function object from collection
            FunctionName = e.Field.FieldName
            FunctionName = FunctionName.Replace("bsFnX", "")
            FunctionName = FunctionName.Replace("bsFnXHiddenSort_" & Me.ViewTabs.SelectedTabPage.Text & "_", "")
            bsFunction = m_Report.Functions.ItemData(FunctionName)
            If bsFunction Is Nothing Then bsFunction = m_Report.Functions.ItemData("bsFnX" & FunctionName)
            If bsFunction Is Nothing Then bsFunction = m_Report.Functions.ItemData("bsFnXHiddenSort_" & Me.ViewTabs.SelectedTabPage.Text & "_" & FunctionName)
            If bsFunction Is Nothing Then bsFunction = m_Report.Functions.ItemData(e.Field.FieldName)

            If bsFunction Is Nothing = False AndAlso bsFunction.FunctionType = QueryDesigner.PivotGridFunction.FunctionTypes.DataLevel Then

                'if the CompiledCode object doesnt exist, this means there are compile errors
                Dim asm As System.Reflection.Assembly = bsFunction.GetCompiledCode
                If asm Is Nothing = False Then

                    'if the function has already errored out... don't try to run it
                    If IsErroredFunction("fx" & bsFunction.StrippedFunctionName) Then
                        e.Value = "[ERROR]"
                        Exit Sub
                    End If

                    t = asm.GetType(bsFunction.StrippedFunctionName & "_Class")
                    Dim f As Integer = 0
                    'Create parameter array
                    Dim p(bsFunction.Parameters.Count - 1) As Object
                    f = 0
                    h = New Hashtable
                    For Each prm As QueryDesigner.PivotGridFunctionParameter In bsFunction.Parameters
                        If prm.FieldName.StartsWith("bsFnX") = False AndAlso h.Item(prm.FieldName) Is Nothing Then
                            If prm.FieldType Is Nothing Then
                                sDataType = "System.Decimal"
                            Else
                                sDataType = prm.FieldType
                            End If
                            Select Case sDataType
                                Case "System.String"
                                    p(f) = Convert.ToString(e.GetListSourceColumnValue(prm.FieldName))
                                Case "System.Object"
                                    p(f) = Convert.ToString(e.GetListSourceColumnValue(prm.FieldName))
                                Case "System.Decimal"
                                    p(f) = Convert.ToDecimal(e.GetListSourceColumnValue(prm.FieldName))
                                Case "System.Double"
                                    p(f) = Convert.ToDouble(e.GetListSourceColumnValue(prm.FieldName))
                                Case "System.Int16"
                                    p(f) = Convert.ToInt16(e.GetListSourceColumnValue(prm.FieldName))
                                Case "System.Int32"
                                    p(f) = Convert.ToInt32(e.GetListSourceColumnValue(prm.FieldName))
                                Case "System.Int64"
                                    p(f) = Convert.ToInt64(e.GetListSourceColumnValue(prm.FieldName))
                                Case "System.DateTime"
                                    p(f) = Convert.ToDateTime(e.GetListSourceColumnValue(prm.FieldName))
                                Case "System.Date"
                                    p(f) = Convert.ToDateTime(e.GetListSourceColumnValue(prm.FieldName))
                                Case "System.Char"
                                    p(f) = Convert.ToChar(e.GetListSourceColumnValue(prm.FieldName))
                                Case "System.Byte"
                                    p(f) = Convert.ToByte(e.GetListSourceColumnValue(prm.FieldName))
                                Case "System.Boolean"
                                    p(f) = Convert.ToBoolean(e.GetListSourceColumnValue(prm.FieldName))
                                Case "System.SByte"
                                    p(f) = Convert.ToSByte(e.GetListSourceColumnValue(prm.FieldName))
                                Case "System.Single"
                                    p(f) = Convert.ToSingle(e.GetListSourceColumnValue(prm.FieldName))
                                Case "System.UInt16"
                                    p(f) = Convert.ToUInt16(e.GetListSourceColumnValue(prm.FieldName))
                                Case "System.UInt32"
                                    p(f) = Convert.ToUInt32(e.GetListSourceColumnValue(prm.FieldName))
                                Case "System.UInt64"
                                    p(f) = Convert.ToUInt64(e.GetListSourceColumnValue(prm.FieldName))
                                Case Else
                                    p(f) = Convert.ToDecimal(e.GetListSourceColumnValue(prm.FieldName))
                            End Select
                            f += 1
                            h.Add(prm.FieldName, prm.FieldName)
                        End If

                    Next
                    'Invoke the method
                    e.Value = t.InvokeMember("fx" & bsFunction.StrippedFunctionName, System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.InvokeMethod, Nothing, Nothing, p)

                End If

            End If

        Catch ex As Exception
            e.Value = "[ERROR]"

            If bsFunction Is Nothing = False Then
                If IsErroredFunction("fx" & bsFunction.StrippedFunctionName) = False Then
                    bsFunction.LastRunTimeError = ex.Message
                    AddToErroredFunctionsList("fx" & bsFunction.StrippedFunctionName)
                End If
            End If

        End Try

    End Sub
#End Region 'Functions Code

#End Region 'Report Viewer Implementation


    'helper function to return the DSSFilters selected, as current data
    'Currently handles MEMBER filters
    'returns changes made to global filters as an ARRAYLIST of formatted descriptions for excel output
    Private Function BuildCurrentFiltersArrayForExcelOutput() As ArrayList
        Dim arReturn As ArrayList = New ArrayList
        Dim sOutputString As String = ""
        Dim sCaption As String = ""
        Dim bFirstRecord As Boolean = True
        Dim bsField As DevExpress.XtraPivotGrid.PivotGridField
        Dim i As Integer
        Dim oFilterValues As Object()
        Dim sComma As String = ""
        Dim oSB As New System.Text.StringBuilder

        Try
            For Each bsField In Me.grd.Fields
                oFilterValues = bsField.FilterValues.ValuesExcluded
                If oFilterValues.Length > 0 Then
                    bsField.ImageIndex = 1
                    bFirstRecord = True
                    sCaption = bsField.Caption
                    If sCaption Is Nothing Then sCaption = ""
                    If sCaption.Trim = "" Then sCaption = bsField.FieldName
                    sOutputString = ""
                    oSB.Length = 0
                    oSB.Append(sCaption & ": ")
                    For i = 0 To oFilterValues.Length - 1
                        If bFirstRecord Then
                            bFirstRecord = False
                            sComma = ""
                        Else
                            sComma = ", "
                        End If
                        oSB.Append(sComma)
                        oSB.Append(Convert.ToString(oFilterValues(i)))
                    Next i
                    sOutputString = oSB.ToString
                    arReturn.Add(sOutputString)
                End If
            Next
        Catch ex As Exception
        Finally
            oSB.Length = 0
            oSB = Nothing
            oFilterValues = Nothing
        End Try
        Return arReturn
    End Function
    Private Function BuildCurrentParametersArrayForExcelOutput(ByVal bpc As BSParametersCollection) As ArrayList
        Dim arReturn As ArrayList = New ArrayList
        Dim sOutputString As String = ""
        Dim sCaption As String = ""
        Dim p As BSParameter
        Try
            If bpc Is Nothing = False Then
                For Each p In bpc
                    sCaption = p.pPrompt
                    If sCaption Is Nothing Then sCaption = ""
                    sOutputString = sCaption & ": "
                    sOutputString &= p.pValue
                    arReturn.Add(sOutputString)
                    sOutputString = ""
                Next
            End If
        Catch ex As Exception
        End Try
        Return arReturn
    End Function

    Private Function BuildCurrentTopNArray() As ArrayList
        Dim arReturn As ArrayList = New ArrayList
        Dim sOutputString As String
        Dim bsField As DevExpress.XtraPivotGrid.PivotGridField
        Try
            For Each bsField In Me.grd.Fields
                If bsField.TopValueCount <> 0 Then
                    sOutputString = bsField.FieldName & " showing Top: " & bsField.TopValueCount.ToString + IIf(bsField.TopValueType = DevExpress.XtraPivotGrid.PivotTopValueType.Percent, "%", "")
                    arReturn.Add(sOutputString)
                End If
            Next
        Catch ex As Exception
        End Try
        Return arReturn
    End Function

End Class
End Namespace
