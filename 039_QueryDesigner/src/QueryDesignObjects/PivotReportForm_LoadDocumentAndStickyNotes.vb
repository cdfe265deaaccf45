' Loads a serialized workbook into this pivot form, builds each view's sticky notes, and fills the
' grid from cached or freshly run data. LoadDocument deserializes the XML into m_Report and calls
' InitStickyNotes, which turns each view's StickyNoteDefs into StickyNote controls held in
' StickyNoteArray. It then initializes the report and checks for scheduled data. Next it either
' reads the last cache through ReadFromLastKnownCache or runs a local report, and binds the
' results with saved sorts, selection and collapsed state. ShowStickyNotes and HideStickyNotes
' move the current view's note controls on and off the form, and SyncronizeStickyNotes rebuilds
' StickyNoteDefs from those controls. Timing lines collect in Message and are stored in
' m_LastLoadOverview.
Imports DevExpress.XtraBars
Imports NorteVo
Imports BrasaZa.DatabaseClasses
Imports System.IO
Imports QueryDesigner.Documents

Namespace QueryDesignObjects
    Partial Public Class PivotReportForm
        Inherits DevExpress.XtraEditors.XtraForm

#Region " Report Workbook-Level Declarations "

#Region " Variables "

#End Region

#Region " Controls "

#End Region

#End Region

