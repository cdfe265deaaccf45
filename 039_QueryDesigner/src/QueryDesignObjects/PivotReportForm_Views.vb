' Keeps each report view's tabs and its stored view objects in step: views can be created, copied,
' renamed, deleted, reordered by dragging tabs, saved from the shared pivot grid and chart, and
' restored into them. A single grid (grd) and chart are shared by all tabs, so SaveViewLayout must
' run for the outgoing tab before LoadViewLayout runs for the incoming one. Views are matched to
' tabs only by the tab text, so creation and renaming refuse duplicate names. After most
' structural changes, SyncViewOrdinals renumbers views in tab order and SyncReportInfo is raised
' with the current report list and selected tab index. Save and load steps append their elapsed
' times to m_LastLoadOverview.
Option Strict Off
Imports QueryDesigner.QueryDesignObjects.FunctionHelper
Imports QueryDesigner.Controls
Imports QueryDesigner.Documents
Imports QueryDesigner.Licensing
Imports VIS.CRDataEngine
Imports System.IO
Imports QueryDesigner.BlueSkyCellExporter
Imports VIS
Imports PelreTo


'DevExpress
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Designer
Imports DevExpress.XtraWizard
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraLayout
Imports DevExpress.XtraTab
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Namespace QueryDesignObjects
Partial Public Class PivotReportForm
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Views: Delete and Rename"
    ''' <summary>
    ''' Handles the tab's own close button by deleting the page it belongs to, then notifies
    ''' listeners with the refreshed view list. The event is raised even when the user declined the
    ''' deletion, so listeners always get the current state.
    ''' </summary>
    Private Sub ViewTabs_CloseButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewTabs.CloseButtonClick
        ' The close event arrives typed as plain EventArgs, so the page is only reachable after
        ' this type check; other argument types are ignored.
        If TypeOf e Is DevExpress.XtraTab.ViewInfo.ClosePageButtonEventArgs Then
            Dim args As DevExpress.XtraTab.ViewInfo.ClosePageButtonEventArgs = CType(e, DevExpress.XtraTab.ViewInfo.ClosePageButtonEventArgs)
            DeleteView(CType(args.Page, XtraTabPage))
            RaiseEvent SyncReportInfo(Me, BuildCurrentReportsArray(), ViewTabs.SelectedTabPageIndex)
        End If
    End Sub

    ''' <summary>
    ''' Removes a view only after confirmation, and never the last one. Exception highlights are
    ''' removed first, then the view object, then the tab, all keyed by the tab text.
    ''' </summary>
    Private Sub DeleteView(ByVal page As XtraTabPage)
        Dim msg As String = ""
        Dim strNl As String = ControlChars.NewLine

        ' A report must always keep at least one view, because the shared grid has to belong to
        ' some tab.
        If ViewTabs.TabPages.Count = 1 Then
            NorteVo.Globals.bsMessageBox("Unable to remove this view, you must have at least one view in the report", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Validation")
            Return
        End If

        msg = "Remove the view: " & page.Text & "?" & strNl & strNl
        msg &= "Note: this will permanently remove this view from the report"
        If NorteVo.Globals.bsMessageBox(msg, NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Remove?") = NorteVo.bsMsgBox.ReturnValues.Yes Then
            ' A failure while removing highlights is swallowed so that it cannot block removal of
            ' the view itself.
            Try
                m_Report.ExceptionHighlights.RemoveByViewName(page.Text)
            Catch exc As Exception
            End Try
            m_Report.Views.Remove(page.Text)
            ViewTabs.TabPages.Remove(page)
        End If
        ' Runs whether or not a view was removed, so ordinals stay consecutive afterwards; for
        ' example tabs A, B, C with B deleted become A=0, C=1.
        SyncViewOrdinals()
    End Sub

    ''' <summary>
    ''' Renames a view after prompting for the new name. The name is rejected only when another view
    ''' already holds it, so keeping the old name is allowed and becomes a harmless rename to
    ''' itself.
    ''' </summary>
    Private Sub RenameView(ByVal page As XtraTabPage)
        Dim nameform As GetNameForm

        If page IsNot Nothing Then
            Dim sOldName As String = page.Text
            nameform = New GetNameForm()
            nameform.Setup("View name:", "Name")
            nameform.Value = page.Text
            nameform.ShowDialog()

            Dim existingView As BlueSkyOlapReportView = Nothing
            If nameform.Status Then existingView = m_Report.Views.ItemData(nameform.Value)
            ' The identity comparison lets the lookup find the view being renamed without treating
            ' it as a clash.
            If existingView IsNot Nothing AndAlso existingView IsNot m_Report.Views.ItemData(sOldName) Then
                NorteVo.Globals.bsMessageBox("There is already a view with this name, please enter a name that is unique to this report", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Validation")
            ElseIf nameform.Status Then
                ' The tab text changes before SaveViewLayout runs, because SaveViewLayout finds
                ' its view by page.Text; the view object and highlights are renamed first so that
                ' lookup succeeds under the new name.
                page.Text = nameform.Value
                m_Report.Views.Rename(sOldName, nameform.Value)
                m_Report.ExceptionHighlights.UpdateViewName(sOldName, nameform.Value)
                SaveViewLayout(page)
                RaiseEvent SyncReportInfo(Me, BuildCurrentReportsArray(), ViewTabs.SelectedTabPageIndex)
            End If
            nameform.Dispose()
        End If

        nameform = Nothing
    End Sub

    ''' <summary>
    ''' Each menu handler refreshes m_CurrentView afterwards, because the selected tab may have
    ''' changed or the named view may no longer exist.
    ''' </summary>
    Private Sub mnuDeleteView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDeleteView.Click
        DeleteView(ViewTabs.SelectedTabPage)
        m_CurrentView = GetCurrentViewName()
    End Sub

    Private Sub mnuNewView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewView.Click
        CreateNewView()
        m_CurrentView = GetCurrentViewName()
    End Sub

    Private Sub mnuRenameView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRenameView.Click
        RenameView(ViewTabs.SelectedTabPage)
        m_CurrentView = GetCurrentViewName()
    End Sub
#End Region

#Region "Views: New"
    ''' <summary>
    ''' Creates a view from the one currently shown: its settings, field options and sticky notes
    ''' are cloned, its exception highlights are copied under the new name, and the current grid
    ''' state is then saved into the new view through SaveViewLayout. A duplicate name is rejected
    ''' before anything is changed, and any exception is reported in a message box.
    ''' </summary>
    Private Sub CreateNewView()
        Dim msg As String = ""
        Dim strNl As String = ControlChars.NewLine
        Dim tpPage As XtraTabPage = Nothing
        Dim newView As BlueSkyOlapReportView = Nothing
        Dim sCurrentViewName As String = ""
        Dim aStickyNoteDefs As StickyNoteDefinitionCollection = Nothing
        Dim aStickyNoteDef As xmlStickyNoteObject = Nothing
        Dim aStickyNote As StickyNote = Nothing
        Dim iNextStickyNoteId As Integer = 0

        Try
            Dim nameform As New GetNameForm()
            nameform.Setup("Report name:", "Name")
            nameform.Value = "Untitled"
            nameform.ShowDialog()

            If nameform.Status Then
                'make sure a view with this name doesn't already exist
                If m_Report.Views.ItemData(nameform.NewName) IsNot Nothing Then
                    msg = "There is already a report (tab) with this name, please enter a name that is unique to this report"
                    NorteVo.Globals.bsMessageBox(msg, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Validation")
                    nameform.Dispose()
                    Return
                End If

                sCurrentViewName = GetCurrentViewName()
                Dim viewOriginal As BlueSkyOlapReportView = m_Report.Views.ItemData(sCurrentViewName)

                newView = New BlueSkyOlapReportView(nameform.NewName)
                If viewOriginal IsNot Nothing Then
                    ' Clones are used so that editing the new view's notes or field options does
                    ' not alter the original view.
                    aStickyNoteDefs = viewOriginal.StickyNoteDefs.Clone
                    viewOriginal.CopyViewSettings(newView)
                    newView.FieldOptions = viewOriginal.FieldOptions.Clone
                End If
                If aStickyNoteDefs IsNot Nothing Then
                    If IsNothing(newView.StickyNoteArray) Then
                        newView.StickyNoteArray = New CRCollectionStickyNotes
                    End If
                    newView.StickyNoteDefs = aStickyNoteDefs
                    ' Each cloned definition gets its own live StickyNote owned by this form, with
                    ' a tag and alias built from the report's sticky note counter, and the close
                    ' and select handlers attached so the new notes behave like existing ones.
                    For Each aStickyNoteDef In newView.StickyNoteDefs
                        aStickyNote = New StickyNote(Me)
                        aStickyNote.xmlStickyNote = aStickyNoteDef
                        aStickyNote.InitializeSerializedMembers()
                        iNextStickyNoteId = 0
                        iNextStickyNoteId = m_Report.StickyNoteCounter
                        aStickyNote.Tag = "STICKY" & iNextStickyNoteId.ToString
                        aStickyNote.Alias = "STICKY" & iNextStickyNoteId.ToString
                        AddHandler aStickyNote.StickyNoteClosed, AddressOf StickyNoteClosedEvent
                        AddHandler aStickyNote.StickyNoteSelected, AddressOf StickyNoteSelected
                        newView.StickyNoteArray.Add(aStickyNote)
                    Next
                End If
                ' The view is added before highlights are copied and before its ordinal and layout
                ' are written, because those later calls locate it by name in m_Report.Views.
                m_Report.Views.Add(newView)
                If viewOriginal IsNot Nothing Then
                    m_Report.ExceptionHighlights.CopyExceptionHighlightObjects(viewOriginal.ViewName, newView.ViewName)
                End If
                'create new tabpage and add to control
                tpPage = New XtraTabPage()
                tpPage.Name = "tp" & nameform.NewName
                tpPage.Text = nameform.NewName
                ViewTabs.TabPages.Add(tpPage)
                ' Selecting the new tab makes the selected index its position, and that index is
                ' stored as the view's ordinal.
                ViewTabs.SelectedTabPage = tpPage
                m_Report.Views.UpdateOrdinal(nameform.NewName, ViewTabs.SelectedTabPageIndex)
                'save the actual grid layout
                SaveViewLayout(tpPage)
                SyncViewOrdinals()
                RaiseEvent SyncReportInfo(Me, BuildCurrentReportsArray(), ViewTabs.SelectedTabPageIndex)
                ' DoEvents lets the tab change and the SyncReportInfo listeners finish their UI
                ' work before the chart is unlocked.
                Application.DoEvents()
                'Unlock charts!
                newView.cChartLockChart = False
                newView.ViewCollapsedStateAtLockingBase64 = ""
                UnlockChart()
                Application.DoEvents()
            End If

            nameform.Dispose()
            nameform = Nothing
        Catch exc As Exception
            NorteVo.Globals.bsMessageBox(exc.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Creates a view whose grid layout is a byte copy of the given tab's layout. Only the layout
    ''' stream is copied here; unlike CreateNewView, no sticky notes, field options or highlights
    ''' are copied and ordinals are not resynchronised.
    ''' </summary>
    Private Sub CreateNewViewLike(ByVal LikeView As XtraTabPage)
        Dim msg As String = ""
        Dim strNl As String = ControlChars.NewLine
        Dim tpPage As XtraTabPage = Nothing
        Dim nameform As New GetNameForm()
        nameform.Setup("View name:", "Name")
        nameform.Value = "Untitled"
        nameform.ShowDialog()

        If nameform.Status Then
            'make sure a view with this name doesn't already exist
            If m_Report.Views.ItemData(nameform.NewName) IsNot Nothing Then
                msg = "There is already a view with this name, please enter a name that is unique to this report"
                NorteVo.Globals.bsMessageBox(msg, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Validation")
                nameform.Dispose()
                Return
            End If

            'save the actual grid layout
            SaveViewLayout(LikeView)
            Dim viewOriginal As BlueSkyOlapReportView = m_Report.Views.ItemData(LikeView.Text)
            Dim newView As New BlueSkyOlapReportView(nameform.NewName)
            ' ToArray copies the bytes into a separate MemoryStream, so restoring or replacing one
            ' view's stream never moves the position of, or changes, the other's.
            Dim msOriginal As MemoryStream = New MemoryStream(viewOriginal.ViewMemoryStream.ToArray)
            newView.ViewMemoryStream = msOriginal
            m_Report.Views.Add(newView)
            'create new tabpage and add to control
            tpPage = New XtraTabPage()
            tpPage.Name = "tp" & nameform.NewName
            tpPage.Text = nameform.NewName
            ViewTabs.TabPages.Add(tpPage)
            ViewTabs.SelectedTabPage = tpPage
            ' The new tab has just been selected, so its index is the position it was appended at.
            m_Report.Views.UpdateOrdinal(nameform.NewName, ViewTabs.SelectedTabPageIndex)
            RaiseEvent SyncReportInfo(Me, BuildCurrentReportsArray, ViewTabs.SelectedTabPageIndex)
        End If

        nameform.Dispose()
        nameform = Nothing
    End Sub

#End Region

#Region "Views: Save"
    ''' <summary>
    ''' Writes the current state of the shared grid and chart into the view named by the page text:
    ''' display options, chart type and sizes, sort values, cell selection, full grid layout and
    ''' collapsed state. Each group except the layout stream runs in its own Try, so a failure in
    ''' one group does not stop the groups after it. Nothing is saved when the page, report or view
    ''' collection is missing.
    ''' </summary>
    Private Sub SaveViewLayout(ByVal page As XtraTabPage)
        Dim iSelectedCellCount As Integer = 0
        Dim iCount As Integer
        Dim bSelectedCellCountIncorrect As Boolean = False
        Dim pts() As System.Drawing.Point
        Dim ms As MemoryStream
        Dim strNl As String = ControlChars.NewLine

        Dim sw As New System.Diagnostics.Stopwatch

        If page IsNot Nothing Then
            If m_Report IsNot Nothing Then
                If m_Report.Views IsNot Nothing Then
                    'stream the view layout and save the layout to the 
                    'BlueSkyOlapReportView object
                    grd.OptionsLayout.Columns.AddNewColumns = True
                    grd.OptionsLayout.StoreAllOptions = True
                    grd.OptionsLayout.StoreAppearance = True
                    grd.OptionsLayout.StoreDataSettings = True
                    grd.OptionsLayout.StoreVisualOptions = True
                    Try
                        sw.Start()
                        ' Options are read back from the toolbar buttons, which mirror the grid's
                        ' display settings.
                        Dim options As BlueSkyOlapReportViewOptions = GetViewReportOptions()
                        m_Report.Views.UpdateViewOptions(page.Text, options)
                        sw.Stop()
                        m_LastLoadOverview &= "     Updating View options: " & sw.ElapsedMilliseconds.ToString & " ms" & ControlChars.NewLine
                        sw.Reset()
                    Catch exc As Exception
                    End Try
                    sw.Start()
                    Try
                        Dim viewData As BlueSkyOlapReportView = m_Report.Views.ItemData(page.Text)
                        If viewData IsNot Nothing Then
                            ' Chart details are stored only when there is a first series with a
                            ' view, since the chart type is taken from that series.
                            If Chart.Series IsNot Nothing AndAlso Chart.Series.Count > 0 Then
                                If Chart.Series(0) IsNot Nothing AndAlso Chart.Series(0).View IsNot Nothing Then
                                    m_Report.Views.ItemData(page.Text).LastChartType = Chart.Series(0).View.ToString
                                    m_Report.Views.ItemData(page.Text).cChartHeight = Chart.Height
                                    ' The height is also kept as a share of the form height; for
                                    ' example a 300 pixel chart in a 600 pixel form gives 0.5.
                                    m_Report.Views.ItemData(page.Text).cChartHeightPercent = Chart.Height / Me.Height
                                End If
                            End If
                            m_Report.Views.ItemData(page.Text).ViewTitleHeight = pnlReportTitle.Height
                            UpdateSortValues(viewData)
                        End If
                    Catch exc As Exception
                    End Try
                    sw.Stop()
                    m_LastLoadOverview &= "     Saving the last viewed Chart: " & sw.ElapsedMilliseconds.ToString & " ms" & ControlChars.NewLine
                    sw.Reset()
                    sw.Start()
                    'takes care of selected cells
                    Try
                        If grd.Cells.MultiSelection IsNot Nothing Then
                            If grd.Cells.MultiSelection.SelectedCells IsNot Nothing Then
                                'Make a copy of the selection
                                iSelectedCellCount = grd.Cells.MultiSelection.SelectedCells.Count
                                ' With no selected cells this makes an empty array, so the focused
                                ' cell alone is then stored at index 0.
                                ReDim pts(iSelectedCellCount - 1)
                                For iCount = 0 To iSelectedCellCount - 1
                                    pts(iCount) = grd.Cells.MultiSelection.SelectedCells.Item(iCount)
                                Next
                                bSelectedCellCountIncorrect = False
                                For iCount = 0 To iSelectedCellCount - 1
                                    If pts(iCount).X = grd.Cells.FocusedCell.X And pts(iCount).Y = grd.Cells.FocusedCell.Y Then
                                        bSelectedCellCountIncorrect = True
                                    End If
                                Next
                                If Not bSelectedCellCountIncorrect Then
                                    ReDim Preserve pts(iSelectedCellCount)
                                    pts(iSelectedCellCount) = grd.Cells.FocusedCell
                                End If
                                m_Report.Views.UpdateCellSelection(page.Text, pts)
                            End If
                        End If
                    Catch exc As Exception
                    End Try
                    sw.Stop()
                    m_LastLoadOverview &= "     Saving the selected cells: " & sw.ElapsedMilliseconds.ToString & " ms" & ControlChars.NewLine
                    sw.Reset()
                    sw.Start()
                    ms = New MemoryStream
                    ' This save is not wrapped in a Try, so a failure here ends the method before
                    ' the collapsed state is saved.
                    grd.SaveLayoutToStream(ms, DevExpress.Utils.OptionsLayoutBase.FullLayout)
                    ms.Flush()
                    ' The stream is rewound so that later readers start at the first byte.
                    ms.Seek(0, System.IO.SeekOrigin.Begin)
                    m_Report.Views.UpdateViewStream(page.Text, ms)
                    sw.Stop()
                    m_LastLoadOverview &= "     Saving Layout to stream: " & sw.ElapsedMilliseconds.ToString & " ms" & ControlChars.NewLine
                    sw.Reset()
                    Try
                        sw.Start()
                        ms = New MemoryStream
                        ' The collapsed state of field values is stored separately from the layout
                        ' and restored separately in LoadViewLayout.
                        grd.SaveCollapsedStateToStream(ms)
                        ms.Flush()
                        ms.Seek(0, System.IO.SeekOrigin.Begin)
                        m_Report.Views.UpdateViewCollapsedStateStream(page.Text, ms)
                    Catch exc As Exception
                    Finally
                        sw.Stop()
                        m_LastLoadOverview &= "     Saving Collapsed State to stream: " & sw.ElapsedMilliseconds.ToString & " ms" & ControlChars.NewLine
                        sw.Reset()
                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Numbers views from 0 in the order their tabs appear. A tab with no matching view is skipped
    ''' without using up a number; for example tabs A, X (no view), B give A=0 and B=1.
    ''' </summary>
    Private Sub SyncViewOrdinals()
        Dim iNext As Integer = 0
        Dim tpPage As XtraTabPage
        Dim myView As BlueSkyOlapReportView

        If m_Report IsNot Nothing Then
            If m_Report.Views IsNot Nothing Then
                If m_Report.Views.Count > 0 Then
                    For Each tpPage In ViewTabs.TabPages
                        myView = m_Report.Views.ItemData(tpPage.Text)
                        If Not myView Is Nothing Then
                            myView.ViewOrdinal = iNext
                            iNext = iNext + 1
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves whichever tab is selected; callers use this before the shared grid is reused for
    ''' another view or the report is stored.
    ''' </summary>
    Public Sub SaveCurrentView()
        SaveViewLayout(ViewTabs.SelectedTabPage)
    End Sub
#End Region

#Region "Views: Load"
    ''' <summary>
    ''' Restores a named view into the shared grid and chart, in this order: layout, collapsed
    ''' state, field sync with the data source, display options, cell selection, chart, and finally
    ''' sticky notes and the missing-fields prompt. Nothing is restored when the view or its layout
    ''' stream is missing or empty.
    ''' </summary>
    Private Sub LoadViewLayout(ByVal ViewName As String)
        Dim aSelectedCells() As System.Drawing.Point
        Dim strNl As String = ControlChars.NewLine
        Dim listMissingFields As New System.Collections.ArrayList
        Dim msgMissingFields As String = ""
        Dim myView As BlueSkyOlapReportView
        Dim sw As New System.Diagnostics.Stopwatch
        Dim options As BlueSkyOlapReportViewOptions

        If m_Report IsNot Nothing Then
            sw.Start()
            myView = m_Report.Views.ItemData(ViewName)
            sw.Stop()
            m_LastLoadOverview &= "     Obtaining Report: " & sw.ElapsedMilliseconds.ToString & " ms" & ControlChars.NewLine
            sw.Reset()
            If myView IsNot Nothing Then

                'load the actual grid layout
                If myView.ViewMemoryStream IsNot Nothing Then
                    If myView.ViewMemoryStream.Length > 0 Then
                        'Hide controls
                        HideStickyNotes()
                        ClearErroredFunctionsList()
                        'restore the views layout
                        sw.Start()
                        ' Resetting the view options first lets settings absent from the stream
                        ' fall back to defaults rather than keep the previous view's values, and
                        ' AddNewColumns lets fields missing from the stream still appear.
                        grd.OptionsView.Reset()
                        grd.OptionsLayout.Columns.AddNewColumns = True
                        grd.RestoreLayoutFromStream(myView.ViewMemoryStream, DevExpress.Utils.OptionsLayoutBase.FullLayout)
                        sw.Stop()
                        m_LastLoadOverview &= "     Restoring layout from stream: " & sw.ElapsedMilliseconds.ToString & " ms" & ControlChars.NewLine
                        sw.Reset()
                        Try
                            'restore the collapsed state of fields on the grid
                            grd.LoadCollapsedStateFromStream(myView.ViewCollapsedStateMemoryStream)
                        Catch
                        End Try
                        sw.Start()
                        ' Compares the restored fields with the current data source, fills
                        ' listMissingFields and returns the message shown at the end; a blank or
                        ' empty message means none are missing.
                        msgMissingFields = SyncReportFieldsToDataSource(listMissingFields)
                        sw.Stop()
                        m_LastLoadOverview &= "     Syncronizing Fields to data source: " & sw.ElapsedMilliseconds.ToString & " ms" & ControlChars.NewLine
                        sw.Reset()
                        sw.Start()
                        Try
                            ' Options are applied after the layout so the toolbar buttons reflect
                            ' this view rather than what the stream restored.
                            options = m_Report.Views.GetViewOptions(ViewName)
                            SetViewReportOptions(options)
                        Catch exc As Exception
                        End Try
                        sw.Stop()
                        m_LastLoadOverview &= "     Setting Report options: " & sw.ElapsedMilliseconds.ToString & " ms" & ControlChars.NewLine
                        sw.Reset()
                        'select the cells
                        sw.Start()
                        ' If query has no results then cell selection will be out of bounds, so don't select any cells when there are no results
                        If m_Report.DatasetResults IsNot Nothing AndAlso m_Report.DatasetResults.Rows.Count > 0 Then
                            If Not (myView.SelectedCells Is Nothing) AndAlso myView.SelectedCells.GetUpperBound(0) >= 0 Then
                                Try
                                    ' Stored cells are passed to AdjustSelectedCells with the
                                    ' current row and column counts, since the data may have
                                    ' changed size since the save; the last point becomes the
                                    ' focused cell, matching how SaveViewLayout appends it.
                                    aSelectedCells = AdjustSelectedCells(myView.SelectedCells, grd.Cells.RowCount, grd.Cells.ColumnCount)
                                    grd.Cells.FocusedCell = aSelectedCells(aSelectedCells.GetUpperBound(0))
                                    grd.Cells.MultiSelection.SetSelection(aSelectedCells)
                                Catch exc As Exception
                                End Try
                            End If
                        End If
                        sw.Stop()
                        m_LastLoadOverview &= "     Setting selected cells: " & sw.ElapsedMilliseconds.ToString & " ms" & ControlChars.NewLine
                        sw.Reset()
                        'set the chart
                        sw.Start()
                        Try
                            SetLastChartType(ViewName)
                            ' The chart is set after the grid's layout, options and selection have
                            ' been restored.
                            SetReportAndChartOptions(False, "LoadViewLayout")
                        Catch exc As Exception
                        End Try
                        sw.Stop()
                        m_LastLoadOverview &= "     Setting selected chart: " & sw.ElapsedMilliseconds.ToString & " ms" & ControlChars.NewLine
                        sw.Reset()
                        ShowStickyNotes()
                        ' Filter popups are kept to a fixed filter type after every load, whatever
                        ' the restored layout holds.
                        grd.OptionsFilterPopup.AllowFilterTypeChanging = False
                        If msgMissingFields IsNot Nothing Then
                            If msgMissingFields.Trim <> "" Then
                                ' The prompt comes last so the user sees the restored view before
                                ' choosing whether the missing fields are removed.
                                msgMissingFields = msgMissingFields & strNl & strNl & "Do you want to remove the fields from this report?"
                                If NorteVo.Globals.bsMessageBox(msgMissingFields, NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Question") = NorteVo.bsMsgBox.ReturnValues.Yes Then
                                    RemoveMissingFields(listMissingFields)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
#End Region

#Region "Views Options"

    ''' <summary>
    ''' Builds an options object from the toolbar's checked states, to be stored with a view. If
    ''' reading the buttons fails, a default options object is returned instead.
    ''' </summary>
    Private Function GetViewReportOptions() As BlueSkyOlapReportViewOptions
        Dim options As BlueSkyOlapReportViewOptions
        Try
            options = New BlueSkyOlapReportViewOptions
            options.ShowColumnGrandTotals = btnShowColumnGrandTotals.Checked
            options.ShowColumnHeaders = btnShowColumnHeaders.Checked
            options.ShowColumnTotals = btnShowColumnTotals.Checked
            options.ShowCustomTotalsForSingleValues = btnShowCustomTotalsForSingleValues.Checked
            options.ShowDataHeader = btnShowDataHeaders.Checked
            options.ShowFilterHeader = btnShowFilterHeaders.Checked
            options.ShowGrandTotalsForSingleValues = btnShowGrandTotalsForSingleValues.Checked
            options.ShowHorizontalLines = btnShowHorizontalLines.Checked
            options.ShowRowGrandTotals = btnShowRowGrandTotals.Checked
            options.ShowRowHeaders = btnShowRowHeaders.Checked
            options.ShowRowTotals = btnShowRowTotals.Checked
            ' The totals position is kept as one flag: "far" means row totals at the bottom, and
            ' anything else is stored as not at bottom.
            If btnShowTotalsFar.Checked = True Then
                options.ShowRowTotalsAtBottom = True
            Else
                options.ShowRowTotalsAtBottom = False
            End If
            options.ShowSubTotalsForSingleValues = btnShowTotalsForSingleValues.Checked
            options.ShowCompactHierarchy = btnUseCompactHierarchy.Checked
            options.ShowVerticalLines = btnShowVerticalLines.Checked
            options.ShowDataInColumnArea = btnDataItemsInColumnArea.Checked
            options.ShowDataInRowArea = btnDataItemsInRowArea.Checked
            ' Data items must be shown in at least one area, so when neither is checked the column
            ' area is chosen and its button is checked as well.
            If Not options.ShowDataInColumnArea And Not options.ShowDataInRowArea Then
                options.ShowDataInColumnArea = True
                btnDataItemsInColumnArea.Checked = True
            End If
        Catch exc As Exception
            options = New BlueSkyOlapReportViewOptions
        End Try
        Return options
    End Function

    ''' <summary>
    ''' Applies stored options to the toolbar buttons, the reverse of GetViewReportOptions. Any
    ''' exception stops the remaining buttons from being set, and they keep their previous states.
    ''' </summary>
    Private Sub SetViewReportOptions(ByVal options As BlueSkyOlapReportViewOptions)
        Try
            btnShowColumnGrandTotals.Checked = options.ShowColumnGrandTotals
            btnShowColumnHeaders.Checked = options.ShowColumnHeaders
            btnShowColumnTotals.Checked = options.ShowColumnTotals
            btnShowCustomTotalsForSingleValues.Checked = options.ShowCustomTotalsForSingleValues
            btnShowDataHeaders.Checked = options.ShowDataHeader
            btnShowFilterHeaders.Checked = options.ShowFilterHeader
            btnShowGrandTotalsForSingleValues.Checked = options.ShowGrandTotalsForSingleValues
            btnShowHorizontalLines.Checked = options.ShowHorizontalLines
            btnShowRowGrandTotals.Checked = options.ShowRowGrandTotals
            btnShowRowHeaders.Checked = options.ShowRowHeaders
            btnShowRowTotals.Checked = options.ShowRowTotals
            ' Far and near are set as a pair so that exactly one totals position is checked.
            If options.ShowRowTotalsAtBottom = True Then
                btnShowTotalsFar.Checked = True
                btnShowTotalsNear.Checked = False
            Else
                btnShowTotalsFar.Checked = False
                btnShowTotalsNear.Checked = True
            End If
            btnShowTotalsForSingleValues.Checked = options.ShowSubTotalsForSingleValues
            btnShowVerticalLines.Checked = options.ShowVerticalLines
            btnDataItemsInColumnArea.Checked = options.ShowDataInColumnArea
            btnDataItemsInRowArea.Checked = options.ShowDataInRowArea
            ' Applies the same rule as when saving: with no data area chosen, the column area is
            ' used, and the passed options object is changed too.
            If Not options.ShowDataInColumnArea And Not options.ShowDataInRowArea Then
                options.ShowDataInColumnArea = True
                btnDataItemsInColumnArea.Checked = True
            End If
            btnUseCompactHierarchy.Checked = options.ShowCompactHierarchy

        Catch exc As Exception
        End Try
    End Sub

#End Region


#Region "View Tab Drag and Drop"
    ''' <summary>
    ''' Moves the dragged tab (curTab) to the position of the tab under the pointer while dragging,
    ''' then renumbers ordinals and notifies listeners. Tabs are compared by text, which is unique
    ''' because create and rename reject duplicate names.
    ''' </summary>
    Private Sub ViewTabs_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ViewTabs.DragOver
        Dim bChange As Boolean = False
        Dim oTab As DevExpress.XtraTab.XtraTabControl
        Dim hitInfo As DevExpress.XtraTab.ViewInfo.XtraTabHitInfo

        oTab = CType(sender, DevExpress.XtraTab.XtraTabControl)
        If oTab Is Nothing Then Exit Sub

        ' Drag coordinates are in screen space, so they are converted to client coordinates before
        ' hit testing.
        hitInfo = oTab.CalcHitInfo(oTab.PointToClient(New Point(e.X, e.Y)))
        If hitInfo IsNot Nothing Then
            If hitInfo.Page IsNot Nothing Then
                If hitInfo.Page.Text <> curTab.Text Then
                    ' When dragging leftward the dragged tab takes the hovered tab's index; when
                    ' dragging rightward it is moved one place past it. For example, dragging the
                    ' tab at index 0 over the one at index 2 passes index 3.
                    If oTab.TabPages.IndexOf(hitInfo.Page) < oTab.TabPages.IndexOf(curTab) Then
                        oTab.TabPages.Move(oTab.TabPages.IndexOf(hitInfo.Page), curTab)
                        bChange = True
                        SyncViewOrdinals()
                        RaiseEvent SyncReportInfo(Me, BuildCurrentReportsArray(), ViewTabs.SelectedTabPageIndex)
                    Else
                        oTab.TabPages.Move(oTab.TabPages.IndexOf(hitInfo.Page) + 1, curTab)
                        bChange = True
                        SyncViewOrdinals()
                        RaiseEvent SyncReportInfo(Me, BuildCurrentReportsArray(), ViewTabs.SelectedTabPageIndex)
                    End If
                End If
                ' The move effect is allowed over any tab header, including the dragged tab
                ' itself, and refused elsewhere.
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Records the press point and the tab under it, from which ViewTabs_MouseMove starts a drag
    ''' and ViewTabs_DragOver moves that tab. A press off the tab headers records none.
    ''' </summary>
    Private Sub ViewTabs_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ViewTabs.MouseDown
        Dim hitInfo As DevExpress.XtraTab.ViewInfo.XtraTabHitInfo = ViewTabs.CalcHitInfo(e.Location)
        If e.Button = Windows.Forms.MouseButtons.Left AndAlso hitInfo IsNot Nothing AndAlso hitInfo.Page IsNot Nothing Then
            p = e.Location
            curTab = hitInfo.Page
        Else
            p = Point.Empty
        End If
    End Sub

    ''' <summary>
    ''' Starts a drag only with the left button held, after a press recorded on a tab, and once the
    ''' pointer has moved beyond the system drag size in either direction from where it was pressed.
    ''' </summary>
    Private Sub ViewTabs_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ViewTabs.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If Not (p = Point.Empty) And _
                ((Math.Abs(e.X - p.X) > SystemInformation.DragSize.Width) Or _
                (Math.Abs(e.Y - p.Y) > SystemInformation.DragSize.Height)) Then
                ViewTabs.DoDragDrop(sender, DragDropEffects.Move)
            End If
        End If
    End Sub
#End Region

End Class
End Namespace
