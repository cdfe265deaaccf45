' Lets the user manage a report's calculated functions from a checked list, keeping the list, the
' report's Functions collection and the unbound columns of one attached grid in step. The form
' works with either a pivot grid or a plain grid view. The constructor used fills one pair of
' fields and sets the other to Nothing, and each button and check handler then picks its branch by
' which grid is present, testing the pivot grid first. A function is tied to its column only by
' the field name "bsFnX" followed by the function name, so every lookup, add, rename and delete
' rebuilds that string. Creating and editing go through a modal PivotGridFunctionBuilder, whose
' results are copied into a PivotGridFunction, loaded into the report form and stored in the
' report; checking or unchecking an item only adds or removes the column.
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraGrid.Views
Imports QueryDesigner.Documents
Imports QueryDesigner.QueryDesignObjects
Imports NorteVo

''' <summary>
''' Holds references to the caller's grid, report form and report, so every change made here acts on
''' those objects themselves rather than on copies.
''' </summary>
Public Class CalculatedColumnsMain

#Region "Private Members"
    ''' <summary>
    ''' Its Functions collection is the store of calculated functions: it is read to fill the list
    ''' and changed by create, edit and delete.
    ''' </summary>
    Dim m_Report As ValtaTecOlapReport
    Dim m_ReportName As String
    'In most cases pass these by reference
    Dim m_PivotGrid As DevExpress.XtraPivotGrid.PivotGridControl
    ''' <summary>
    ''' Receives LoadFunctionClass calls and is passed to the builder in pivot mode; Nothing in grid
    ''' mode.
    ''' </summary>
    Dim m_PivotReportForm As PivotReportForm
    ''' <summary>
    ''' Grid view whose columns show the calculated values in grid mode; Nothing in pivot mode, and
    ''' handlers only reach the grid branch when m_PivotGrid is Nothing.
    ''' </summary>
    Dim m_Grid As DevExpress.XtraGrid.Views.Grid.GridView
    ''' <summary>
    ''' Receives LoadFunctionClass calls and is passed to the builder in grid mode; Nothing in pivot
    ''' mode.
    ''' </summary>
    Dim m_GridReportForm As GridReportForm
