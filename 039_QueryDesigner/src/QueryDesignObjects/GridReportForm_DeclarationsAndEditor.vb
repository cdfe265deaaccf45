' Part of GridReportForm that declares its nested enums and event handler delegate types, plus
' several handlers that read and write the report held in m_Report.
' BuildFieldAttributesForGridToOlap walks every view tab and snapshots GridView1's column layout
' for each tab into ConversionAttributes. Selecting cells in cell-select mode updates a status
' caption with their sum, average and count. The run-mode combo is filled from the RunModeOptions
' string, and its choice is written back to m_Report.QueryExecutionType. The editor button creates
' or reuses a GenericEditorRuntime cached in m_EditorRuntime.
Imports QueryDesigner.Base
Imports QueryDesigner.Enums
Imports QueryDesigner.Documents
Imports System.Runtime.InteropServices
Imports CyroVia
Imports QueryDesigner.Grid
Imports QueryDesigner.QueryDesignObjects
Imports QueryDesigner.olap

Namespace QueryDesignObjects
Partial Public Class GridReportForm
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Fields"

#End Region

#Region "Enums"

    Enum ChartDateMeasurements
        Daily
        Weekly
        Monthly
        Quarterly
        Yearly
    End Enum

    Enum ScopeTypes
        Enterprise
        EnterpriseLocal
        LocalOnly
    End Enum

    Enum OpenTypes
        NewReport
        ExistingReport
    End Enum

#End Region

#Region "Delegates"

    ''' <summary>
    ''' Handler signatures for this form's events; ReloadForecast carries both the requested and the
    ''' current show-in value.
    ''' </summary>
    Public Delegate Sub ReloadForecastEventHandler(ByVal sender As GridReportForm, ByVal NewShowIn As String, ByVal CurrentShowIn As String)
    Public Delegate Sub RunForecastWizardEventHandler(ByVal sender As GridReportForm)
    Public Delegate Sub RunWorkbookEventEventHandler(ByVal pr As Object)
    Public Delegate Sub SaveEventEventHandler(ByVal pr As Object)
    Public Delegate Sub SyncReportInfoEventHandler(ByVal sender As Object, ByVal rpts As System.Collections.ArrayList, ByVal SelectedReport As Integer)
    Public Delegate Sub UpdateMainStatusEventHandler(ByVal msg As String, ByVal PercentComplete As Integer)
    Public Delegate Sub UpdateRunningIconsEventHandler(ByVal sender As Object, ByVal IsRunning As Boolean, ByVal ShowStopButton As Boolean)
    Public Delegate Sub UpdateScheduledIconEventHandler(ByVal IsScheduled As Boolean)
    Public Delegate Sub UpdateWorkbookInfoTreeEventHandler(ByVal sender As Object, ByVal rptInfo As WorkbookInfo)

#End Region

#Region "Conversion Field Functions"

    Public Function BuildFieldAttributesForGridToOlap() As ConversionAttributes
        Dim Column As DevExpress.XtraGrid.Columns.GridColumn
        Dim Field As ConversionField = Nothing
        Dim i As Integer = 0
        Dim Report As ConversionReport = Nothing
        Dim page As DevExpress.XtraTab.XtraTabPage
        Dim retAttrs As ConversionAttributes = Nothing

        Field = Nothing
        i = 0
        retAttrs = New ConversionAttributes
        ' Each tab is made the selected page and pending messages are processed with DoEvents
        ' before GridView1 is read, so each report's fields come from the view shown for that tab.
        ' As a side effect, the last tab is left selected.
        For Each page In ViewTabs.TabPages
            ViewTabs.SelectedTabPage = page
            Application.DoEvents()
            i = 0
            Report = New ConversionReport
            Report.TabIndex = ViewTabs.TabPages.IndexOf(page)
            For Each Column In GridView1.Columns
                Field = New ConversionField
                Field.FieldName = Column.FieldName
                Field.Caption = Column.Caption
                Field.FormatString = Column.DisplayFormat.FormatString
                Field.FormatType = Column.DisplayFormat.FormatType
                Field.IsVisible = Column.Visible
                ' VisibleIndex is the column's position in the Columns collection, counting hidden
                ' columns and restarting at 0 for each tab, not the grid's own visible order. For
                ' example, columns A, hidden B and C get 0, 1 and 2.
                Field.VisibleIndex = i
                i += 1
                Report.Fields.Add(Field)
            Next
            retAttrs.Reports.Add(Report)
        Next
        Return retAttrs
    End Function

#End Region