#Region "Load Workbook/Document"

        ''' <summary>
        ''' Returns the result of InitAfterOpen, or an empty string when deserialization gives
        ''' Nothing or an exception comes first. AskToRun comes back True only when loading ends
        ''' with no dataset results. Errors are shown in a message box rather than thrown to the
        ''' caller.
        ''' </summary>
        Public Function LoadDocument(ByVal ReportXML As String, ByVal WebServiceURL As String, ByVal CurrentUserName As String, ByVal CurrentUserId As Integer, ByVal cacheDBFileName As String, ByVal IsDSSFile As Boolean, ByVal ConnectType As Documents.BlueSkyOlapReport.ConnectivityTypes, ByRef AskToRun As Boolean) As String
            Dim Message As String = ""
            Dim bSavedFormatRB As Boolean = False

            Const LF As String = vbNewLine

            Dim LoadResult As String = ""
            Dim DocManager As Documents.ValtaTecOlapReportManager
            Dim Points() As System.Drawing.Point
            Dim swTotal As Stopwatch
            Dim distinctCountResults As String = "0"
            Dim IsScheduled As Boolean = False
            Dim scheduleStatusMessage As String = ""
            Dim isCurUserOwner As Boolean = False
            Dim ScheduleUserDbFolderBasePath As String = ""
            Dim swTotalLoad As Stopwatch

            ' Cleared first so the caller never sees a value left over from an earlier load.
            AskToRun = False

            swTotal = New Stopwatch
            swTotalLoad = New Stopwatch

            'Set a global variable to know whether the workbook is currently loading or not so field links don't
            ' reset themselves during load...
            Me.m_InLoadingWorkbook = True

            ' LOAD_KEY records which stage the load has reached, moving through START, INIT, READ
            ' DB, Fx COMPILE, Apply Sorts and SET DATASET.
            LOAD_KEY = "START"

            ClearErroredFunctionsList()

            ShowLoadingPanel("Loading...")

            ' Lets the loading panel paint before the long, blocking work on the UI thread starts.
            Application.DoEvents()

            Try
                Me.Cursor = Cursors.WaitCursor

                m_IsLoading = True

                swTotalLoad.Start()

                UpdateStatusWithDoEvents("Opening Workbook...", False)

                'Deserialize the report back into an object model...
                DocManager = New Documents.ValtaTecOlapReportManager
                ' If this gives Nothing, the whole body is skipped: LoadResult stays empty,
                ' bSavedFormatRB stays False, and the Finally block only cleans up.
                m_Report = DocManager.DeserializeFromText(ReportXML)

                If m_Report IsNot Nothing Then

                    LoadRunModeCombo()

                    ' Runs straight after deserialization so every view has non-null
                    ' StickyNoteArray and StickyNoteDefs collections before anything else uses
                    ' them.
                    InitStickyNotes()

                    ' A DSS file gets its cache path and DSS init mode. The local-scope check
                    ' below runs afterwards, so for a local-scope report LocalOnlyReport wins.
                    If IsDSSFile = True Then
                        m_Report.DSSCacheDatabasePath = cacheDBFileName
                        m_Report.InitMode = Documents.BlueSkyOlapReport.InitModes.DSSReportFile
                    End If

                    If m_Scope = Globals.Scopes.Local Then
                        m_Report.InitMode = Documents.BlueSkyOlapReport.InitModes.LocalOnlyReport
                    End If

                    m_CurUserName = CurrentUserName

                    swTotal.Start()

                    LOAD_KEY = "INIT"

                    SetupEventHandlers()

                    'Create the views
                    InitCreateViewTabs()

                    'set the chart palette(s) ONLY if this is a new chart...
                    InitChartPalette()

                    DocManager.Cleanup()

                    swTotal.Stop()

                    ' Each timing line gives milliseconds and seconds; VB's "/" gives a Double, so
                    ' 1500 ms shows as "1500ms (1.5 sec)".
                    Message = "Setup Routines: " + swTotal.ElapsedMilliseconds.ToString + "ms (" + (swTotal.ElapsedMilliseconds / 1000).ToString + " sec)" + vbNewLine

                    swTotal.Reset()

                    Me.Text = "ValtaTec Workbook [" + m_Report.ReportName + "]"

                    If IsDSSFile = False Then
                        If m_Scope = Globals.Scopes.Enterprise Then
                            ' Owner names are compared case-insensitively, so "jsmith" and
                            ' "JSMITH" count as the same user and get no "[Shared]" tag.
                            If CurrentUserName.ToUpper <> m_Report.Owner.ToUpper Then
                                Me.Text += "[Shared]"
                            End If
                        End If
                    Else
                        Me.Text += "[DSS File]"
                        ' DSS files hide the run-mode combo, so the user cannot change how the
                        ' file is run.
                        cboRunModes.Visibility = BarItemVisibility.Never
                    End If

                    ' Marks that setup got this far, so the Finally block applies chart
                    ' transparency and saves the timing overview only for a report that got past
                    ' setup.
                    bSavedFormatRB = True

                    UpdateStatusWithDoEvents("Initializing Workbook...", False)

                    ' This value is what LoadDocument returns. Initialization must come before the
                    ' schedule check, which reads Connectivity, CurrentUserId and DatasetManager
                    ' from the report.
                    LoadResult = m_Report.InitAfterOpen(WebServiceURL, ConnectType, CurrentUserId, CurrentUserName)

                    'CHECK FOR SCHEDULE DATA
                    'Set the scheduled cache path...
                    If m_Report.Connectivity = Documents.BlueSkyOlapReport.ConnectivityTypes.Online Then
                        ' Scheduled data is only checked for online reports that are not DSS
                        ' files. Any failure in this block is swallowed and loading goes on.
                        If m_Report.InitMode <> Documents.BlueSkyOlapReport.InitModes.DSSReportFile Then
                            Try

                                UpdateStatusWithDoEvents("Checking for scheduled data...", False)

                                ' Owner and non-owner get different schedule database paths; only
                                ' the last argument passed to GetScheduledDatabasePath differs.
                                If m_Report.CurrentUserId <> m_Report.OwnerId Then
                                    isCurUserOwner = False
                                    ScheduleUserDbFolderBasePath = m_Report.DatasetManager.GetScheduledDatabasePath(m_Report.ReportName, m_Report.Owner, Me.m_CurUserName, True)
                                Else
                                    isCurUserOwner = True
                                    ScheduleUserDbFolderBasePath = m_Report.DatasetManager.GetScheduledDatabasePath(m_Report.ReportName, m_Report.Owner, Me.m_CurUserName, False)
                                End If

                                ' Reset before the check so that, if IsScheduled throws, the form
                                ' keeps False rather than a value from an earlier load.
                                Me.m_IsScheduled = False

                                ' The schedule check looks for CACHE.DB under the base path chosen
                                ' above.
                                IsScheduled = m_Report.DatasetManager.IsScheduled(m_Report.ReportName, m_Report.Owner, False, ScheduleUserDbFolderBasePath + "CACHE.DB", scheduleStatusMessage)
                                Me.m_IsScheduled = IsScheduled

                                If IsScheduled = True Then

                                    UpdateStatusWithDoEvents("Downloading scheduled workbook data", False)

                                    Try
                                        ' The owner's copy is downloaded under the owner's name,
                                        ' and a non-owner's under the current user's name with the
                                        ' last flag set. A failed download is ignored and the
                                        ' existing cache is used.
                                        If isCurUserOwner = True Then
                                            'download to the user's cache DB if they are the owner
                                            m_Report.DatasetManager.DownloadScheduledDatabase(m_Report.ReportName, m_Report.Owner, m_Report.Owner, True, False)
                                        Else
                                            'download to the user's cache DB if they are not the owner
                                            m_Report.DatasetManager.DownloadScheduledDatabase(m_Report.ReportName, m_Report.Owner, Me.m_CurUserName, True, True)
                                        End If

                                    Catch ex As Exception
                                        'ignore exceptions here...
                                    Finally

                                    End Try

                                End If

                            Catch ex As Exception
                                'don't do anything...
                            End Try


                        End If
                    End If

                    UpdateStatusWithDoEvents("Reading data...", False)

                    ' Non-local scopes read the last cache file. Local scope resets its
                    ' connections and runs the report instead, and shows any error without
                    ' stopping the load.
                    If m_Scope <> Globals.Scopes.Local Then

                        LOAD_KEY = "READ DB"


                        swTotal.Start()
                        Message += ReadFromLastKnownCache()
                        swTotal.Stop()

                        Message += "Total DB Read Routines: " + swTotal.ElapsedMilliseconds.ToString + "ms (" + (swTotal.ElapsedMilliseconds / 1000).ToString + " sec)" + vbNewLine
                        swTotal.Reset()
                    Else
                        Try
                            Me.Cursor = Cursors.WaitCursor

                            ResetLocalReportConnections()

                            RunReport()
                        Catch ex As Exception
                            Me.Cursor = Cursors.Default
                            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.ERRORIMG, "Error")
                        Finally
                            Me.Cursor = Cursors.Default
                        End Try
                    End If

                    'Now Compile all the functions and tooltips...
                    LOAD_KEY = "Fx COMPILE"

                    swTotal.Start()
                    ' Compiles functions only after the data read or run, before results are bound
                    ' to the grid.
                    Me.CompileAllFunctions()
                    swTotal.Stop()

                    Message += "Compile Fx Routines: " + swTotal.ElapsedMilliseconds.ToString + " milliseconds (" + (swTotal.ElapsedMilliseconds / 1000).ToString + " sec)" + vbNewLine
                    swTotal.Reset()

                    ' With no results, the Else branch sets AskToRun so the caller can offer to
                    ' run the report.
                    If m_Report.DatasetResults IsNot Nothing Then

                        Dim view As Documents.BlueSkyOlapReportView


                        UpdateStatusWithDoEvents("Loading Workbook...", False)

                        LOAD_KEY = "Apply Sorts"
                        swTotal.Start()

                        'Apply any sorts to the data source...

                        view = m_Report.Views.ItemData(Me.ViewTabs.SelectedTabPage.Text)
                        ' The view is looked up by the selected tab's caption. Sorts are set here,
                        ' before the full results are bound below.
                        If view IsNot Nothing Then
                            Me.SetPreCreatedDataLevelSort(view.SortedFields)
                            Me.SetPreCreatedCustomSorts(view, False)
                        End If

                        swTotal.Stop()
                        Message += "Sort Routines: " + swTotal.ElapsedMilliseconds.ToString + "ms (" + (swTotal.ElapsedMilliseconds / 1000).ToString + " sec)" + vbNewLine
                        swTotal.Reset()


                        LOAD_KEY = "SET DATASET"
                        swTotal.Start()


                        ' On the cache path, this replaces the column-only clone bound in
                        ' ReadFromLastKnownCache with the full result table.
                        grd.DataSource = m_Report.DatasetResults

                        ' The stopwatch is still running here; reading ElapsedMilliseconds while
                        ' it runs is allowed.
                        Message += "Setting Grid DataSource (full results): " + swTotal.ElapsedMilliseconds.ToString + "ms (" + (swTotal.ElapsedMilliseconds / 1000).ToString + " sec)" + vbNewLine
                        swTotal.Reset()

                        swTotal.Start()
                        'set pre-selected cells if any...
                        If m_Report.DatasetResults IsNot Nothing Then
                            ' Selection is restored only when there are rows and the saved cell
                            ' array has at least one entry.
                            If m_Report.DatasetResults.Rows.Count > 0 Then
                                If view IsNot Nothing Then
                                    If view.SelectedCells IsNot Nothing Then
                                        If view.SelectedCells.GetUpperBound(0) >= 0 Then
                                            Try
                                                ' AdjustSelectedCells fits the saved points to the
                                                ' grid's current row and column counts. The last
                                                ' point becomes the focused cell, and all of them
                                                ' become the selection.
                                                Points = AdjustSelectedCells(view.SelectedCells, Me.grd.Cells.RowCount, Me.grd.Cells.ColumnCount)
                                                Me.grd.Cells.FocusedCell = Points(Points.GetUpperBound(0))
                                                Me.grd.Cells.MultiSelection.SetSelection(Points)
                                            Catch ex As Exception
                                                'ignore losing current selection...
                                            End Try

                                        End If
                                    End If
                                End If
                            End If
                        End If
                        swTotal.Stop()
                        Message += "Pre-selected Cell Routines: " + swTotal.ElapsedMilliseconds.ToString + "ms (" + (swTotal.ElapsedMilliseconds / 1000).ToString + " sec)" + vbNewLine
                        swTotal.Reset()

                        If view IsNot Nothing Then
                            Try
                                If view.ShowViewTitles = True Then
                                    ' A stored title height of 0 falls back to 10 pixels.
                                    Me.pnlReportTitle.Height = IIf(view.ViewTitleHeight = 0, 10, view.ViewTitleHeight)
                                    Me.pnlReportTitle.Visible = True
                                End If
                            Catch ex As Exception
                                'ignore in case there is an issue...
                            End Try
                        End If

                        Me.grd.OptionsFilterPopup.AllowFilterTypeChanging = False

                        swTotalLoad.Stop()

                        ' Stays "0" if there are no rows to count.
                        If Me.m_Report.DatasetResults IsNot Nothing Then
                            If Me.m_Report.DatasetResults.Rows IsNot Nothing Then
                                distinctCountResults = Me.m_Report.DatasetResults.Rows.Count.ToString
                            End If
                        End If


                        Dim viewName As String = ""
                        Try
                            viewName = GetCurrentViewName()
                            ' Reads as "viewName is not Nothing". The chart type is set only for a
                            ' non-blank name, but the collapsed state is loaded whenever the view
                            ' exists.
                            If viewName Is Nothing = False Then
                                If viewName.Trim <> "" Then
                                    SetLastChartType(viewName)
                                End If

                                If Not view Is Nothing Then
                                    Try
                                        ' Collapsed state is applied after the grid has its full
                                        ' data source; a bad stream is ignored.
                                        Me.grd.LoadCollapsedStateFromStream(view.ViewCollapsedStateMemoryStream)
                                        Application.DoEvents()

                                    Catch ex As Exception
                                        'ignore problem with collapsed state
                                    End Try

                                    'relock the titles if necessary
                                    RelockTheChartIfLocked()

                                End If

                            End If
                        Catch ex As Exception
                            'ignore exceptions trying to synch the stored collapsed state to the viewtag variable
                        End Try

                        Message += "Total records read: " + distinctCountResults + LF
                        ' Uses the total-load stopwatch stopped above; for example, 2345 ms and
                        ' 120 rows give "Total load time: 2345ms (2.345 sec) (120 records)".
                        m_LastLoadStatusMsg = "Total load time: " + swTotalLoad.ElapsedMilliseconds.ToString + "ms (" + (swTotalLoad.ElapsedMilliseconds / 1000).ToString + " sec) (" + distinctCountResults + " records)"

                        UpdateStatusWithDoEvents(Me.m_LastLoadStatusMsg + " (Grid Rows: " + GetFormattedGridRowCount() + ")", False)

                    Else
                        Me.Cursor = Cursors.Default

                        ' Tells the caller that no data came back and the report may need running.
                        AskToRun = True

                        swTotalLoad.Stop()

                        UpdateStatusWithDoEvents("0 records returned)", False)

                    End If

                    Me.lblSummation.Caption = ""

                    ' Raised on every successful deserialize, whether or not data was found.
                    FireWorkbookInfoEvent()

                    Application.DoEvents()
                End If

            Catch ex As Exception
                Me.Cursor = Cursors.Default
                bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.ERRORIMG, "Error")
            Finally
                ' Runs even after an error: the loading flag and cursor are reset, filters are
                ' captured, and the loading panel is hidden.
                m_IsLoading = False

                Me.Cursor = Cursors.Default

                Call CaptureCurrentFilters("LoadDocument")

                HideLoadingPanel()

                Application.DoEvents()

                ' Skipped when deserialization failed, so no partial overview is stored.
                If bSavedFormatRB = True Then

                    swTotal.Start()
                    If Me.ViewTabs.SelectedTabPage IsNot Nothing Then
                        ' Transparency is applied to the chart of the selected tab, and only when
                        ' a tab is selected.
                        Me.SetChartTransparency(Me.ViewTabs.SelectedTabPage.Text)
                    End If
                    swTotal.Stop()

                    Message += "Set Chart Transparency: " + swTotal.ElapsedMilliseconds.ToString + "ms (" + (swTotal.ElapsedMilliseconds / 1000).ToString + " sec)" + vbNewLine
                    ' Holds the whole timing breakdown built up during the load.
                    m_LastLoadOverview = Message
                End If

                Application.DoEvents()
            End Try

            Return LoadResult
        End Function

