' Manages the tabbed views of a grid report form. Each tab page is tied by its text to a view
' record in m_Report.Views, which holds the grid layout stream, the toggle options, the chart type
' and height, and the title height. Changing tabs saves the outgoing tab's state into its record
' through SaveViewLayout, then restores the incoming tab's state onto the single shared GridView1
' through LoadViewLayout. Tabs are created, copied, reordered by drag and drop, and selected by
' name, and each of these keeps the view ordinals and the SyncReportInfo listeners current.
' Toolbar handlers format the focused column, and the dollar format is mirrored onto parallel
' detail grids in demand-planning mode.
Imports QueryDesigner.Constants
Imports QueryDesigner.Controls
Imports QueryDesigner.Utility
Imports DevExpress.XtraCharts
Imports DevExpress.XtraVerticalGrid
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports CyroVia
Imports NorteVo

Namespace QueryDesignObjects
Partial Public Class GridReportForm
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Class Variables "

#End Region

#Region " Report Manipulation Methods "

    ''' <summary>
    ''' Asks for a name, rejects a duplicate, and builds a new view record seeded from the selected
    ''' view's settings, field options and sticky notes. It then adds a tab for it and selects that
    ''' tab. Any exception is reported in a message box.
    ''' </summary>
    Private Sub CreateNewView()
        Dim viewname As String = ""
        Dim iNextNewStickyID As Integer
        Dim newtab As DevExpress.XtraTab.XtraTabPage = Nothing

        Try
            ' Get New Tab's name from the user
            Dim getname As New GetNameForm
            Dim BSreportViewMasterDefault As QueryDesigner.Documents.BlueSkyOlapReportView = Nothing
            Dim copyStickyNoteDefs As QueryDesigner.Controls.StickyNoteDefinitionCollection
            Dim copyStickyNoteObj As QueryDesigner.Controls.xmlStickyNoteObject
            Dim copyStickyNote As QueryDesigner.Controls.StickyNote
            Dim bsrview As Documents.BlueSkyOlapReportView

            copyStickyNoteDefs = Nothing
            copyStickyNoteObj = Nothing
            copyStickyNote = Nothing
            iNextNewStickyID = 0

            getname.Setup("Report name:", "Name")
            getname.Value = "Untitled"
            getname.ShowDialog()
            ' Only a true Status from the name dialog goes on; otherwise the method ends without
            ' changing anything.
            If getname.Status Then
                'Verify uniqueness
                If Not m_Report.Views.ItemData(getname.NewName) Is Nothing Then
                    NorteVo.Globals.bsMessageBox("There is already a report (tab) with this name, please enter a name that is unique to this report", , bsMsgBox.MsgBoxStyle.Exclamation, "Validation")
                    Exit Sub
                End If
                ' If the current view has a Sticky Notes collection, make a copy of it.
                ' The code at the end of this routine will add them to the new view.
                viewname = GetCurrentViewName()
                bsrview = m_Report.Views.ItemData(viewname)
                BSreportViewMasterDefault = New QueryDesigner.Documents.BlueSkyOlapReportView(getname.NewName)
                ' With no current view record, copyStickyNoteDefs stays Nothing, and the new view
                ' gets neither copied settings nor notes.
                If Not bsrview Is Nothing Then
                    copyStickyNoteDefs = bsrview.StickyNoteDefs.Clone()

                    ' CopyViewSettings is called on the source with the new view as its argument,
                    ' so the settings flow from bsrview into BSreportViewMasterDefault.
                    bsrview.CopyViewSettings(BSreportViewMasterDefault)

                    BSreportViewMasterDefault.FieldOptions = bsrview.FieldOptions.Clone()
                End If

                If Not copyStickyNoteDefs Is Nothing Then
                    ' A StickyNoteArray is created only when the new view has none, so the note
                    ' controls always have a collection to go into.
                    If IsNothing(BSreportViewMasterDefault.StickyNoteArray) Then BSreportViewMasterDefault.StickyNoteArray = New QueryDesigner.Controls.CRCollectionStickyNotes
                    BSreportViewMasterDefault.StickyNoteDefs = copyStickyNoteDefs
                    For Each copyStickyNoteObj In BSreportViewMasterDefault.StickyNoteDefs
                        ' Each definition gets its own StickyNote control owned by this form.
                        ' InitializeSerializedMembers runs after xmlStickyNote is assigned, so it
                        ' works from that definition.
                        copyStickyNote = New QueryDesigner.Controls.StickyNote(Me)
                        copyStickyNote.xmlStickyNote = copyStickyNoteObj
                        copyStickyNote.InitializeSerializedMembers()
                        iNextNewStickyID = 0
                        ' The ID is read from m_Report.StickyNoteCounter, and the tag and alias
                        ' are both "STICKY" plus that number. For example, a counter of 7 gives
                        ' "STICKY7".
                        iNextNewStickyID = m_Report.StickyNoteCounter
                        copyStickyNote.Tag = "STICKY" & iNextNewStickyID.ToString
                        copyStickyNote.Alias = "STICKY" & iNextNewStickyID.ToString
                        ' The copied notes are wired to the same close and select handlers as the
                        ' form's other notes.
                        AddHandler copyStickyNote.StickyNoteClosed, AddressOf StickyNoteClosedEvent
                        AddHandler copyStickyNote.StickyNoteSelected, AddressOf StickyNoteSelected
                        BSreportViewMasterDefault.StickyNoteArray.Add(copyStickyNote)
                    Next
                End If

                ' The record is added before the tab exists, so that selecting the tab, which
                ' raises SelectedPageChanged, finds the record by name.
                m_Report.Views.Add(BSreportViewMasterDefault)

                newtab = New DevExpress.XtraTab.XtraTabPage()
                ' The page name is "tp" plus the view name. The Text holds the bare name, which is
                ' the key every lookup in m_Report.Views uses.
                newtab.Name = "tp" + getname.NewName
                newtab.Text = getname.NewName
                ViewTabs.TabPages.Add(newtab)
                ' Selecting the tab raises ViewTabs_SelectedPageChanged, which saves the previous
                ' tab's layout and loads this view.
                ViewTabs.SelectedTabPage = newtab
                m_Report.Views.UpdateOrdinal(getname.NewName, ViewTabs.SelectedTabPageIndex)
                ' SaveViewLayout writes the new tab's state before SyncViewOrdinals renumbers the
                ' collection.
                SaveViewLayout(newtab) 'SyncViewOrdinals updates the _PageIndex of all the members of the view collection. So we need to save this view now before calling SyncViewOrdinals below
                SyncViewOrdinals()
                ' Listeners receive the rebuilt list of reports and the index of the new tab.
                RaiseEvent SyncReportInfo(Me, BuildCurrentReportsArray(), ViewTabs.SelectedTabPageIndex)
                Application.DoEvents()

                ' The new view starts unlocked with no stored collapsed state, whatever
                ' CopyViewSettings brought over.
                BSreportViewMasterDefault.cChartLockChart = False
                BSreportViewMasterDefault.ViewCollapsedStateAtLockingBase64 = ""
                UnlockChart()
                Application.DoEvents()

                getname = Nothing
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Copies only the grid layout stream of LikeView into a new view. Options, sticky notes and
    ''' field options are not copied, and SyncViewOrdinals is not called.
    ''' </summary>
    Private Sub CreateNewViewLike(ByVal LikeView As DevExpress.XtraTab.XtraTabPage)
        Dim newtab As DevExpress.XtraTab.XtraTabPage = Nothing

        ' Get New Tab's name from the user
        Dim getname As New GetNameForm
        Dim BSreportViewMasterDefault As QueryDesigner.Documents.BlueSkyOlapReportView

        getname.Setup("View name:", "Name")
        getname.Value = "Untitled"
        getname.ShowDialog()
        If getname.Status Then
            'Verify uniqueness
            If Not m_Report.Views.ItemData(getname.NewName) Is Nothing Then
                NorteVo.Globals.bsMessageBox("There is already a view with this name, please enter a name that is unique to this report", , bsMsgBox.MsgBoxStyle.Exclamation, "Validation")
                Exit Sub
            End If

            ' Need to save something regardless
            SaveViewLayout(LikeView)
            Dim bsr As QueryDesigner.Documents.BlueSkyOlapReportView
            Dim ms As System.IO.MemoryStream
            ' LikeView must have a view record, because bsr is used below without a Nothing check.
            bsr = m_Report.Views.ItemData(LikeView.Text)
            BSreportViewMasterDefault = New QueryDesigner.Documents.BlueSkyOlapReportView(getname.NewName)
            ' ToArray copies the bytes, and the new MemoryStream wraps that copy, so later saves
            ' to one view leave the other's stream unchanged.
            ms = New System.IO.MemoryStream(bsr.ViewMemoryStream.ToArray)
            BSreportViewMasterDefault.ViewMemoryStream = ms
            m_Report.Views.Add(BSreportViewMasterDefault)
            newtab = New DevExpress.XtraTab.XtraTabPage()
            newtab.Name = "tp" + getname.NewName
            newtab.Text = getname.NewName
            ViewTabs.TabPages.Add(newtab)
            ' Selecting the tab raises SelectedPageChanged, which loads the copied layout through
            ' the new record.
            ViewTabs.SelectedTabPage = newtab
            m_Report.Views.UpdateOrdinal(getname.NewName, ViewTabs.SelectedTabPageIndex)
            RaiseEvent SyncReportInfo(Me, BuildCurrentReportsArray(), ViewTabs.SelectedTabPageIndex)
        End If
        getname = Nothing
    End Sub

    Private Sub mnuDeleteView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteView.Click
        ' After the delete, m_CurrentView is refreshed from whichever tab is then selected; the
        ' other two handlers do the same after their actions.
        DeleteView(ViewTabs.SelectedTabPage)
        m_CurrentView = GetCurrentViewName()
    End Sub

    Private Sub mnuNewView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewView.Click
        CreateNewView()
        m_CurrentView = GetCurrentViewName()
    End Sub

    Private Sub mnuRenameView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRenameView.Click
        RenameView(ViewTabs.SelectedTabPage)
        m_CurrentView = GetCurrentViewName()
    End Sub

#End Region

#Region " Save and Load Report Layout "

    ''' <summary>
    ''' Stores the selected tab's state into its view record without switching tabs.
    ''' </summary>
    Public Sub SaveCurrentView()
        SaveViewLayout(ViewTabs.SelectedTabPage)
    End Sub

    ''' <summary>
    ''' Stores options, chart details and the full grid layout for the view whose name is page.Text.
    ''' Each stage is timed and appended to m_LastLoadOverview. The options stage and the chart
    ''' stage swallow their exceptions, so the layout stream is still saved when either fails.
    ''' </summary>
    Private Sub SaveViewLayout(ByVal page As DevExpress.XtraTab.XtraTabPage)
        Dim ms As System.IO.MemoryStream
        Dim bsro As BlueSkyOlapReportViewOptions
        Dim sw As New Stopwatch
        Dim nl As String = vbNewLine

        If Not page Is Nothing Then
            If Not ((m_Report Is Nothing) OrElse (m_Report.Views Is Nothing)) Then

                ' Need to save something regardless
                GridView1.OptionsLayout.Columns.AddNewColumns = True
                GridView1.OptionsLayout.StoreAllOptions = True
                GridView1.OptionsLayout.StoreAppearance = True
                GridView1.OptionsLayout.StoreDataSettings = True
                GridView1.OptionsLayout.StoreVisualOptions = True

                Try
                    sw.Start()
                    bsro = GetViewReportOptions()
                    m_Report.Views.UpdateViewOptions(page.Text, bsro)
                    sw.Stop()

                    ' The five-space indent nests these timings under the "Entering Save View
                    ' Layout" line written by ViewTabs_SelectedPageChanged.
                    m_LastLoadOverview = m_LastLoadOverview & "     Updating View options: " & sw.ElapsedMilliseconds.ToString & " ms" & nl
                    sw.Reset()
                Catch ex As Exception

                End Try

                sw.Start()

                Try
                    Dim bsr As QueryDesigner.Documents.BlueSkyOlapReportView
                    bsr = m_Report.Views.ItemData(page.Text)
                    If Not bsr Is Nothing Then
                        ' The chart type and height are stored only when the chart has a first
                        ' series with a view. The title height below is stored for every existing
                        ' record.
                        If Not ((Me.Chart.Series Is Nothing) OrElse (Me.Chart.Series.Count <= 0)) Then
                            If (Not Me.Chart.Series(0) Is Nothing AndAlso Not Me.Chart.Series(0).View Is Nothing) Then
                                m_Report.Views.ItemData(page.Text).LastChartType = Me.Chart.Series(0).View.ToString
                                m_Report.Views.ItemData(page.Text).cChartHeight = Me.Chart.Height
                            End If
                        End If

                        m_Report.Views.ItemData(page.Text).ViewTitleHeight = pnlReportTitle.Height
                        UpdateSortValues(bsr)
                    End If
                Catch ex As Exception

                End Try

                sw.Stop()
                m_LastLoadOverview = m_LastLoadOverview & "     Saving the last viewed Chart: " & sw.ElapsedMilliseconds.ToString & " ms" & nl
                sw.Reset()

                sw.Start()
                ' Each save builds a fresh stream and rewinds it to position 0, so it is ready to
                ' be read from the start.
                ms = New IO.MemoryStream
                GridView1.SaveLayoutToStream(ms, DevExpress.Utils.OptionsLayoutBase.FullLayout)
                ms.Flush()
                ms.Seek(0, IO.SeekOrigin.Begin)

                m_Report.Views.UpdateViewStream(page.Text, ms)
                sw.Stop()
                m_LastLoadOverview = m_LastLoadOverview & "     Saving Layout to stream: " & sw.ElapsedMilliseconds.ToString & " ms" & nl
                sw.Reset()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Restores a view's saved state onto GridView1 in this order: layout stream and colors, field
    ''' sync against the data source, toggle options, then chart type. Nothing happens when the
    ''' record or its stream is missing or empty, so a view with no saved stream leaves the grid as
    ''' it is.
    ''' </summary>
    Private Sub LoadViewLayout(ByVal ViewName As String)
        Dim bsr As QueryDesigner.Documents.BlueSkyOlapReportView
        Dim nl As String = vbNewLine
        Dim msg As String = ""
        Dim sw As New Stopwatch
        Dim missingUFs As New ArrayList
        Dim bsroo As BlueSkyOlapReportViewOptions
        Dim rev As bsMsgBox.ReturnValues

        If Not (m_Report Is Nothing) Then
            sw.Start()
            bsr = m_Report.Views.ItemData(ViewName)
            sw.Stop()
            m_LastLoadOverview = m_LastLoadOverview & "     Obtaining Report: " & sw.ElapsedMilliseconds.ToString & " ms" & nl
            sw.Reset()
            If Not (bsr Is Nothing) AndAlso Not (bsr.ViewMemoryStream Is Nothing) Then
                If bsr.ViewMemoryStream.Length > 0 Then

                    ' Sticky notes stay hidden while the layout changes and are shown again only
                    ' after the chart is set.
                    HideStickyNotes()
                    ClearErroredFunctionsList()

                    sw.Start()
                    ' Resetting OptionsView puts view options back to their defaults before the
                    ' stream is applied.
                    GridView1.OptionsView.Reset()
                    GridView1.OptionsLayout.Columns.AddNewColumns = True
                    GridView1.RestoreLayoutFromStream(bsr.ViewMemoryStream, DevExpress.Utils.OptionsLayoutBase.FullLayout)
                    SetCurrentColors()
                    sw.Stop()
                    m_LastLoadOverview = m_LastLoadOverview & "     Restoring layout from stream: " & sw.ElapsedMilliseconds.ToString & " ms" & nl
                    sw.Reset()

                    sw.Start()
                    ' msg and missingUFs work together below: a non-blank msg prompts the user,
                    ' and a Yes answer passes missingUFs to RemoveMissingFields.
                    msg = SyncReportFieldsToDataSource(missingUFs)
                    sw.Stop()
                    m_LastLoadOverview = m_LastLoadOverview & "     Syncronizing Fields to data source: " & sw.ElapsedMilliseconds.ToString & " ms" & nl
                    sw.Reset()

                    sw.Start()
                    Try
                        ' A failure in the options stage or the chart stage is swallowed, so the
                        ' remaining stages and ShowStickyNotes still run.
                        bsroo = m_Report.Views.GetViewOptions(ViewName)
                        SetViewReportOptions(bsroo)
                    Catch ex As Exception

                    End Try

                    sw.Stop()
                    m_LastLoadOverview = m_LastLoadOverview & "     Setting Report options: " & sw.ElapsedMilliseconds.ToString & " ms" & nl
                    sw.Reset()

                    sw.Start()
                    Try
                        SetLastChartType(ViewName)
                        SetReportAndChartOptions(False, "LoadViewLayout") 'Show the last chart type
                    Catch ex As Exception

                    End Try

                    sw.Stop()
                    m_LastLoadOverview = m_LastLoadOverview & "     Setting selected chart: " & sw.ElapsedMilliseconds.ToString & " ms" & nl
                    sw.Reset()

                    ShowStickyNotes()
                    ' A Nothing or blank msg skips the prompt. Otherwise two line breaks and the
                    ' question are appended, and only a Yes answer removes the fields.
                    If msg IsNot Nothing AndAlso msg.Trim <> "" Then
                        msg = msg & nl & nl & "Do you want to remove the fields from this report?"
                        rev = NorteVo.Globals.bsMessageBox(msg, bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Exclamation, "Question")
                        If rev = bsMsgBox.ReturnValues.Yes Then 'YES
                            RemoveMissingFields(missingUFs)
                        End If
                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the eight toolbar toggles into a new options object. On any exception it returns a
    ''' default-constructed object, so the caller never receives Nothing.
    ''' </summary>
    Private Function GetViewReportOptions() As BlueSkyOlapReportViewOptions
        Dim bsro As BlueSkyOlapReportViewOptions

        Try
            bsro = New BlueSkyOlapReportViewOptions
            bsro.HighlightEvenRows = btnColorEvenRows.Checked
            bsro.HighlightOddRows = btnColorOddRows.Checked
            bsro.ShowColumnHeaders = btnShowColumnHeaders.Checked
            bsro.ShowHorizontalLines = btnShowHorizontalLines.Checked
            bsro.ShowVerticalLines = btnShowVerticalLines.Checked
            bsro.ShowFooter = btnShowFooter.Checked
            bsro.ShowTotalsFar = btnShowTotalsFar.Checked
            bsro.ShowTotalsNear = btnShowTotalsNear.Checked
        Catch ex As Exception
            bsro = New BlueSkyOlapReportViewOptions
        End Try

        Return bsro
    End Function

    ''' <summary>
    ''' The reverse of GetViewReportOptions. If options is Nothing, the first assignment throws and
    ''' the method exits with every button unchanged.
    ''' </summary>
    Private Sub SetViewReportOptions(ByVal options As BlueSkyOlapReportViewOptions)
        Try
            btnShowColumnHeaders.Checked = options.ShowColumnHeaders
            btnShowHorizontalLines.Checked = options.ShowHorizontalLines
            btnColorEvenRows.Checked = options.HighlightEvenRows
            btnColorOddRows.Checked = options.HighlightOddRows
            btnShowVerticalLines.Checked = options.ShowVerticalLines
            btnShowFooter.Checked = options.ShowFooter
            btnShowTotalsFar.Checked = options.ShowTotalsFar
            btnShowTotalsNear.Checked = options.ShowTotalsNear
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

#End Region

#Region " Tab Change "

    ''' <summary>
    ''' Moves curTab, recorded by ViewTabs_MouseDown, live as the pointer crosses other tab headers.
    ''' When the hovered tab lies before curTab, the target is the hovered tab's own index;
    ''' otherwise it is one past it. For example, with tabs A, B, C and curTab C over A, the target
    ''' is 0. Each move calls SyncViewOrdinals and raises SyncReportInfo.
    ''' </summary>
    Private Sub ViewTabs_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles ViewTabs.DragOver
        Dim Tab As DevExpress.XtraTab.XtraTabControl
        Tab = CType(sender, DevExpress.XtraTab.XtraTabControl)
        Dim MyTabHitInfo As DevExpress.XtraTab.ViewInfo.XtraTabHitInfo
        Dim moved = False

        If Tab Is Nothing Then
            Return
        End If

        MyTabHitInfo = Tab.CalcHitInfo(Tab.PointToClient(New Point(e.X, e.Y)))
        If Not (MyTabHitInfo Is Nothing) AndAlso Not (MyTabHitInfo.Page Is Nothing) Then
            ' Tabs are compared by text, the same key used for view records, so hovering over
            ' curTab itself moves nothing.
            If Not (MyTabHitInfo.Page.Text = curTab.Text) Then
                ' now we have a target tab page to be dropped on..
                If (Tab.TabPages.IndexOf(MyTabHitInfo.Page) < Tab.TabPages.IndexOf(curTab)) Then
                    ' moving forward
                    Tab.TabPages.Move(Tab.TabPages.IndexOf(MyTabHitInfo.Page), curTab)
                    moved = True
                    SyncViewOrdinals()
                    RaiseEvent SyncReportInfo(Me, BuildCurrentReportsArray(), ViewTabs.SelectedTabPageIndex)
                Else
                    ' moving backward
                    Tab.TabPages.Move(Tab.TabPages.IndexOf(MyTabHitInfo.Page) + 1, curTab)
                    moved = True
                    SyncViewOrdinals()
                    RaiseEvent SyncReportInfo(Me, BuildCurrentReportsArray(), ViewTabs.SelectedTabPageIndex)
                End If
            End If
            ' The Move effect is shown over any tab header, curTab's included; elsewhere the drop
            ' is refused.
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Records the press point and the tab under it, from which ViewTabs_MouseMove starts a drag
    ''' and ViewTabs_DragOver moves that tab. A press off the tab headers records none.
    ''' </summary>
    Private Sub ViewTabs_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ViewTabs.MouseDown
        Dim MyTabHitInfo As DevExpress.XtraTab.ViewInfo.XtraTabHitInfo = ViewTabs.CalcHitInfo(e.Location)
        If e.Button = MouseButtons.Left AndAlso MyTabHitInfo IsNot Nothing AndAlso MyTabHitInfo.Page IsNot Nothing Then
            p = e.Location
            curTab = MyTabHitInfo.Page
        Else
            p = System.Drawing.Point.Empty
        End If
    End Sub

    ''' <summary>
    ''' A drag starts only when ViewTabs_MouseDown recorded a tab, so p is not Empty, and the
    ''' left-button pointer has moved past the system drag size on either axis. For example, with a
    ''' drag width of 4, a 5-pixel horizontal move starts it.
    ''' </summary>
    Private Sub ViewTabs_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ViewTabs.MouseMove
        If e.Button = MouseButtons.Left Then
            ' And and Or evaluate every operand here, which is harmless because each operand is a
            ' plain comparison.
            If (Not p = System.Drawing.Point.Empty) And _
             (Math.Abs(e.X - p.X) > SystemInformation.DragSize.Width Or _
              Math.Abs(e.Y - p.Y) > SystemInformation.DragSize.Height) Then

                ' The tab control itself is passed as the drag data, and ViewTabs_DragOver uses
                ' its sender in the same way.
                ViewTabs.DoDragDrop(sender, DragDropEffects.Move)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Central tab switch: it saves the previous page, loads the new one, reloads exception
    ''' highlights, relocks the chart and fires the workbook info event. The Finally block builds
    ''' the total-time status with a record count.
    ''' </summary>
    Private Sub ViewTabs_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles ViewTabs.SelectedPageChanged
        Dim sw As New Stopwatch
        Dim sw_Overall As New Stopwatch
        Dim nlOverall As String = vbNewLine
        Dim cTotalLoadTime As String = ""

        ' m_LastLoadOverview is cleared even when the handler then exits because m_IsLoading is
        ' set.
        m_LastLoadOverview = ""

        If m_IsLoading Then Exit Sub
        If e Is Nothing Then Exit Sub

        Try
            sw_Overall.Start()

            ' While a workbook is loading, the cursor and status bar are left alone, both here and
            ' in the Finally block.
            If Not m_InLoadingWorkbook Then
                Me.Cursor = Cursors.WaitCursor
            End If
            ' Save the previous page's report settings
            If Not (e.PrevPage Is Nothing) Then
                m_LastLoadOverview = m_LastLoadOverview & "Entering Save View Layout" & nlOverall
                ' Saving must come before loading, because both use the single GridView1. Loading
                ' first would replace the outgoing tab's layout before it was stored.
                SaveViewLayout(e.PrevPage)
            End If

            If Not (e.Page Is Nothing) Then
                m_LastLoadOverview = m_LastLoadOverview & "Entering Load View Layout" & nlOverall
                LoadViewLayout(e.Page.Text)

                sw.Start()
                Try
                    ' Highlights are loaded per view name onto GridView1 after the layout restore,
                    ' and a failure here does not stop the switch.
                    m_Report.ExceptionHighlights.LoadHighlights(GridView1, e.Page.Text)
                Catch ex As Exception

                End Try

                sw.Stop()

                m_LastLoadOverview = m_LastLoadOverview & "Loading exception highlights: " & sw.ElapsedMilliseconds.ToString & " ms" & nlOverall
                sw.Reset()

                ' It's necessary to re-lock the chart if it was lock previously since sorts on
                ' any locked column have to be turned off.
                sw.Start()
                Dim bsrview As QueryDesigner.Documents.BlueSkyOlapReportView
                bsrview = m_Report.Views.ItemData(e.Page.Text)
                m_CurrentView = GetCurrentViewName()
                If Not bsrview Is Nothing Then
                    ' The chart is relocked only when the new tab has a view record.
                    RelockTheChartIfLocked()
                End If

                sw.Stop()
                m_LastLoadOverview = m_LastLoadOverview & "Loading sorts: " & sw.ElapsedMilliseconds.ToString & " ms" & nlOverall
                sw.Reset()

                Me.FireWorkbookInfoEvent()
                m_LastLoadOverview = m_LastLoadOverview & "Completed" & nlOverall
            End If
        Catch Ex As Exception
            ' On error the cursor is reset before the message, although the Finally block may
            ' reset it again.
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(Ex.Message, , , "Error")
        Finally
            If Not (sw_Overall Is Nothing) Then
                sw_Overall.Stop()
                cTotalLoadTime = "Total report load time: " & sw_Overall.ElapsedMilliseconds.ToString & " ms "
                If Not (m_Report Is Nothing) Then
                    ' With m_ConfigureForDataSet set, the count comes from the first table of
                    ' DatasetResultsDS; otherwise it comes from DatasetResults. For example, 350
                    ' ms and 1200 rows give "Total report load time: 350 ms (Record count: 1200)".
                    If (m_ConfigureForDataSet) Then
                        If Not (m_Report.DatasetResultsDS Is Nothing) Then
                            If (m_Report.DatasetResultsDS.Tables.Count > 0) Then
                                cTotalLoadTime = cTotalLoadTime & "(Record count: " & m_Report.DatasetResultsDS.Tables(0).Rows.Count.ToString & ")"
                            End If
                        End If
                    Else
                        If Not m_Report.DatasetResults Is Nothing Then
                            cTotalLoadTime = cTotalLoadTime & "(Record count: " & m_Report.DatasetResults.Rows.Count.ToString & ")"
                        End If
                    End If
                End If
                sw_Overall.Reset()
            End If

            If Not m_InLoadingWorkbook Then
                Me.Cursor = Cursors.Default
                m_LastLoadStatusMsg = cTotalLoadTime
                UpdateStatus(m_LastLoadStatusMsg & " (Grid Rows: " & GetFormattedGridRowCount() & ")", False)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Selects the first tab whose text exactly equals RptName, which raises the usual save and
    ''' load. When no tab matches, the selection is left as it was.
    ''' </summary>
    Public Sub SwitchToReport(ByVal RptName As String)
        Dim t As DevExpress.XtraTab.XtraTabPage
        Try
            For Each t In Me.ViewTabs.TabPages
                If t.Text = RptName Then
                    Me.ViewTabs.SelectedTabPage = t
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

#End Region


#Region " Multi Tier Sort Logic "

    Private Sub SetPreCreatedDataLevelSort(ByVal SortedFields As QueryDesigner.Documents.BlueSkyOlapSortedFields)
    End Sub

    Private Sub ClearDataLevelSorts()
    End Sub

    Private Sub UpdateSortValues(ByRef v As QueryDesigner.Documents.BlueSkyOlapReportView)
    End Sub
#End Region

#Region " Toolbar "
    ''' <summary>
    ''' This handler and the next both open ShowFormatDialog, differing only in the argument, 0 or
    ''' 1.
    ''' </summary>
    Private Sub bbFormat_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbFormat.ItemClick
        ShowFormatDialog(0)
    End Sub

    Private Sub bbExceptionHighlighting_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbExceptionHighlighting.ItemClick
        ShowFormatDialog(1)
    End Sub

    Private Sub btnBestFitColumns_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnBestFitColumns.ItemClick
        GridView1.BestFitColumns()
    End Sub

    Private Sub btnDollars_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDollars.ItemClick
        FormatFieldToDollars()
    End Sub

    Private Sub btnCommas_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCommas.ItemClick
        FormatFieldWithCommas()
    End Sub

    Private Sub btnAddDecimals_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAddDecimals.ItemClick
        AddDecimals(1)
    End Sub

    Private Sub btnSubtractDecimals_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSubtractDecimals.ItemClick
        SubtractDecimals(1)
    End Sub

    ''' <summary>
    ''' Applies the dollar format to the focused column. In demand-planning mode it also applies it
    ''' to the column at the same absolute index in the history, uf and lf detail views. Each detail
    ''' view has its own Try, so a failure in one still lets the others be formatted.
    ''' </summary>
    Private Sub FormatFieldToDollars()
        Dim idx As Integer
        Dim p As DevExpress.XtraGrid.Columns.GridColumn = Nothing
        Try
            p = GridView1.FocusedColumn
            If Not p Is Nothing Then
                FormatColumnToDollars(p)
                If m_ConfigureForDemandPlanning Then
                    If (Not GridView1 Is Nothing AndAlso Not GridView1.FocusedColumn Is Nothing) Then
                        ' These columns are parallel. So if we find one of them to set the default att_type
                        ' on, we should set it on these other columns.
                        idx = GridView1.FocusedColumn.AbsoluteIndex
                        ' Obtain the reference to the corresponding column in the history grid
                        If Not m_HistoryDetailView Is Nothing AndAlso m_HistoryDetailView.Columns.Count >= idx Then
                            Try
                                p = m_HistoryDetailView.Columns(idx)
                                If Not p Is Nothing Then
                                    FormatColumnToDollars(p)
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                        ' Obtain the reference to the corresponding column in the uf grid
                        If Not m_ufDetailView Is Nothing AndAlso m_ufDetailView.Columns.Count >= idx Then
                            Try
                                p = m_ufDetailView.Columns(idx)
                                If Not p Is Nothing Then
                                    FormatColumnToDollars(p)
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                        ' Obtain the reference to the corresponding column in the lf grid
                        If Not m_lfDetailView Is Nothing AndAlso m_lfDetailView.Columns.Count >= idx Then
                            Try
                                p = m_lfDetailView.Columns(idx)
                                If Not p Is Nothing Then
                                    FormatColumnToDollars(p)
                                End If
                            Catch ex As Exception

                            End Try
                        End If

                    End If
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Acts only when the column has a format string. It keeps the decimal count that GuessDecimals
    ''' reads from the old format, and keeps comma grouping only when the old format contained a
    ''' comma. Otherwise the ungrouped "$##########0" pattern is used.
    ''' </summary>
    Private Sub FormatColumnToDollars(ByVal p As DevExpress.XtraGrid.Columns.GridColumn)
        Dim decimals As Integer = 0
        Dim gsi As DevExpress.XtraGrid.GridSummaryItem
        Dim visstr As String = ""
        If (Not p Is Nothing) AndAlso (Not p.DisplayFormat Is Nothing) AndAlso (Not p.DisplayFormat.FormatString Is Nothing) Then
            decimals = GuessDecimals(p.DisplayFormat.FormatString)
            p.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            If (p.DisplayFormat.FormatString.Contains(",")) Then
                p.DisplayFormat.FormatString = "$##,###,###,##0" & BuildDecimals(decimals)
            Else
                p.DisplayFormat.FormatString = "$##########0" & BuildDecimals(decimals)
            End If
            ' Count summaries keep a "Count: " prefix. For example, the pattern "$##########0" on
            ' a Count summary gives "Count: {0:$##########0}".
            If p.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count Then
                visstr = "Count: "
            Else
                visstr = ""
            End If
            p.SummaryItem.DisplayFormat = visstr & "{0:" & p.DisplayFormat.FormatString & "}"
            ' The group summary for the same field, when one exists, receives the same display
            ' format as the column's footer summary.
            gsi = GridView1.GroupSummary(p.FieldName)
            If Not gsi Is Nothing Then
                gsi.DisplayFormat = visstr & "{0:" & p.DisplayFormat.FormatString & "}"
            End If
        End If
    End Sub

#End Region


End Class

End Namespace