#End Region
    ''' <summary>
    ''' Pivot mode: the grid-view pair is cleared, so every handler takes its pivot branch.
    ''' </summary>
    Public Sub New(ByRef RptForm As PivotReportForm, ByRef pGrid As DevExpress.XtraPivotGrid.PivotGridControl, ByRef Rpt As ValtaTecOlapReport, ByVal ReportName As String)
        MyBase.New()
        InitializeComponent()
        m_Report = Rpt
        m_ReportName = ReportName
        m_PivotGrid = pGrid
        m_PivotReportForm = RptForm
        m_Grid = Nothing
        m_GridReportForm = Nothing
    End Sub
    ''' <summary>
    ''' Grid mode: the pivot pair is cleared, so the handlers' pivot tests fail and the grid
    ''' branches run.
    ''' </summary>
    Public Sub New(ByRef RptForm As GridReportForm, ByRef pGrid As DevExpress.XtraGrid.Views.Grid.GridView, ByRef Rpt As ValtaTecOlapReport, ByVal ReportName As String)
        MyBase.New()
        InitializeComponent()
        m_Report = Rpt
        m_ReportName = ReportName
        m_Grid = pGrid
        m_GridReportForm = RptForm
        m_PivotGrid = Nothing
        m_PivotReportForm = Nothing
    End Sub
    ''' <summary>
    ''' Fills the list when the form is shown, so the check marks match the grid's columns at that
    ''' moment.
    ''' </summary>
    Private Sub CalculatedColumnsMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitList()
    End Sub

    ''' <summary>
    ''' Lists each report function and checks it when the grid has a matching column, e.g. function
    ''' "Margin" is checked only if a field named "bsFnXMargin" exists. With no report or no
    ''' Functions the list is left empty.
    ''' </summary>
    Private Sub InitList()
        Dim Fn As PivotGridFunction
        Dim pField As PivotGridField
        Dim bFound As Boolean = False
        Dim gField As DevExpress.XtraGrid.Columns.GridColumn = Nothing
        ' Cleared first because edit calls this again after a change; without it every item would
        ' appear twice.
        lstCalcs.Items.Clear()
        If m_Report IsNot Nothing Then
            If m_Report.Functions IsNot Nothing Then
                For Each Fn In m_Report.Functions
                    ' Reset for each function so a match for one function is not carried over to
                    ' the next.
                    bFound = False
                    If Not m_PivotGrid Is Nothing Then
                        For Each pField In m_PivotGrid.Fields
                            If pField.FieldName = "bsFnX" & Fn.FunctionName Then
                                bFound = True
                                Exit For
                            End If
                        Next
                    ElseIf Not m_Grid Is Nothing Then
                        For Each gField In m_Grid.Columns
                            If gField.FieldName = "bsFnX" & Fn.FunctionName Then
                                bFound = True
                                Exit For
                            End If
                        Next
                    End If
                    ' InStr returns 0 when the text is absent, so any function whose name contains
                    ' "HiddenSort" anywhere, e.g. "MarginHiddenSort", is kept out of the list.
                    If InStr(Fn.FunctionName, "HiddenSort") = 0 Then
                        If bFound Then
                            'Add to the list
                            lstCalcs.Items.Add(Fn.FunctionName, CheckState.Checked)
                        Else
                            'Add unchecked
                            lstCalcs.Items.Add(Fn.FunctionName, CheckState.Unchecked)
                        End If
                    End If
                Next
            End If
            ' Selects the first item so Edit and Delete have a target without a click.
            If lstCalcs.Items.Count > 0 Then lstCalcs.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Creates a function for whichever grid the form was built with.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        If Not m_PivotGrid Is Nothing Then
            NewPivotGridFunction()
        ElseIf Not m_Grid Is Nothing Then
            NewGridFunction()
        End If
    End Sub
    ''' <summary>
    ''' Asks for a name, opens the builder on a new unbound decimal column, and only on builder OK
    ''' stores the function in the report, adds the column to the grid view and adds a checked list
    ''' item.
    ''' </summary>
    Private Sub NewGridFunction()
        Dim ValidExpressions As System.Collections.ArrayList = New Collections.ArrayList
        Dim NewFunction As PivotGridFunction
        Dim BuildFn As PivotGridFunctionBuilder
        Dim GetName As GetNameForm
        Dim pField As DevExpress.XtraGrid.Columns.GridColumn
        Dim iColIndex As Integer = 0
        Dim sTemp As String = ""
        Dim sExp As String = ""
        Dim cr() As Char = {" "c}

        Try
            'Get a list of valid data fields
            For Each pField In m_Grid.Columns
                ' Columns already holding calculations are left out, so the builder is offered
                ' only source fields to build expressions from.
                If Not pField.FieldName.StartsWith("bsFnX") Then
                    ValidExpressions.Add(pField.FieldName)
                End If
            Next pField
            ' The loop variable is reused to hold the new column.
            pField = Nothing
            GetName = New GetNameForm
            GetName.Setup("Function Name:", "New Function")
            GetName.ShowDialog()
            ' Status is False when the name dialog is cancelled, and then nothing is created.
            If GetName.Status Then
                sTemp = GetName.NewName
                ' Only leading spaces are removed; trailing spaces stay in the name.
                sTemp = sTemp.TrimStart(cr)
                ' An empty name after trimming makes Substring throw, and the Catch below shows
                ' that message instead of creating anything.
                sExp = sTemp.Substring(0, 1)
                ' A leading digit gets an underscore, e.g. "3Q Margin" becomes "_3Q Margin" and
                ' the column "bsFnX_3Q Margin".
                If IsNumeric(sExp) Then
                    sTemp = "_" & sTemp
                End If
                pField = New DevExpress.XtraGrid.Columns.GridColumn
                ' Provisional field name; it is set again from the builder's final FunctionName
                ' once the builder returns OK.
                pField.FieldName = "bsFnX" & sTemp
                ' Shows thousands separators and two decimals, e.g. 1234567.891 displays as
                ' "1,234,567.89" and 0.5 as "0.50".
                pField.DisplayFormat.FormatString = "###,###,##0.00"
                pField.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
                pField.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                ' The caption keeps the text as typed, without the trim or underscore, so it can
                ' differ from the function name.
                pField.Caption = GetName.NewName
                pField.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                ' The builder works against the unsaved column and the report form.
                BuildFn = New PivotGridFunctionBuilder(ValidExpressions, m_GridReportForm, pField)
                BuildFn.FunctionName = sTemp
                BuildFn.LastRuntimeError = ""
                BuildFn.ShowDialog()
                ' On cancel nothing is stored and the new column object is simply dropped; report,
                ' grid and list stay as they were.
                If BuildFn.Status Then
                    ' The list item uses the builder's FunctionName, which may differ from the
                    ' name typed. The column's field name is rebuilt from that FunctionName.
                    NewFunction = New PivotGridFunction(BuildFn.FunctionName, BuildFn.OriginalCode, BuildFn.CleanCode, BuildFn.SummaryType, BuildFn.ReturnType)
                    NewFunction.FormatString = BuildFn.FormatString
                    NewFunction.FunctionType = BuildFn.FunctionType
                    NewFunction.LastRunTimeError = ""
                    m_GridReportForm.LoadFunctionClass(NewFunction)
                    m_Report.Functions.Add(NewFunction)
                    pField.FieldName = "bsFnX" & BuildFn.FunctionName
                    ' Columns.Add returns the new index, which is used to make the column visible
                    ' so it appears in the view.
                    iColIndex = m_Grid.Columns.Add(pField)
                    m_Grid.Columns(iColIndex).Visible = True
                    ' The column is added before the list item, so a check handler that runs for
                    ' this item finds the column and does not add a second one.
                    lstCalcs.Items.Add(BuildFn.FunctionName, CheckState.Checked)
                End If
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as the grid version, but the new field is created in the pivot data area with
    ''' FieldName and UnboundFieldName both set and later renamed together.
    ''' </summary>
    Private Sub NewPivotGridFunction()
        Dim ValidExpressions As System.Collections.ArrayList = New Collections.ArrayList
        Dim NewFunction As PivotGridFunction
        Dim BuildFn As PivotGridFunctionBuilder
        Dim GetName As GetNameForm
        Dim pField As DevExpress.XtraPivotGrid.PivotGridField = Nothing
        Dim sTemp As String = ""
        Dim sExp As String = ""
        Dim cr() As Char = {" "c}

        Try
            'Get a list of valid data fields
            For Each pField In m_PivotGrid.Fields
                ' Existing calculated fields are excluded so the builder is offered only source
                ' fields.
                If Not pField.FieldName.StartsWith("bsFnX") Then
                    ValidExpressions.Add(pField.FieldName)
                End If
            Next pField
            pField = Nothing
            GetName = New GetNameForm
            GetName.Setup("Function Name:", "New Function")
            GetName.ShowDialog()
            If GetName.Status Then
                sTemp = GetName.NewName
                sTemp = sTemp.TrimStart(cr)
                ' An empty name after trimming makes Substring throw; the Catch reports it and
                ' nothing is created.
                sExp = sTemp.Substring(0, 1)
                If IsNumeric(sExp) Then
                    sTemp = "_" & sTemp
                End If
                ' Placed in the data area with a Sum summary, so values are totalled per cell.
                pField = New PivotGridField("bsFnX" & sTemp, PivotArea.DataArea)
                pField.CellFormat.FormatString = "###,###,##0.00"
                pField.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                pField.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                pField.Caption = GetName.NewName
                ' UnboundFieldName is kept equal to FieldName here and when the name is finalised
                ' after the builder returns.
                pField.UnboundFieldName = "bsFnX" & sTemp
                pField.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                BuildFn = New PivotGridFunctionBuilder(ValidExpressions, m_PivotReportForm, pField)
                BuildFn.FunctionName = sTemp
                BuildFn.LastRuntimeError = ""
                BuildFn.ShowDialog()
                ' Cancelling the builder leaves the report, pivot grid and list untouched.
                If BuildFn.Status Then
                    NewFunction = New PivotGridFunction(BuildFn.FunctionName, BuildFn.OriginalCode, BuildFn.CleanCode, BuildFn.SummaryType, BuildFn.ReturnType)
                    NewFunction.FormatString = BuildFn.FormatString
                    NewFunction.FunctionType = BuildFn.FunctionType
                    NewFunction.LastRunTimeError = ""
                    m_PivotReportForm.LoadFunctionClass(NewFunction)
                    m_Report.Functions.Add(NewFunction)
                    pField.FieldName = "bsFnX" & BuildFn.FunctionName
                    pField.UnboundFieldName = "bsFnX" & BuildFn.FunctionName
                    ' The field is added before the list item, so a check handler for this item
                    ' finds it and adds no duplicate.
                    m_PivotGrid.Fields.Add(pField)
                    lstCalcs.Items.Add(BuildFn.FunctionName, CheckState.Checked)
                End If
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Passes the selected list text, which is the function name, to the edit routine for the
    ''' current mode; with no selection nothing happens.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Dim pField As PivotGridField
        Dim bFound As Boolean = False
        pField = Nothing
        Dim FunctionName As String = ""

        Try
            If m_Report IsNot Nothing Then
                If m_Report.Functions IsNot Nothing Then
                    If lstCalcs.SelectedItem IsNot Nothing Then
                        FunctionName = lstCalcs.SelectedItem.ToString
                        If Not m_PivotGrid Is Nothing Then
                            EditExistingPivotFunction(FunctionName)
                        ElseIf Not m_Grid Is Nothing Then
                            EditExistingGridFunction(FunctionName)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Opens the builder on an existing function, copies the results back into the same
    ''' PivotGridFunction, renames its column if the name changed, reloads it into the report form
    ''' and rebuilds the list. Public, so a caller can edit by name without using the list.
    ''' </summary>
    Public Sub EditExistingGridFunction(ByVal FunctionName As String)
        Dim ValidExpressions As System.Collections.ArrayList = New Collections.ArrayList
        Dim pField As DevExpress.XtraGrid.Columns.GridColumn
        Dim cFunction As PivotGridFunction
        Dim bFound As Boolean = False
        pField = Nothing

        For Each pField In m_Grid.Columns
            ' Calculated columns are excluded so only source fields are offered as expressions.
            If Not pField.FieldName.StartsWith("bsFnX") Then
                ValidExpressions.Add(pField.FieldName)
            End If
        Next pField
        pField = Nothing
        If m_Report IsNot Nothing Then
            If m_Report.Functions IsNot Nothing Then
                bFound = False
                ' Finds the column showing this function, if any.
                For Each pField In m_Grid.Columns
                    If pField.FieldName = "bsFnX" & FunctionName Then
                        bFound = True
                        Exit For
                    End If
                Next pField
            End If
        End If
        ' A function may be stored under its plain name or its prefixed name, so "Margin" is
        ' looked up first and "bsFnXMargin" second.
        Try
            'Try the new way first
            cFunction = m_Report.Functions.ItemData(FunctionName)
            If cFunction Is Nothing Then
                'Try the old way
                cFunction = m_Report.Functions.ItemData("bsFnX" & FunctionName)
            End If
            ' An unknown name does nothing and shows no message.
            If cFunction IsNot Nothing Then
                ' After a For Each ends without a match, pField still holds the last column, so it
                ' is cleared to keep an unrelated column away from the builder.
                If Not bFound Then pField = Nothing
                Dim BuildFn As PivotGridFunctionBuilder = New PivotGridFunctionBuilder(ValidExpressions, m_GridReportForm, pField)
                BuildFn.FunctionName = FunctionName
                BuildFn.OriginalCode = cFunction.OriginalCode
                BuildFn.CleanCode = cFunction.CleanCode
                BuildFn.SummaryType = cFunction.SummaryType
                BuildFn.ReturnType = cFunction.ReturnType
                BuildFn.FunctionType = cFunction.FunctionType
                BuildFn.LastRuntimeError = cFunction.LastRunTimeError
                ' The stored format string is passed only when there is no column; otherwise the
                ' builder gets the column itself.
                If pField Is Nothing Then
                    BuildFn.FormatString = cFunction.FormatString
                End If
                BuildFn.ShowDialog()
                ' Cancel leaves the function, column and list unchanged.
                If BuildFn.Status Then
                    'See if the name changed.  If it did we need to update the function name
                    If BuildFn.OriginalFunctionName <> BuildFn.FunctionName Then
                        ' A rename only changes the column when one was found; its caption is set
                        ' to the new name too.
                        If bFound Then
                            If pField IsNot Nothing Then
                                pField.FieldName = "bsFnX" & BuildFn.FunctionName
                                pField.Caption = BuildFn.FunctionName
                            End If
                        End If
                    End If
                    cFunction.OriginalCode = BuildFn.OriginalCode
                    cFunction.CleanCode = BuildFn.CleanCode
                    cFunction.SummaryType = BuildFn.SummaryType
                    cFunction.ReturnType = BuildFn.ReturnType
                    cFunction.FunctionType = BuildFn.FunctionType
                    cFunction.FormatString = BuildFn.FormatString
                    ' Called with both the old and new name while cFunction.FunctionName still
                    ' holds its earlier value; the new name is assigned only afterwards.
                    m_Report.Functions.AddOrUpdateFunction(BuildFn.OriginalFunctionName, BuildFn.FunctionName, cFunction)
                    cFunction.FunctionName = BuildFn.FunctionName
                    ' The old runtime error is cleared, since the code has been replaced.
                    cFunction.LastRunTimeError = ""
                    m_GridReportForm.LoadFunctionClass(cFunction)
                    ' Refreshes the data so the column is recalculated with the new code.
                    m_Grid.RefreshData()
                    ' Rebuilds the list so a renamed item and its check state show; the selection
                    ' returns to the first item.
                    InitList()
                End If
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Pivot version of the edit: the same lookup and copy-back, but a rename updates the field's
    ''' UnboundFieldName as well as FieldName and Caption.
    ''' </summary>
    Public Sub EditExistingPivotFunction(ByVal FunctionName As String)
        Dim ValidExpressions As System.Collections.ArrayList = New Collections.ArrayList
        Dim pField As PivotGridField
        Dim cFunction As PivotGridFunction
        Dim bFound As Boolean = False
        pField = Nothing

        For Each pField In m_PivotGrid.Fields
            ' Calculated fields are excluded so only source fields are offered as expressions.
            If Not pField.FieldName.StartsWith("bsFnX") Then
                ValidExpressions.Add(pField.FieldName)
            End If
        Next pField
        pField = Nothing
        If m_Report IsNot Nothing Then
            If m_Report.Functions IsNot Nothing Then
                bFound = False
                For Each pField In m_PivotGrid.Fields
                    If pField.FieldName = "bsFnX" & FunctionName Then
                        bFound = True
                        Exit For
                    End If
                Next pField
            End If
        End If
        Try
            'Try the new way first
            cFunction = m_Report.Functions.ItemData(FunctionName)
            If cFunction Is Nothing Then
                'Try the old way
                cFunction = m_Report.Functions.ItemData("bsFnX" & FunctionName)
            End If
            If cFunction IsNot Nothing Then
                ' An unmatched For Each leaves pField on the last field, so it is cleared here.
                If Not bFound Then pField = Nothing
                Dim BuildFn As PivotGridFunctionBuilder = New PivotGridFunctionBuilder(ValidExpressions, m_PivotReportForm, pField)
                BuildFn.FunctionName = FunctionName
                BuildFn.OriginalCode = cFunction.OriginalCode
                BuildFn.CleanCode = cFunction.CleanCode
                BuildFn.SummaryType = cFunction.SummaryType
                BuildFn.ReturnType = cFunction.ReturnType
                BuildFn.FunctionType = cFunction.FunctionType
                BuildFn.LastRuntimeError = cFunction.LastRunTimeError
                ' The stored format string is passed only when there is no field.
                If pField Is Nothing Then
                    BuildFn.FormatString = cFunction.FormatString
                End If
                BuildFn.ShowDialog()
                If BuildFn.Status Then
                    'See if the name changed.  If it did we need to update the function name
                    If BuildFn.OriginalFunctionName <> BuildFn.FunctionName Then
                        If bFound Then
                            If pField IsNot Nothing Then
                                ' UnboundFieldName and FieldName are renamed together so the field
                                ' stays bound to the renamed function.
                                pField.UnboundFieldName = "bsFnX" & BuildFn.FunctionName
                                pField.FieldName = "bsFnX" & BuildFn.FunctionName
                                pField.Caption = BuildFn.FunctionName
                            End If
                        End If
                    End If
                    cFunction.OriginalCode = BuildFn.OriginalCode
                    cFunction.CleanCode = BuildFn.CleanCode
                    cFunction.SummaryType = BuildFn.SummaryType
                    cFunction.ReturnType = BuildFn.ReturnType
                    cFunction.FunctionType = BuildFn.FunctionType
                    cFunction.FormatString = BuildFn.FormatString
                    ' Uses the old and new name before cFunction.FunctionName is updated on the
                    ' next line.
                    m_Report.Functions.AddOrUpdateFunction(BuildFn.OriginalFunctionName, BuildFn.FunctionName, cFunction)
                    cFunction.FunctionName = BuildFn.FunctionName
                    cFunction.LastRunTimeError = ""
                    m_PivotReportForm.LoadFunctionClass(cFunction)
                    ' Recalculates the pivot grid with the new code before the list is rebuilt.
                    m_PivotGrid.RefreshData()
                    InitList()
                End If
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the selected function for whichever grid the form was built with.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If m_PivotGrid IsNot Nothing Then
            DeletePivotFunction()
        ElseIf m_Grid IsNot Nothing Then
            DeleteGridFunction()
        End If
    End Sub
    ''' <summary>
    ''' After a Yes answer, removes the selected function from the report and then removes its
    ''' column, if one matches, and its list item.
    ''' </summary>
    Private Sub DeleteGridFunction()
        Dim sMsg As String = ""
        Dim cFunction As PivotGridFunction
        Dim pField As DevExpress.XtraGrid.Columns.GridColumn
        Dim bFound As Boolean = False
        pField = Nothing
        Dim sCalc As String = ""
        Dim CR As String = Chr(13) & Chr(10)
        Dim idx As Integer = -1

        Try
            If m_Report IsNot Nothing Then
                If m_Report.Functions IsNot Nothing AndAlso lstCalcs.SelectedItem IsNot Nothing Then
                    sCalc = lstCalcs.SelectedItem.ToString
                    ' The index is taken now so the same item is removed after the prompt.
                    idx = lstCalcs.SelectedIndex
                    bFound = False
                    For Each pField In m_Grid.Columns
                        If pField.FieldName = "bsFnX" & sCalc Then
                            bFound = True
                            Exit For
                        End If
                    Next pField
                    ' After a For Each without a match pField holds the last column, so the prompt
                    ' appears whenever the grid has any column; bFound alone decides whether a
                    ' column is removed. With no columns nothing happens.
                    If pField IsNot Nothing Then
                        sMsg = "Delete """ & sCalc & """?" & CR & CR
                        sMsg = sMsg & "NOTE: This operation will remove this calculation from the Workbook, "
                        sMsg = sMsg & "which means it will disappear from ALL of the reports" & CR & CR
                        sMsg = sMsg & "Proceed?"
                        ' Only Yes proceeds; any other answer leaves everything unchanged.
                        If bsMessageBox(sMsg, bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Delete") = bsMsgBox.ReturnValues.YesBtnPressed Then
                            ' Lookup or removal failures are swallowed here, so the column and
                            ' list item are still removed.
                            Try
                                'See if it's the new way
                                cFunction = m_Report.Functions.ItemData(sCalc)
                                If cFunction Is Nothing Then
                                    'Try the old way
                                    cFunction = m_Report.Functions.ItemData("bsFnX" & sCalc)
                                End If
                                If cFunction IsNot Nothing Then
                                    m_Report.Functions.Remove(cFunction)
                                End If
                            Catch ex As Exception

                            End Try
                            ' Only a matching column is removed; the last column left in pField by
                            ' an unmatched loop is not touched.
                            If bFound Then m_Grid.Columns.Remove(pField)
                            ' Removes the item by the index taken before the prompt.
                            If idx >= 0 Then lstCalcs.Items.Remove(lstCalcs.Items(idx))
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Pivot version of the delete, with the same prompt and the same order of removal.
    ''' </summary>
    Private Sub DeletePivotFunction()
        Dim sMsg As String = ""
        Dim cFunction As PivotGridFunction
        Dim pField As PivotGridField
        Dim bFound As Boolean = False
        pField = Nothing
        Dim sCalc As String = ""
        Dim CR As String = Chr(13) & Chr(10)
        Dim idx As Integer = -1

        Try
            If m_Report IsNot Nothing Then
                If m_Report.Functions IsNot Nothing AndAlso lstCalcs.SelectedItem IsNot Nothing Then
                    sCalc = lstCalcs.SelectedItem.ToString
                    idx = lstCalcs.SelectedIndex
                    bFound = False
                    For Each pField In m_PivotGrid.Fields
                        If pField.FieldName = "bsFnX" & sCalc Then
                            bFound = True
                            Exit For
                        End If
                    Next pField
                    ' After an unmatched loop pField holds the last field, so the prompt appears
                    ' whenever the pivot grid has any field.
                    If pField IsNot Nothing Then
                        sMsg = "Delete """ & sCalc & """?" & CR & CR
                        sMsg = sMsg & "NOTE: This operation will remove this calculation from the Workbook, "
                        sMsg = sMsg & "which means it will disappear from ALL of the reports" & CR & CR
                        sMsg = sMsg & "Proceed?"
                        If bsMessageBox(sMsg, bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Delete") = bsMsgBox.ReturnValues.YesBtnPressed Then
                            ' Failures while finding or removing the function are swallowed, so
                            ' the field and list item are still removed.
                            Try
                                'See if it's the new way
                                cFunction = m_Report.Functions.ItemData(sCalc)
                                If cFunction Is Nothing Then
                                    'Try the old way
                                    cFunction = m_Report.Functions.ItemData("bsFnX" & sCalc)
                                End If
                                If cFunction IsNot Nothing Then
                                    m_Report.Functions.Remove(cFunction)
                                End If
                            Catch ex As Exception

                            End Try
                            ' Only a field whose name matched is removed.
                            If bFound Then m_PivotGrid.Fields.Remove(pField)
                            ' Removes the item by the index taken before the prompt.
                            If idx >= 0 Then lstCalcs.Items.Remove(lstCalcs.Items(idx))
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Closes without a save step; every change was already applied to the grid and report when it
    ''' was made.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' e.State is the item's new check state; the handler for the current mode adds or removes the
    ''' column to match it.
    ''' </summary>
    Private Sub lstCalcs_ItemCheck(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles lstCalcs.ItemCheck
        If m_PivotGrid IsNot Nothing Then
            CalcCheckPivotGrid(e.Index, e.State)
        ElseIf m_Grid IsNot Nothing Then
            CalcCheckGrid(e.Index, e.State)
        End If
    End Sub
    ''' <summary>
    ''' Checking adds a default calculated column if none exists; any other state removes the
    ''' matching column. The function in the report is never changed here.
    ''' </summary>
    Private Sub CalcCheckGrid(ByVal Index As Integer, ByVal State As CheckState)
        Dim pField As DevExpress.XtraGrid.Columns.GridColumn = Nothing
        Dim sCalc As String = ""
        Dim bFound As Boolean = False
        Dim cField As DevExpress.XtraGrid.Columns.GridColumn = Nothing
        Dim idx As Integer = 0

        If m_Report IsNot Nothing Then
            If m_Report.Functions IsNot Nothing Then
                ' The name is read only when the report and its Functions exist; otherwise sCalc
                ' stays empty and bFound stays False.
                sCalc = lstCalcs.Items(Index).Value.ToString
                bFound = False
                For Each pField In m_Grid.Columns
                    If pField.FieldName = "bsFnX" & sCalc Then
                        bFound = True
                        Exit For
                    End If
                Next pField
            End If
        End If
        ' Any state other than Checked falls to the removal branch.
        If State = CheckState.Checked Then
            Try
                If Not bFound Then
                    ' Uses the same defaults as a new column, but the caption is the function name
                    ' rather than the name typed when it was created.
                    cField = New DevExpress.XtraGrid.Columns.GridColumn
                    cField.FieldName = "bsFnX" & sCalc
                    cField.DisplayFormat.FormatString = "###,###,##0.00"
                    cField.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
                    cField.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                    cField.Caption = sCalc
                    cField.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                    idx = m_Grid.Columns.Add(cField)
                    ' Made visible so the restored column appears in the view.
                    m_Grid.Columns(idx).Visible = True
                End If
            Catch ex As Exception
                bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Critical, "Error")
            End Try
        Else
            Try
                ' Removes only a column whose name matched; an unmatched loop leaves bFound False.
                If bFound Then
                    If pField IsNot Nothing Then
                        m_Grid.Columns.Remove(pField)
                    End If
                End If
            Catch ex As Exception
                bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Critical, "Error")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Pivot version: checking adds a data-area field with a Sum summary if it is missing, and any
    ''' other state removes the matching field.
    ''' </summary>
    Private Sub CalcCheckPivotGrid(ByVal Index As Integer, ByVal State As CheckState)
        Dim pField As PivotGridField = Nothing
        Dim sCalc As String = ""
        Dim bFound As Boolean = False
        Dim cField As PivotGridField = Nothing

        If m_Report IsNot Nothing Then
            If m_Report.Functions IsNot Nothing Then
                ' Read only when the report and its Functions exist; otherwise sCalc stays empty.
                sCalc = lstCalcs.Items(Index).Value.ToString
                bFound = False
                For Each pField In m_PivotGrid.Fields
                    If pField.FieldName = "bsFnX" & sCalc Then
                        bFound = True
                        Exit For
                    End If
                Next pField
            End If
        End If
        If State = CheckState.Checked Then
            Try
                If Not bFound Then
                    ' The FieldName and UnboundFieldName are set to the same "bsFnX" name, so the
                    ' field shows this function's values.
                    cField = New PivotGridField("bsFnX" & sCalc, PivotArea.DataArea)
                    cField.CellFormat.FormatString = "###,###,##0.00"
                    cField.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                    cField.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                    cField.Caption = sCalc
                    cField.UnboundFieldName = "bsFnX" & sCalc
                    cField.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                    m_PivotGrid.Fields.Add(cField)
                End If
            Catch ex As Exception
                bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Critical, "Error")
            End Try
        Else
            Try
                ' Removes only a field whose name matched this function.
                If bFound Then
                    If pField IsNot Nothing Then
                        m_PivotGrid.Fields.Remove(pField)
                    End If
                End If
            Catch ex As Exception
                bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Critical, "Error")
            End Try
        End If
    End Sub
End Class