#End Region

#Region "Run Modes"

        'Resets the overriding connection info in order to correct some local connection info...
        Private Sub ResetLocalReportConnections()

            ' Acts only when a resetConn.dat file exists in the application's base folder and an
            ' override connection is set. It then copies server, user, password and other
            ' parameters onto every dataset and every local LOV query.
            Dim ds As DatasetQuery
            Dim path As String = ""

            path = System.AppDomain.CurrentDomain.BaseDirectory
            ' Adds a trailing backslash if the base directory lacks one, so the file name joins
            ' correctly.
            If path(path.Length - 1) <> "\" Then
                path = path + "\"
            End If

            If File.Exists(path + "resetConn.dat") Then

                If m_OverrideLocalConnection IsNot Nothing Then
                    For Each ds In ReportDoc.DatasetObject.DatasetArray
                        ds.LocalDataObject.ConnObject.Server = m_OverrideLocalConnection.Server
                        ds.LocalDataObject.ConnObject.UserName = m_OverrideLocalConnection.UserName
                        ds.LocalDataObject.ConnObject.Password = m_OverrideLocalConnection.Password
                        ds.LocalDataObject.ConnObject.OtherParams = m_OverrideLocalConnection.OtherParams

                        ' Rebuilt after all four values are assigned, so the connect string
                        ' reflects the override.
                        ds.LocalDataObject.ConnObject.BuildConnectString()
                    Next

                    For Each ds In ReportDoc.DatasetObject.LocalLOVQueries
                        ds.LocalDataObject.ConnObject.Server = m_OverrideLocalConnection.Server
                        ds.LocalDataObject.ConnObject.UserName = m_OverrideLocalConnection.UserName
                        ds.LocalDataObject.ConnObject.Password = m_OverrideLocalConnection.Password
                        ds.LocalDataObject.ConnObject.OtherParams = m_OverrideLocalConnection.OtherParams

                        ds.LocalDataObject.ConnObject.BuildConnectString()
                    Next
                End If
            End If

        End Sub

