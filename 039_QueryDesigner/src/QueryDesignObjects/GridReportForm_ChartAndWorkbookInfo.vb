Imports QueryDesigner.QueryDesignObjects
Imports System.Windows.Forms
Imports System.Xml
Imports System.Data
Imports System.Data.OleDb
Imports DevExpress.XtraCharts
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Imports ICSharpCode
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip

Imports DorbeTo
Imports System.IO
Imports System.Math
Imports System.Threading
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D

Imports QueryDesigner.QueryDesignObjects.Commands
Imports System.Drawing
Imports System.Configuration
Imports NorteVo


Namespace QueryDesignObjects
Partial Public Class GridReportForm
    Inherits DevExpress.XtraEditors.XtraForm


    'April22,2012 for 4224


    'this flag, when set to True, blocks any charting from being shown...it is used
    'for the new fiscal year-to-date ahs output types where we make multiple reports and
    'we don't want the user to have to look at the same charts over and over (similar to what was stated for the
    'cover and TOC...no data so don't charts etc...)


    '...called when the chart is locked or not
    Private Sub UnlockChart()

        Try

            'fill in from current view
            Me.Chart.SeriesDataMember = "Series"
            Me.Chart.SeriesTemplate.ArgumentDataMember = "Arguments"
            Me.Chart.SeriesTemplate.ValueDataMembers.AddRange(New String() {"Values"})

            Me.Chart.SeriesTemplate.Label.ResolveOverlappingMode = ResolveOverlappingMode.JustifyAroundPoint
            Me.Chart.SeriesTemplate.Label.ResolveOverlappingMinIndent = 5


        Catch ex As Exception
        End Try

    End Sub

    '...used to configure a chart based on the view
    Public Sub SetChartLineMarker(ByVal v As QueryDesigner.Documents.BlueSkyOlapReportView)
        ChartViewOptions.ApplyLineMarker(Me.Chart, v)
    End Sub

    ''' <summary>
    ''' Applies the transparency stored on the named view to the chart and shows it on the
    ''' transparency slider. An unknown view name changes nothing.
    ''' </summary>
    Public Sub SetChartTransparency(ByVal ViewName As String)
        Dim v As QueryDesigner.Documents.BlueSkyOlapReportView = m_Report.Views.ItemData(ViewName)
        If v Is Nothing Then Exit Sub
        ChartViewOptions.ApplyTransparency(Me.Chart, v.LastChartTransparency)
        tbChartTransparency.EditValue = v.LastChartTransparency
    End Sub

    ''' <summary>
    ''' The transparency slider: the new value is kept on the current view and shown on the chart
    ''' at once.
    ''' </summary>
    Private Sub RepositoryItemTrackBar2_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles RepositoryItemTrackBar2.EditValueChanging
        If ViewTabs.SelectedTabPage Is Nothing Then Exit Sub
        Dim v As QueryDesigner.Documents.BlueSkyOlapReportView = m_Report.Views.ItemData(ViewTabs.SelectedTabPage.Text)
        If v Is Nothing Then Exit Sub
        v.LastChartTransparency = CInt(e.NewValue)
        ChartViewOptions.ApplyTransparency(Me.Chart, v.LastChartTransparency)
    End Sub

    ''' <summary>
    ''' Returns at once with no effect. ShowChart (for locked views) and HideChart both still call
    ''' it, so anything added here runs on both paths.
    ''' </summary>
    Private Sub LockChart(ByVal v As QueryDesigner.Documents.BlueSkyOlapReportView, ByVal Update As Boolean, ByVal CalledFrom As String)

        '...off in .Net
        Return

    End Sub

    Private Sub ShowChart(ByVal v As QueryDesigner.Documents.BlueSkyOlapReportView, ByVal Update As Boolean, ByVal CalledFrom As String)

        Try

            ' The form-wide hide flag overrides every per-view setting.
            If m_HideAllChartingFlag = True Then
                HideChart(v, Update, CalledFrom)
                Return
            End If

            Me.SplitterControl1.Visible = True
            Me.SplitterControl1.Enabled = True
            ' Heights under 30 are replaced with 300 and written back to the view. HideChart and
            ' TurnOffChart set the height to 0, and Chart_Resize stores that 0 in the view, so a
            ' hidden chart reopens at 300 rather than at 0 (for example 0 or 29 becomes 300, while
            ' 30 is kept).
            If v.cChartHeight < 30 Then
                v.cChartHeight = 300
            End If
            Me.Chart.Height = v.cChartHeight

            '...if set to lock
            If v.cChartLockChart = True Then

                LockChart(v, Update, CalledFrom)

            Else

                UnlockChart()
            End If
            Return

        Catch ex As Exception

        End Try

    End Sub

    Private Sub HideChart(ByVal v As QueryDesigner.Documents.BlueSkyOlapReportView, ByVal Update As Boolean, ByVal CalledFrom As String)

        Try

            Me.Chart.Height = 0
            Me.SplitterControl1.Enabled = False
            Me.SplitterControl1.Visible = False
            LockChart(v, Update, CalledFrom)

        Catch ex As Exception

        End Try

    End Sub

    Public Sub TurnOffChart()

        Try

            If m_Report IsNot Nothing Then
                If m_Report.Views IsNot Nothing Then
                    If m_Report.Views(0) IsNot Nothing Then
                        ' Only the first view is flagged, whichever view is current. An empty
                        ' Views collection throws here and the catch skips the height and splitter
                        ' changes.
                        m_Report.Views(0).HideChart = True
                    End If
                End If
            End If

            ' Setting the height to 0 fires Chart_Resize, which stores 0 in the current view's
            ' cChartHeight.
            Me.Chart.Height = 0
            Me.SplitterControl1.Enabled = False
            Me.SplitterControl1.Visible = False

        Catch ex As Exception

        End Try

    End Sub

    Private Sub SelectCells(ByVal p() As Point)

        'to be well suited for vbnet grid control


    End Sub

    Private Function GetCellSelection() As Point()

        'to be well suited for vbnet grid control
        Dim cells() As Point = Nothing
        Return cells

    End Function

    Private Sub SetLastChartType(ByVal ViewName As String)

        Try

            ' ItemData returns Nothing for an unknown view name, in which case nothing changes.
            Dim v As QueryDesigner.Documents.BlueSkyOlapReportView = m_Report.Views.ItemData(ViewName)
            If v Is Nothing Then Exit Sub

            '...must test for old datafiles
            If m_Report.Views.ItemData(ViewName).LastChartType Is Nothing Then
                m_Report.Views.ItemData(ViewName).LastChartType = "Bar"
            End If
            If m_Report.Views.ItemData(ViewName).LastChartType.Trim = "" Then
                m_Report.Views.ItemData(ViewName).LastChartType = "Bar"
            End If
            ' The height is restored only when charting is not globally hidden and the view's
            ' HideChart is False. Otherwise the current height is kept. The inner Try keeps a
            ' failure here from skipping the chart type below.
            Try
                '...April 3,2007 do not enable if turned off
                If Me.m_HideAllChartingFlag = False Then
                    If m_Report.Views.ItemData(ViewName).HideChart = False Then
                        Me.Chart.Height = m_Report.Views.ItemData(ViewName).cChartHeight
                    Else
                    End If
                End If
            Catch ex As Exception

            End Try

            ' Names are accepted both with and without spaces, for example "Step Line" and
            ' "StepLine". Anything else falls back to Bar.
            Select Case m_Report.Views.ItemData(ViewName).LastChartType
                Case "Bar"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.Bar)
                Case "Bar Stacked"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.StackedBar)
                Case "BarStacked"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.StackedBar)
                Case "Bar Stacked 100%"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.FullStackedBar)
                Case "BarStacked100%"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.FullStackedBar)
                Case "Pie"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.Pie)
                Case "Doughnut"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.Doughnut)
                Case "Point"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.Point)
                Case "Line"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.Line)
                Case "Step Line"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.StepLine)
                Case "StepLine"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.StepLine)
                Case "Spline"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.Spline)
                Case "Area"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.Area)
                Case "Spline Area"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.SplineArea)
                Case "SplineArea"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.SplineArea)

                Case "Pie 3D"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.Pie3D)
                Case "Pie3D"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.Pie3D)
                Case "Doughnut 3D"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.Doughnut3D)
                Case "Doughnut3D"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.Doughnut3D)
                Case "Line 3D"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.Line3D)
                Case "Line3D"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.Line3D)
                Case "Step Line 3D"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.StepLine3D)
                Case "StepLine3D"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.StepLine3D)
                Case "Area 3D"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.Area3D)
                Case "Area3D"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.Area3D)
                Case "Spline 3D"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.Spline3D)
                Case "Spline3D"
                    ChangeChartType(DevExpress.XtraCharts.ViewType.Spline3D)
                Case Else
                    ChangeChartType(DevExpress.XtraCharts.ViewType.Bar)
            End Select

        Catch ex As Exception

        End Try


    End Sub


    Private Sub Chart_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Chart.Resize

        Try

            If m_Report IsNot Nothing Then
                If m_Report.Views IsNot Nothing Then
                    Dim v As QueryDesigner.Documents.BlueSkyOlapReportView = m_Report.Views.ItemData(Me.GetCurrentViewName)
                    If v IsNot Nothing Then
                        If Me.Chart IsNot Nothing Then
                            ' Keeps the current view's stored height in step with the splitter.
                            ' Every height change lands here, including the 0 set when the chart
                            ' is hidden, which ShowChart later turns back into 300.
                            v.cChartHeight = Me.Chart.Height
                        End If
                    End If
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuSummaryVariation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub


    '...fired when something in the workbook changes a cell value or opens the scenario portion
    Public Sub FireWorkbookInfoEvent()

        Try


            Dim DBFilePath As String = ""
            Dim tstmpStr As String = "Unknown"
            Dim Msg As String = ""
            Dim wif As FileInfo
            Dim tstmp As DateTime
            Dim wi As WorkbookInfo

            ' LastRefreshed falls back in this order: "Unknown", then CACHE.DB's last write time,
            ' then LastRefreshedOn when that is not Nothing.
            Dim strPath As String = m_Report.BuildCurrentCacheDatabasePath(m_CurUserName)
            If File.Exists(strPath + "CACHE.DB") Then
                wif = New FileInfo(strPath + "CACHE.DB")
                tstmp = wif.LastWriteTime
                If tstmp <> DateTime.MinValue Then
                    tstmpStr = tstmp.ToShortDateString & " " & tstmp.ToShortTimeString
                End If
            End If

            '...mar16,2011 have to truly get the date because we may refresh the parallel cache file and not
            'the main
            Try
                If Not m_Report Is Nothing Then
                    If Not m_Report.DatasetManager Is Nothing Then
                        m_Report.LastRefreshedOn = m_Report.DatasetManager.GetCacheDatabaseLastUpdated
                    End If
                End If
            Catch ex As Exception

            End Try
            If m_Report.LastRefreshedOn IsNot Nothing Then
                tstmpStr = m_Report.LastRefreshedOn
            End If

            '...gather all information to be used in displaying the workbook information treeview
            wi = New WorkbookInfo()
            wi.WorkbookName = m_Report.ReportName
            ' With no selected tab this throws, and the outer catch means the event is not raised
            ' at all.
            wi.CurrentReport = ViewTabs.SelectedTabPage.Text
            wi.Owner = m_Report.Owner
            wi.LastRefreshed = tstmpStr
            wi.Filters = BuildCurrentFiltersArray()
            wi.TopN = BuildCurrentTopNArray()
            wi.Reports = BuildCurrentReportsArray()
            wi.SelectedReportIndex = ViewTabs.SelectedTabPageIndex

            Dim BSParameterHandler As BSParameterFunctions = Nothing

            '...compile info about parameters
            Try
                Msg = m_Report.BuildCurrentCacheDatabasePath(m_CurUserName)
                ' Adds a separator only when one is missing, for example "...\Cache" becomes
                ' "...\Cache\LastUsedParams.xml". An empty path throws on Chars(-1) and is caught
                ' below, so parameters are just left out.
                If Msg.Chars(Msg.Length - 1) <> "\"c Then
                    Msg &= "\"
                End If
                Msg &= "LastUsedParams.xml"
                '...April20,2008 New object to handle static only and zero removal
                '...separate file, one per datafile
                BSParameterHandler = New BSParameterFunctions(Msg, 3)
                BSParameterHandler.LoadParameterList()
                wi.Parameters = BSParameterHandler.Parameters

            Catch ex As Exception
                '...keep processing, we just won't have parameter information
            Finally
                If BSParameterHandler IsNot Nothing Then
                    BSParameterHandler.Cleanup()
                    BSParameterHandler = Nothing
                End If
            End Try

            '...this event will cause the parent (Workbook Control)
            '...to update the treeview and possible framework portion of the workbook object (the report list)
            RaiseEvent UpdateWorkbookInfoTree(Me, wi)

        Catch ex As Exception

        End Try

    End Sub

    '...fired when the workbook is closed or no reports are available, this will clear
    '...the treeview contained in the Workbook Information accordion
    Public Sub FireWorkbookInfoEventToClearIt()

        Dim wi As WorkbookInfo

        Try

            '...after closing the report, we'll fire this event to clear out the treeview
            wi = New WorkbookInfo()
            wi.WorkbookName = ""
            wi.CurrentReport = ""
            wi.Owner = ""
            wi.LastRefreshed = ""
            wi.Filters = New ArrayList
            wi.TopN = New ArrayList
            wi.Reports = New ArrayList
            wi.SelectedReportIndex = -1
            wi.Parameters = New BSParametersCollection

            RaiseEvent UpdateWorkbookInfoTree(Me, wi)

        Catch ex As Exception

        End Try

    End Sub

    '... along with FireWorkbookInfoEvent, the list of reports (Views) is constructed
    Private Function BuildCurrentReportsArray() As ArrayList

        Dim astr As New ArrayList

        For Each v As DevExpress.XtraTab.XtraTabPage In ViewTabs.TabPages
            astr.Add(v.Text)
        Next

        Return astr

    End Function

    '... along with FireWorkbookInfoEvent, the list of custom filters created is constructed
    Private Function BuildCurrentFiltersArray() As ArrayList

        Dim astr As New ArrayList

        Dim mCounter As Integer = 0
        Dim column As DevExpress.XtraGrid.Columns.GridColumn = Nothing

        mCounter = 0

        Dim counter2 As Integer = 0

        Try

            For Each col As GridColumn In Me.GridView1.Columns
                column = col
            Next

            Exit Try


            Catch ex As Exception

        End Try

        Return astr

    End Function

    Private Function BuildCurrentFiltersArrayForExcelOutput() As ArrayList

        Dim astr As New ArrayList

        Return astr

    End Function

    Private Function BuildCurrentParametersArrayForExcelOutput(ByVal bpc As BSParametersCollection) As ArrayList

        Dim astr As New ArrayList
        Dim Msg As String = ""
        Dim Prompt As String = ""
        Dim bsp As BSParameter

        Try

            If bpc IsNot Nothing Then

                For Each bsp In bpc

                    ' A Nothing prompt becomes "". Each entry reads "Prompt: Value", for example
                    ' "Region: West". A Nothing value leaves "Region: ". A Nothing collection
                    ' gives an empty list.
                    Prompt = bsp.pPrompt
                    If Prompt Is Nothing Then
                        Prompt = ""
                    End If
                    Msg = Prompt & ": "
                    Msg &= bsp.pValue

                    astr.Add(Msg)
                    Msg = ""

                Next

            End If

        Catch ex As Exception
        End Try

        Return astr

    End Function


    '... along with FireWorkbookInfoEvent, the list of custom TOP N filters created is constructed
    Private Function BuildCurrentTopNArray() As ArrayList

        Dim astr As New ArrayList

        Return astr

    End Function

    Private Sub grd_FieldFilterChanged(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.PivotFieldEventArgs)

        FireWorkbookInfoEvent()
        '...4224..when we re-run the report... The total number of rows change, therefore we need to update this value
        UpdateStatus(m_LastLoadStatusMsg + " (Grid Rows: " & GetFormattedGridRowCount & ")", False)


    End Sub

    Private Sub Chart_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Chart.MouseDown

        '...Very important...when the chart or the grid is clicked....libeerate all saved data
        '...I think it is OK to call it here.......

        Try

            '...note: Aug14,2008 fixed because object may have disappeared
            Dim curViewName As String = GetCurrentViewName()
            Dim v As QueryDesigner.Documents.BlueSkyOlapReportView = m_Report.Views.ItemData(curViewName)
            Dim selection As QueryDesigner.Controls.StickyNote = Nothing
            For Each selection In v.StickyNoteArray
                selection.IsSelected = False
            Next

        Catch ex As Exception

        End Try

        ' Lets pending messages run, including repaints from the sticky-note deselection above,
        ' before the chart and grid images are captured.
        System.Windows.Forms.Application.DoEvents()

        Try

            CurrentChartMemoryImageJPG = Nothing


            CurrentChartMemoryImageJPG = New System.IO.MemoryStream()

            ' ExportToImage leaves the stream position at the end. The Seek below rewinds it so
            ' the drag target reads the whole image.
            Chart.ExportToImage(CurrentChartMemoryImageJPG, System.Drawing.Imaging.ImageFormat.Jpeg)

            If Not CurrentChartMemoryImageJPG Is Nothing Then
                CurrentChartMemoryImageJPG.Seek(0, IO.SeekOrigin.Begin)
            End If


            CurrentGridMemoryImageJPG = Nothing

            CurrentGridMemoryImageJPG = New System.IO.MemoryStream()


            '...capture current screen as a jpg
            Dim b As System.Drawing.Bitmap = Nothing

            Dim sc As New ScreenshotGenerator()
            ' The grid image is a screen capture of the grid's window handle, not an export of its
            ' data.
            sc.Window = TheGrid.Handle
            b = sc.Capture
            b.Save(CurrentGridMemoryImageJPG, System.Drawing.Imaging.ImageFormat.Jpeg)
            b.Dispose()


            If Not CurrentGridMemoryImageJPG Is Nothing Then
                CurrentGridMemoryImageJPG.Seek(0, IO.SeekOrigin.Begin)
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try


    End Sub

    '...This sub is when a chart is dragged to java script html or to an office document
    Private Sub Chart_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Chart.MouseMove

        Dim CanPPT As Boolean = True

        ' CanPPT is only read for DSS report files. Every other report, or a missing DSSConfig,
        ' allows the drag.
        If m_Report IsNot Nothing Then
            '...if the report is a VIS report, then we'll allow the drag
            If m_Report.InitMode = QueryDesigner.Documents.BlueSkyOlapReport.InitModes.DSSReportFile Then
                If m_Report.DSSConfig IsNot Nothing Then
                    CanPPT = m_Report.DSSConfig.CanPPT
                End If
            End If
        End If

        If e.Button = Windows.Forms.MouseButtons.Left Then

            If CanPPT = False Then
                NorteVo.Globals.bsMessageBox("The sender of this Workbook has disabled the PowerPoint functionality", , bsMsgBox.MsgBoxStyle.Exclamation, "Disabled")
                Return
            End If

            ' No drag starts until a MouseDown has produced a chart image. Only Copy is offered as
            ' the drop effect.
            If CurrentChartMemoryImageJPG IsNot Nothing Then

                Dim cdo As New ChartDragObject
                cdo.JpgImage = CurrentChartMemoryImageJPG

                cdo.GridImage = CurrentGridMemoryImageJPG


                cdo.PowerPointDragOption = m_Report.PowerPointDragOption

                '...Sept8,2009...here currently VIS hast to select copy drop for MSPPT
                'MSPPT doesn't like it when pbrs/js1 want to move the image to VIS and VIS wants to make a copy
                '...but this is a super bug in windows drag drop implementation...so for many folks...this is not a problem
                Chart.DoDragDrop(cdo, DragDropEffects.Copy)
            End If
        End If
    End Sub

    Private Sub CompileAllFunctions()
        For Each pgf As PivotGridFunction In m_Report.Functions
            ' Errors from earlier runs are cleared so each function reports only what this compile
            ' produces.
            pgf.LastRunTimeError = ""
            LoadFunctionClass(pgf)
        Next

    End Sub

    Private Sub btnFunctions_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnFunctions.ItemClick
        ' This passes the selected tab's Name, not its displayed Text.
        Dim m_dlg As New CalculatedColumnsMain(Me, GridView1, m_Report, Me.ViewTabs.SelectedTabPage.Name)
        m_dlg.ShowDialog()

    End Sub

    '...called by PivotGridFunctionBuilder
    Public Sub EditExistingFunction(ByVal p As GridColumn)

        Dim FieldNames As New ArrayList
        Dim FName As String
        Dim FunctionName As String
        Dim pgf As PivotGridFunction

        Dim column As DevExpress.XtraGrid.Columns.GridColumn = Nothing
        Dim dlg As PivotGridFunctionBuilder

        Dim Ff As String = p.FieldName
        If Ff Is Nothing Then
            Ff = ""
        End If
        ' A Nothing or blank field name cannot identify a function, so nothing is edited.
        If Ff.Trim = "" Then Exit Sub

        '...collect all columns from the grid



        For Each column In GridView1.Columns


            '...do not include columns from ALL functions made OR currently selected function
            '...a check is made inside the Function builder to verify that the function selected
            '...doesn't exist in the functions that depend on the one chosen (if the user chooses OK)
            If column.FieldName.StartsWith("bsFnX") = False Then
                FieldNames.Add(column.FieldName)
            End If

        Next

        column = Nothing
        ' Replace removes every occurrence of "bsFnX", not only a leading one. For example,
        ' "bsFnXMargin" gives "Margin".
        FunctionName = Ff.Replace("bsFnX", "")

        ' Functions may be keyed with or without the prefix, so both forms are tried. If neither
        ' is found the edit is silently skipped.
        pgf = m_Report.Functions.ItemData(FunctionName)
        If pgf Is Nothing Then
            pgf = m_Report.Functions.ItemData("bsFnX" & FunctionName)
        End If
        If Not pgf Is Nothing Then
            dlg = New PivotGridFunctionBuilder(FieldNames, Me, p)
            dlg.FunctionName = FunctionName
            dlg.OriginalCode = pgf.OriginalCode
            dlg.CleanCode = pgf.CleanCode
            dlg.SummaryType = pgf.SummaryType
            dlg.ReturnType = pgf.ReturnType
            dlg.FunctionType = pgf.FunctionType
            dlg.LastRuntimeError = pgf.LastRunTimeError
            dlg.ShowDialog()
            If dlg.Status = True Then
                ' On a rename the column's FieldName gets the prefix and its Caption the bare
                ' name. For example, renaming to Margin gives "bsFnXMargin" / "Margin".
                If dlg.OriginalFunctionName <> dlg.FunctionName Then
                    p.FieldName = "bsFnX" & dlg.FunctionName
                    p.Caption = dlg.FunctionName
                End If
                pgf.OriginalCode = dlg.OriginalCode
                pgf.CleanCode = dlg.CleanCode
                pgf.SummaryType = dlg.SummaryType
                pgf.ReturnType = dlg.ReturnType
                pgf.FunctionType = dlg.FunctionType
                ' This must run before pgf.FunctionName changes, because the collection is
                ' re-keyed from OriginalFunctionName to the new name.
                m_Report.Functions.AddOrUpdateFunction(dlg.OriginalFunctionName, dlg.FunctionName, pgf)
                pgf.FunctionName = dlg.FunctionName
                ' The old runtime error is cleared before recompiling, so only errors from the new
                ' code remain. The grid refresh then re-evaluates the column.
                pgf.LastRunTimeError = ""
                LoadFunctionClass(pgf)

                Me.GridView1.RefreshData()
                Me.TheGrid.Refresh()
            End If
        End If

    End Sub


End Class
End Namespace