#Region " Grid Report/Views Control Commands "

    Private Sub GridView1_SelectionChanged(ByVal sender As System.Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles GridView1.SelectionChanged
        Dim msg As String = ""

        ' Any exception, such as a selected cell whose value cannot convert to Decimal, is
        ' swallowed and leaves the caption showing its previous text.
        Try
            ' Show the complete summation string.
            msg = GetSummationText(GridView1)
            lblSummation.Caption = msg
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns an empty string unless the view is in cell-select mode. Each selected cell's value
    ''' is converted to Decimal and summed, and the average is taken only when at least one cell is
    ''' selected. Example: cells 10, 20 and 30.5 give "Sum = 60.50     Average = 20.17     Count =
    ''' 3".
    ''' </summary>
    Private Function GetSummationText(ByVal view As DevExpress.XtraGrid.Views.Grid.GridView) As String
        Dim dblAvg As Decimal
        Dim dblCnt As Decimal
        Dim dblSum As Decimal
        Dim ret As String
        Dim dblVal As Decimal

        dblSum = 0D
        dblCnt = 0D
        dblAvg = 0D
        ret = ""
        dblVal = 0D

        If view.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CellSelect Then
            Dim gc As DevExpress.XtraGrid.Views.Base.GridCell
            For Each gc In view.GetSelectedCells
                dblVal = view.GetRowCellValue(gc.RowHandle, gc.Column)
                dblSum = dblSum + dblVal
                dblCnt = dblCnt + 1
            Next

            If dblCnt > 0D Then
                dblAvg = dblSum / dblCnt
            End If

            ret = "Sum = " + Format(dblSum, "###,###,##0.00") & "     " & _
                    "Average = " + Format(dblAvg, "###,###,##0.00") & "     " & _
                    "Count = " + Format(dblCnt, "###,###,##0")
        End If

        Return ret
    End Function

#End Region

#Region " Runmodes Control Commands "

    Private Sub repRunModesEdit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles repRunModesEdit.SelectedIndexChanged
        ' The selected text decides the mode; text matching none of the three labels maps to
        ' EnterpriseWithCache, the same as "Run & Save Cube".
        Dim myStr As String = CType(sender, DevExpress.XtraEditors.ComboBoxEdit).Text
        If myStr = "Run Direct" Then
            m_Report.QueryExecutionType = ValtaTecOlapReport.QueryExecutionTypes.EnterpriseLocal
        ElseIf myStr = "Run via Web Service" Then
            m_Report.QueryExecutionType = ValtaTecOlapReport.QueryExecutionTypes.EnterpriseViaWebService
        ElseIf myStr = "Run & Save Cube" Then
            m_Report.QueryExecutionType = ValtaTecOlapReport.QueryExecutionTypes.EnterpriseWithCache
        Else
            m_Report.QueryExecutionType = ValtaTecOlapReport.QueryExecutionTypes.EnterpriseWithCache
        End If
    End Sub

    ''' <summary>
    ''' RunModeOptions is searched for each label as a substring, and items are added in a fixed
    ''' order. "Run &amp; Save Cube" is added when none match, so the list is never empty.
    ''' </summary>
    Public Sub LoadRunModeCombo()
        repRunModesEdit.Items.Clear()
        If InStr(RunModeOptions, "Run Direct") > 0 Then repRunModesEdit.Items.Add("Run Direct")
        If InStr(RunModeOptions, "Run via Web Service") > 0 Then repRunModesEdit.Items.Add("Run via Web Service")
        If InStr(RunModeOptions, "Run & Save Cube") > 0 Then repRunModesEdit.Items.Add("Run & Save Cube")
        If repRunModesEdit.Items.Count = 0 Then repRunModesEdit.Items.Add("Run & Save Cube")

        ' The current QueryExecutionType picks the displayed choice, falling back to "Run & Save
        ' Cube" when its own label is not in RunModeOptions. For example, EnterpriseLocal with
        ' "Run Direct" offered shows "Run Direct".
        Select Case m_Report.QueryExecutionType
            Case ValtaTecOlapReport.QueryExecutionTypes.EnterpriseWithCache
                cboRunModes.EditValue = "Run & Save Cube"

            Case ValtaTecOlapReport.QueryExecutionTypes.EnterpriseLocal
                If InStr(RunModeOptions, "Run Direct") > 0 Then
                    cboRunModes.EditValue = "Run Direct"
                Else
                    cboRunModes.EditValue = "Run & Save Cube"
                End If

            Case ValtaTecOlapReport.QueryExecutionTypes.EnterpriseViaWebService
                If InStr(RunModeOptions, "Run via Web Service") > 0 Then
                    cboRunModes.EditValue = "Run via Web Service"
                Else
                    cboRunModes.EditValue = "Run & Save Cube"
                End If

            Case Else
                cboRunModes.EditValue = "Run & Save Cube"
        End Select
    End Sub

#End Region

#Region "Advanced Editor"

    Private Sub btnShowEditor_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowEditor.ItemClick
        Try
            If Me.m_Report.EditorEnabled Then
                ' Only Ctrl alone counts, since ModifierKeys must equal Keys.Control exactly. It
                ' cleans up the cached runtime, so a new one is built with the report's current
                ' editor id, service settings and user.
                If System.Windows.Forms.Control.ModifierKeys = Keys.Control AndAlso Not (m_EditorRuntime Is Nothing) Then
                    m_EditorRuntime.Cleanup()
                    m_EditorRuntime = Nothing
                End If

                If m_EditorRuntime Is Nothing Then
                    m_EditorRuntime = New GenericEditorRuntime(m_Report.EditorId, m_Report.DatasetManager.WebServiceURL, m_Report.DatasetManager.AppSeparator, m_Report.DatasetManager.Timeout)
                    ' DoCleanUpOnClose is turned off, and the instance stays in m_EditorRuntime,
                    ' so later clicks without Ctrl call ShowEditor on it instead of creating
                    ' another.
                    m_EditorRuntime.DoCleanUpOnClose = False
                    m_EditorRuntime.UserId = m_Report.CurrentUserId
                    m_EditorRuntime.UserName = m_Report.CurrentUserName
                    m_EditorRuntime.ShowEditor()
                Else
                    m_EditorRuntime.ShowEditor()
                End If
            End If
        Catch ex As Exception
            ' Failures from building or showing the editor are reported in a message box rather
            ' than propagated.
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try
    End Sub

#End Region

End Class
End Namespace