#End Region

#Region "Sticky Notes"

        ''' <summary>
        ''' Tags are compared as strings; every other note in the current view is deselected, and
        ''' the matching note is brought to the front. Errors, such as no current view, are ignored.
        ''' </summary>
        Private Sub StickyNoteSelected(ByVal tag As Object)
            Dim viewName As String

            Try
                viewName = GetCurrentViewName()
                Dim view As Documents.BlueSkyOlapReportView = Me.m_Report.Views.ItemData(viewName)

                If view IsNot Nothing Then
                    For Each sny As QueryDesigner.Controls.StickyNote In view.StickyNoteArray
                        If CStr(sny.Tag) <> CStr(tag) Then
                            sny.IsSelected = False
                        Else
                            sny.BringToFront()
                        End If
                    Next
                End If
            Catch ex As Exception
                'ignore any errors here...
            End Try
        End Sub

        Public Sub ShowStickyNotes()
            Dim viewName As String

            Try

                ' Clears all note controls first, so only the current view's notes remain after a
                ' view switch.
                HideStickyNotes()

                viewName = GetCurrentViewName()
                Dim view As Documents.BlueSkyOlapReportView = Me.m_Report.Views.ItemData(viewName)

                If view IsNot Nothing Then
                    For Each sny As QueryDesigner.Controls.StickyNote In view.StickyNoteArray
                        ' Notes closed by a non-owner stay in the array with HiddenFlag set and
                        ' are skipped here.
                        If sny.HiddenFlag = False Then
                            sny.AddToParent(Me)
                            sny.BringToFront()
                        End If
                    Next
                End If
            Catch ex As Exception
                'ignore any errors here...
            End Try
        End Sub

        Public Sub HideStickyNotes()
            ' Controls are gathered into a list first, because removing them from Me.Controls
            ' while looping over it would break the enumeration.
            Dim aRemoveList As New ArrayList

            For Each c As Control In Me.Controls
                If TypeOf c Is QueryDesigner.Controls.StickyNote Then
                    aRemoveList.Add(c)
                End If
            Next

            For Each c As Control In aRemoveList
                Me.Controls.Remove(c)
            Next
        End Sub

        ''' <summary>
        ''' A new note is placed at (100, 100) with an empty body and a "Note" header. Its Tag and
        ''' Alias are "STICKY" plus the report's StickyNoteCounter, so a counter of 3 gives
        ''' "STICKY3".
        ''' </summary>
        Private Sub btnAddStickyNote_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAddStickyNote.ItemClick
            Try
                Dim sny As New QueryDesigner.Controls.StickyNote(Me)
                sny.Left = 100
                sny.Top = 100
                sny.SkinType = QueryDesigner.Controls.StickyNote.SkinTypes.StickyNote
                sny.Text = ""
                sny.HeaderText = "Note"
                sny.HeaderToolTip = ""
                sny.ShowHeaderDate = False
                Dim iCounter As Integer = 0

                iCounter = Me.m_Report.StickyNoteCounter
                sny.Tag = "STICKY" + iCounter.ToString
                sny.Alias = "STICKY" + iCounter.ToString
                ' Handlers are wired before the note is shown, so closing or selecting it reaches
                ' this form at once.
                AddHandler sny.StickyNoteClosed, AddressOf StickyNoteClosedEvent
                AddHandler sny.StickyNoteSelected, AddressOf StickyNoteSelected
                sny.AddToParent(Me)
                sny.BringToFront()

                Dim viewName As String = Me.GetCurrentViewName
                Dim view As Documents.BlueSkyOlapReportView = Me.m_Report.Views.ItemData(viewName)

                ' The note is stored in the view only if the current view is found; otherwise it
                ' appears on the form but is not kept in any view.
                If view IsNot Nothing Then
                    view.StickyNoteArray.Add(sny)
                End If
            Catch ex As Exception
                bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.ERRORIMG, "Error")
            End Try
        End Sub

        ''' <summary>
        ''' Builds note controls from each view's serialized definitions but does not add them to
        ''' the form; ShowStickyNotes does that. An exception stops the remaining views and is
        ''' swallowed.
        ''' </summary>
        Public Sub InitStickyNotes()
            Dim iCounter As Integer = 0

            Try
                If m_Report.Views IsNot Nothing Then
                    For Each view As Documents.BlueSkyOlapReportView In m_Report.Views
                        If IsNothing(view.StickyNoteArray) Then
                            view.StickyNoteArray = New QueryDesigner.Controls.CRCollectionStickyNotes
                        End If

                        If IsNothing(view.StickyNoteDefs) Then
                            view.StickyNoteDefs = New QueryDesigner.Controls.StickyNoteDefinitionCollection
                        End If

                        ' Each definition gets its own control, loaded through
                        ' InitializeSerializedMembers, then tagged and wired like a new note.
                        For Each xmlSny As QueryDesigner.Controls.xmlStickyNoteObject In view.StickyNoteDefs
                            Dim sny As New QueryDesigner.Controls.StickyNote(Me)
                            sny.xmlStickyNote = xmlSny
                            sny.InitializeSerializedMembers()

                            ' The 0 is overwritten at once by StickyNoteCounter.
                            iCounter = 0
                            iCounter = m_Report.StickyNoteCounter
                            sny.Tag = "STICKY" + iCounter.ToString
                            sny.Alias = "STICKY" + iCounter.ToString
                            AddHandler sny.StickyNoteClosed, AddressOf StickyNoteClosedEvent
                            AddHandler sny.StickyNoteSelected, AddressOf StickyNoteSelected

                            view.StickyNoteArray.Add(sny)
                        Next

                    Next
                End If
            Catch ex As Exception
                'ignore it...no sticky notes created yet...
            End Try
        End Sub

        ''' <summary>
        ''' Rebuilds every view's StickyNoteDefs from its controls. Notes removed from
        ''' StickyNoteArray are dropped; hidden notes stay in the array and are written back. Unlike
        ''' InitStickyNotes, errors here are not caught.
        ''' </summary>
        Public Sub SyncronizeStickyNotes()
            If m_Report.Views IsNot Nothing Then
                For Each view As Documents.BlueSkyOlapReportView In m_Report.Views
                    If IsNothing(view.StickyNoteArray) Then
                        view.StickyNoteArray = New QueryDesigner.Controls.CRCollectionStickyNotes
                    End If

                    If IsNothing(view.StickyNoteDefs) Then
                        view.StickyNoteDefs = New QueryDesigner.Controls.StickyNoteDefinitionCollection
                    End If

                    ' Clearing first stops definitions from being duplicated when this runs more
                    ' than once.
                    view.StickyNoteDefs.Clear()

                    For Each sny As QueryDesigner.Controls.StickyNote In view.StickyNoteArray
                        ' Each control copies its current state into its xmlStickyNote before that
                        ' object is added.
                        sny.SyncronizeSerializedMembers()
                        view.StickyNoteDefs.Add(sny.xmlStickyNote)
                    Next
                Next
            End If
        End Sub

        Private Sub StickyNoteClosedEvent(sAlias As String)
            'hide the sticky note in the current view; if this is the report owner,
            ' also remove it from the view's sticky notes...
            Dim sCurrentView As String
            Dim view As Documents.BlueSkyOlapReportView

            sCurrentView = GetCurrentViewName()
            ' The note is looked up by alias in the current view only.
            view = m_Report.Views.ItemData(sCurrentView)
            If view IsNot Nothing Then

                'Get the sticky note from the current view...
                Dim Sticky As QueryDesigner.Controls.StickyNote = view.StickyNoteArray.ItemData(sAlias)

                If Sticky IsNot Nothing Then
                    Me.Controls.Remove(Sticky)
                    ' HiddenFlag makes ShowStickyNotes skip this note later.
                    Sticky.HiddenFlag = True
                    ' Ownership is decided by comparing the report's OwnerId with CurrentUserId.
                    If m_Report.OwnerId = m_Report.CurrentUserId Then
                        'Remove the sticky notes from the sticky notes collection
                        view.StickyNoteArray.Remove(sAlias)
                    End If
                End If

            End If
        End Sub

#End Region

#Region " CACHING Database Serialization Section "

        ''' <summary>
        ''' Reads the cached results into m_Report.DatasetResults, binds only their column structure
        ''' to the grid, and syncs report fields with the cached columns. Returns indented timing
        ''' lines that LoadDocument adds to its overview.
        ''' </summary>
        Private Function ReadFromLastKnownCache() As String
            Dim localCacheFile As String = ""
            Dim Result As String = ""
            Const LF As String = vbNewLine

            Dim readDbStartTime As String = ""
            Dim colNameListing As New ArrayList

            'Set's the local cache file path...
            If m_Report.InitMode = ValtaTecOlapReport.InitModes.DSSReportFile Then
                localCacheFile = m_Report.DSSCacheDatabasePath
            Else
                localCacheFile = m_Report.BuildCurrentCacheDatabasePath(m_CurUserName)
            End If

            If Not m_Report Is Nothing Then
                If m_Report.DatasetManager IsNot Nothing Then
                    ' With no path, or a blank one, nothing is read and DatasetResults keeps its
                    ' earlier value.
                    If localCacheFile IsNot Nothing AndAlso localCacheFile.Trim <> "" Then
                        m_Report.DatasetManager.LocalCacheFilePath = localCacheFile

                        Dim sw As Stopwatch
                        sw = New Stopwatch
                        sw.Start()

                        'READ THE CACHE!
                        UpdateStatusWithDoEvents("Reading Data...", False)

                        ' During LoadDocument m_InLoadingWorkbook is True, so False is passed
                        ' here.
                        m_Report.DatasetResults = m_Report.DatasetManager.ReadCacheDatabase(Not m_InLoadingWorkbook)

                        sw.Stop()

                        Result += "     Reading DB: " + sw.ElapsedMilliseconds.ToString + "ms (" + (sw.ElapsedMilliseconds / 1000).ToString + " sec)" + vbNewLine
                        sw.Reset()

                        sw.Start()
                        ' Records when the cache database was last updated as the report's last
                        ' refresh time.
                        m_Report.LastRefreshedOn = m_Report.DatasetManager.GetCacheDatabaseLastUpdated

                        sw.Stop()
                        Result += "     Getting Last Refreshed: " + sw.ElapsedMilliseconds.ToString + "ms (" + (sw.ElapsedMilliseconds / 1000).ToString + " sec)" + vbNewLine
                        sw.Reset()

                        Dim colNames As DataTable = Nothing

                        'set the datasource to just the column headers in order to quickly initialize the grid...
                        If m_Report.DatasetResults IsNot Nothing Then
                            ' Clone copies columns without rows, so the grid can build its fields
                            ' quickly before LoadDocument binds the full table.
                            colNames = m_Report.DatasetResults.Clone

                            sw.Start()
                            Me.grd.DataSource = colNames
                            sw.Stop()

                            Result += "     Setting Grid DataSource (structure only): " + sw.ElapsedMilliseconds.ToString + "ms (" + (sw.ElapsedMilliseconds / 1000).ToString + " sec)" + vbNewLine
                            sw.Reset()


                            sw.Start()
                            ' Fills colNameListing and returns text that, when not blank, is shown
                            ' to the user with a question about removing fields.
                            readDbStartTime = SyncReportFieldsToDataSource(colNameListing)
                            sw.Stop()
                            Result += "     Sync Fields: " + sw.ElapsedMilliseconds.ToString + "ms (" + (sw.ElapsedMilliseconds / 1000).ToString + " sec)" + vbNewLine
                            sw.Reset()

                            If Not readDbStartTime Is Nothing Then
                                If readDbStartTime.Trim <> "" Then
                                    ' vbNewLine and LF are the same newline, so a blank line
                                    ' separates the message from the question.
                                    readDbStartTime += vbNewLine + LF + "Do you want to remove the fields from this report?"
                                    If bsMessageBox(readDbStartTime, bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.QUESTIONIMG, "Question") = bsMsgBox.ReturnValues.Yes Then
                                        ' Fields are removed only when the user answers Yes.
                                        RemoveMissingFields(colNameListing)
                                    End If
                                End If
                            End If

                        Else
                            ' Reached when the cache read gave Nothing; LoadDocument will then set
                            ' AskToRun.
                            Result += "     Data source is empty" + LF
                        End If

                        ' Clears the "Reading Data..." status once the read is finished.
                        UpdateStatus("", False)

                    End If

                End If

            End If

            Return Result
        End Function

#End Region

    End Class

End Namespace
