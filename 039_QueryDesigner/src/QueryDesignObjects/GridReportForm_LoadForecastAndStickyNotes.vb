' Loads a serialized workbook report into this grid form using supplied forecast data, and manages
' per-view sticky notes and view tabs. LoadForecast deserializes the XML into m_Report, builds
' sticky notes, tabs and the chart palette, binds the passed DataSet's first table to the grid and
' compiles functions, timing each stage into a text summary kept in m_LastLoadOverview. Sticky
' notes live as controls in each view's StickyNoteArray: InitStickyNotes builds them from
' serialized definitions, SyncronizeStickyNotes writes them back, and ShowStickyNotes and
' HideStickyNotes swap which ones sit on the form. View tabs and the report's Views collection are
' matched by name, so deleting or renaming a view updates both, along with exception highlights
' and view ordinals.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Drawing
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Xml

Imports QueryDesigner.ConnectorObject
Imports BrasaZa.DatabaseClasses
Imports QueryDesigner.Documents
Imports QueryDesigner.Controls
Imports NorteVo
Imports ICSharpCode.SharpZipLib.Zip

Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Tools
Imports DevExpress.XtraGrid.StyleFormatConditions
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTab
Imports DevExpress.XtraTab.ViewInfo
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Data
Imports DevExpress.XtraCharts

Imports System.Configuration
Imports System.Runtime.InteropServices.Marshal
Imports System.Security.Principal
Imports VIS.VISUtils
Imports vis.VISData


Namespace QueryDesignObjects
    Partial Public Class GridReportForm
        Inherits DevExpress.XtraEditors.XtraForm

#Region " Members "


        'm_OverrideLocalConnection replaces any connection setup for the local server.

#End Region

#Region " Events "
#End Region

        ''' <summary>
        ''' Copies the override connection's server, user name, password and other parameters onto
        ''' the local connection of every dataset and every list-of-values query, then rebuilds each
        ''' connect string so the new values take effect. Nothing changes unless a file named
        ''' resetConn.dat exists in the application's base directory and m_OverrideLocalConnection
        ''' is set.
        ''' </summary>
        Private Sub ResetLocalReportConnections()
            'This function resets the local server user info so it matches the user info of the Parent object
            'when the report is being run (previewed or executed).  This replaces any settings we've setup locally
            Dim ds As DatasetQuery
            Dim sSearchPath As String = ""

            sSearchPath = System.AppDomain.CurrentDomain.BaseDirectory 'the c runs from the /bin/debug dir

            'Make sure last char is a '\'
            If sSearchPath.Chars(sSearchPath.Length - 1) <> "\" Then
                sSearchPath = sSearchPath & "\"
            End If

            ' Both conditions are required: the marker file acts as the switch, and the Nothing
            ' check keeps the loops from reading fields of a missing override.
            If System.IO.File.Exists(sSearchPath & "resetConn.dat") AndAlso Not m_OverrideLocalConnection Is Nothing Then
                For Each ds In ReportDoc.DatasetObject.DatasetArray
                    ds.LocalDataObject.ConnObject.Server = m_OverrideLocalConnection.Server
                    ds.LocalDataObject.ConnObject.UserName = m_OverrideLocalConnection.UserName
                    ds.LocalDataObject.ConnObject.Password = m_OverrideLocalConnection.Password
                    ds.LocalDataObject.ConnObject.OtherParams = m_OverrideLocalConnection.OtherParams
                    ' BuildConnectString runs after all four fields are assigned, so the rebuilt
                    ' string reflects the complete new set rather than a mix with the old values.
                    ds.LocalDataObject.ConnObject.BuildConnectString()
                Next
                ' List-of-values queries keep their own connections, so they receive the same
                ' override separately from the main dataset array.
                For Each ds In ReportDoc.DatasetObject.LocalLOVQueries
                    ds.LocalDataObject.ConnObject.Server = m_OverrideLocalConnection.Server
                    ds.LocalDataObject.ConnObject.UserName = m_OverrideLocalConnection.UserName
                    ds.LocalDataObject.ConnObject.Password = m_OverrideLocalConnection.Password
                    ds.LocalDataObject.ConnObject.OtherParams = m_OverrideLocalConnection.OtherParams
                    ds.LocalDataObject.ConnObject.BuildConnectString()
                Next
            End If

        End Sub
        ''' <summary>
        ''' Loads a workbook from its serialized XML but takes its results from the ForecastData
        ''' passed in instead of reading a database. Progress is marked through LOAD_KEY stage
        ''' names, and a per-stage stopwatch appends each duration to sTimings. Any exception is
        ''' shown in a message box rather than rethrown, and the Finally block always restores the
        ''' cursor, clears m_IsLoading and hides the loading panel.
        ''' </summary>
        Public Function LoadForecast(ByVal ReportXML As String, ByVal id As String, ByVal ForecastData As DataSet) As String
            '*****************************
            'Loading local vars:
            Dim sDATA As String = ""
            Dim sTimings As String = ""
            Dim sNewLine As String = ControlChars.NewLine

            Dim rmgr As BlueSkyOlapReportManager
            Dim strReportName As String = ""
            Dim strCurrentViewName As String = ""
            Dim strRecReadCt As String = "0"
            Dim bHasViewData As Boolean = False
            Dim strExtractedXML As String = ""
            Dim strFromCacheTableName As String = ""
            Dim strDatasetXML As String = ""
            Dim blnForwardFromMainForm As Boolean = False
            ' swFuncTimer is reset after each stage so stages are timed individually, while
            ' swTotalTimer runs from just before deserialization to the end of grid binding for
            ' the overall load time.
            Dim swFuncTimer As Stopwatch
            Dim swTotalTimer As Stopwatch
            Dim bNoDataReturned As Boolean = False
            Dim strInitType As String = ""
            Dim bChartingEnabled As Boolean = False


            '*****************************
            swFuncTimer = New Stopwatch
            swTotalTimer = New Stopwatch
            m_InLoadingWorkbook = True
            LOAD_KEY = "START"

            'Cleanup the errored functions list before opening the workbook mode
            ClearErroredFunctionsList()

            ShowLoadingPanel("Loading...")
            ' DoEvents lets the form paint the loading panel before the blocking work below
            ' begins.
            System.Windows.Forms.Application.DoEvents()
            'Wrap the entire deserialization process in a try/finally block so the loading panel
            ' is always hidden again, even if the deserialization runs into an error
            Try
                Me.Cursor = Cursors.WaitCursor
                Me.m_IsLoading = True

                swTotalTimer.Start()

                rmgr = New BlueSkyOlapReportManager

                'Step 1: Deserialize the XML into a reportdoc
                m_Report = rmgr.DeserializeFromText(ReportXML)

                ' If deserialization yields no report, every setup step is skipped and control
                ' goes straight to the Finally block; bHasViewData stays False, so no chart
                ' transparency is applied.
                If Not m_Report Is Nothing Then
                    ' Notes are built from the deserialized view definitions before the tabs
                    ' exist; they are only attached to the form later by ShowStickyNotes.
                    InitStickyNotes()
                    '*** Enforce the userID for the deserialized doc so it uses the CURRENT OWNER (parent)
                    ' rather than creators ID (important that we do this *before* we try to get the database name
                    m_CurUserName = Me.CurrentUserName

                    swFuncTimer.Start()
                    LOAD_KEY = "INIT"

                    SetupEventHandlers()
                    'Create the tabs
                    InitCreateViewTabs()
                    InitChartPalette()

                    'Cleanup and reset the local server back the the info of the owner
                    rmgr.Cleanup()

                    swFuncTimer.Stop()
                    ' ElapsedMilliseconds is a Long and VB's / operator divides in floating point,
                    ' so 1500 ms is written as "1500ms (1.5 sec)".
                    sTimings = "Setup Routines: " & swFuncTimer.ElapsedMilliseconds.ToString & "ms (" & (swFuncTimer.ElapsedMilliseconds / 1000).ToString & " sec)" & sNewLine


                    swFuncTimer.Reset()

                    Me.Text = "BlueSky Workbook [" & m_Report.ReportName & "]"

                    ' Set only after InitCreateViewTabs has run, so the Finally block reads
                    ' ViewTabs.SelectedTabPage only once tabs have been created.
                    bHasViewData = True

                    ' ***** DB READ SECTION *****
                    LOAD_KEY = "READ DB"
                    swFuncTimer.Start()
                    ' The supplied DataSet takes the place of the database read, so the stopwatch
                    ' around this stage measures only the assignment.
                    m_Report.DatasetResultsDS = ForecastData

                    swFuncTimer.Stop()
                    sTimings = sTimings & "Total DB Read Routines: " & swFuncTimer.ElapsedMilliseconds.ToString & "ms (" & (swFuncTimer.ElapsedMilliseconds / 1000).ToString & " sec)" & sNewLine

                    swFuncTimer.Reset()
                    ' *** END DB READ SECTION ***

                    '***** COMPILE FUNCTION CODE *****
                    'Now set the functionn updater to re-calc the functions
                    LOAD_KEY = "Fx COMPILE"
                    swFuncTimer.Start()

                    CompileAllFunctions()

                    swFuncTimer.Stop()
                    sTimings = sTimings & "Compile Fx Routines: " & swFuncTimer.ElapsedMilliseconds.ToString & " milliseconds (" & (swFuncTimer.ElapsedMilliseconds / 1000).ToString & " sec)" & sNewLine
                    swFuncTimer.Reset()
                    '***** END COMPILE FUNCTION CODE *****

                    If (Not m_Report.DatasetResultsDS Is Nothing) Then
                        LOAD_KEY = "Apply Sorts"
                        swFuncTimer.Start()
                        Dim vTmp As BlueSkyOlapReportView
                        ' Looks up the view whose name equals the selected tab's caption; tab text
                        ' is the key tying tabs to report views throughout this class.
                        vTmp = m_Report.Views.ItemData(ViewTabs.SelectedTabPage.Text)
                        swFuncTimer.Stop()
                        sTimings = sTimings & "Sort Routines: " & swFuncTimer.ElapsedMilliseconds.ToString & "ms (" & (swFuncTimer.ElapsedMilliseconds / 1000).ToString & " sec)" & sNewLine
                        swFuncTimer.Reset()


                        LOAD_KEY = "SET DATASET"
                        swFuncTimer.Start()
                        TheGrid.MainView = GridView1
                        TheGrid.FocusedView = GridView1
                        ' Only the first table of the supplied DataSet is shown; a DataSet with no
                        ' tables throws here, and the error reaches the message box in the Catch
                        ' block.
                        TheGrid.DataSource = m_Report.DatasetResultsDS.Tables(0)
                        ' PopulateColumns creates grid columns from the newly bound table, and
                        ' SetAllColumnsReadOnly follows so it acts on those new columns.
                        GridView1.PopulateColumns()
                        SetAllColumnsReadOnly()
                        sTimings = sTimings & "Setting Grid DataSource (full results): " & swFuncTimer.ElapsedMilliseconds.ToString & "ms (" & (swFuncTimer.ElapsedMilliseconds / 1000).ToString & " sec)" & sNewLine
                        swFuncTimer.Reset()

                        'Init the title display
                        If Not vTmp Is Nothing Then
                            Try
                                If vTmp.ShowViewTitles Then

                                    ' A stored title height of 0 falls back to 10 pixels, so a
                                    ' view that shows titles never gets a zero-height panel; any
                                    ' other height is used as stored.
                                    pnlReportTitle.Height = IIf(vTmp.ViewTitleHeight = 0, 10, vTmp.ViewTitleHeight)
                                    pnlReportTitle.Visible = True
                                End If
                            Catch finalEx As Exception
                            End Try


                        End If

                        ' The total timer stops here, so the reported load time excludes the chart
                        ' type, status and info-event work that follows.
                        swTotalTimer.Stop()
                        '*** Set the rec read ctr if DB was queried *****
                        If Not m_Report.DatasetResultsDS Is Nothing AndAlso Not m_Report.DatasetResultsDS.Tables(0).Rows Is Nothing Then
                            strRecReadCt = m_Report.DatasetResultsDS.Tables(0).Rows.Count.ToString
                        End If

                        'Set the chart type for this view to match the type used when the report was last run/executed
                        Dim strCurView As String = ""
                        Try
                            strCurView = GetCurrentViewName()
                            If Not strCurView Is Nothing AndAlso strCurView.Trim <> "" Then
                                ' Restores the chart type last used for the current view; a
                                ' missing or blank view name skips it, and any error is ignored so
                                ' it cannot abort the load.
                                SetLastChartType(strCurView)
                            End If
                        Catch ex As Exception
                        End Try

                        sTimings = sTimings & "Total records read: " & strRecReadCt & sNewLine
                        ' Kept in m_LastLoadStatusMsg; for example 2300 ms and 150 rows read
                        ' "Total load time: 2300ms (2.3 sec) (150 records)". The grid row count is
                        ' appended only for the status bar.
                        m_LastLoadStatusMsg = "Total load time: " & swTotalTimer.ElapsedMilliseconds.ToString & "ms (" & (swTotalTimer.ElapsedMilliseconds / 1000).ToString & " sec) (" & strRecReadCt & " records)"
                        UpdateStatus(m_LastLoadStatusMsg & " (Grid Rows: " & GetFormattedGridRowCount() & ")", False)
                    Else
                        Me.Cursor = Cursors.Default
                        bNoDataReturned = True 'set this flag so we know to show the msg
                        swTotalTimer.Stop()
                        UpdateStatus("0 records returned)", False)
                    End If

                    'fire the event to update the workbook information
                    FireWorkbookInfoEvent()
                    ' Flushes pending window messages before the Finally block runs.
                    System.Windows.Forms.Application.DoEvents()
                End If
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                ' Only the message is reported and the exception is not rethrown, so callers get
                ' the normal return value even when the load failed.
                NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
            Finally
                'Reset the run state vars
                Me.Cursor = Cursors.Default
                Me.m_IsLoading = False
                HideLoadingPanel()

                If bHasViewData Then
                    swFuncTimer.Start()
                    ' Runs in Finally after the loading panel is hidden, using whichever tab is
                    ' selected at that moment; its duration is added to sTimings after the total
                    ' time was already recorded.
                    SetChartTransparency(ViewTabs.SelectedTabPage.Text)
                    swFuncTimer.Stop()
                    sTimings = sTimings & "Set Chart Transparency: " & swFuncTimer.ElapsedMilliseconds.ToString & "ms (" & (swFuncTimer.ElapsedMilliseconds / 1000).ToString & " sec)" & sNewLine
                    'Last load overview gets read by the parent (set us as the unloading workbook) and
                    ' then gets cleared during the LoadWorkbook() sub call
                    Me.m_LastLoadOverview = sTimings
                End If

                System.Windows.Forms.Application.DoEvents()

            End Try

            Return sDATA
        End Function


#Region "Sticky notes code"
        ''' <summary>
        ''' Handles a note's StickyNoteSelected event: every note of the current view whose Tag
        ''' differs from the given tag is deselected, and the matching note is brought to the front.
        ''' Tags are compared as strings, and the matching note's own IsSelected is left as the note
        ''' set it. Any error is ignored.
        ''' </summary>
        Private Sub StickyNoteSelected(ByVal tag As Object)
            Try
                Dim sCurView As String = GetCurrentViewName()
                Dim vwRpt As BlueSkyOlapReportView
                vwRpt = m_Report.Views.ItemData(sCurView)
                If Not vwRpt Is Nothing Then
                    For Each sn As StickyNote In vwRpt.StickyNoteArray
                        If CStr(sn.Tag) <> CStr(tag) Then
                            sn.IsSelected = False
                        Else
                            sn.BringToFront()
                        End If
                    Next
                End If

            Catch ex As Exception

            End Try
        End Sub
        ''' <summary>
        ''' Swaps the form's notes to the current view: all notes already on the form are removed
        ''' first so those of a previously shown view do not linger, then each note of the current
        ''' view not flagged hidden is attached and brought to the front. Errors are ignored.
        ''' </summary>
        Public Sub ShowStickyNotes()
            Try
                HideStickyNotes()

                Dim sCurView As String = GetCurrentViewName()
                Dim vwRpt As BlueSkyOlapReportView
                vwRpt = m_Report.Views.ItemData(sCurView)
                If Not vwRpt Is Nothing Then
                    For Each sn As StickyNote In vwRpt.StickyNoteArray
                        If Not sn.HiddenFlag Then
                            sn.AddToParent(Me)
                            sn.BringToFront()
                        End If

                    Next
                End If
            Catch ex As Exception

            End Try
        End Sub
        ''' <summary>
        ''' Removes every StickyNote control from the form without touching the views' collections,
        ''' so the notes can be shown again later. They are gathered into a separate list first so
        ''' the form's Controls collection is not changed while it is being enumerated.
        ''' </summary>
        Public Sub HideStickyNotes()
            Dim arrctl As New ArrayList
            For Each ctlAdd As Control In Me.Controls
                If TypeOf ctlAdd Is StickyNote Then
                    arrctl.Add(ctlAdd)
                End If
            Next
            For Each ctlRemove As Control In arrctl
                Me.Controls.Remove(ctlRemove)
            Next
        End Sub
        ''' <summary>
        ''' Creates a blank note at (100, 100) headed "Note", wires its close and select events to
        ''' this form and shows it. Tag and Alias both get "STICKY" plus the report's
        ''' StickyNoteCounter; the alias is the key StickyNoteClosedEvent uses to find the note
        ''' again.
        ''' </summary>
        Private Sub btnAddStickyNote_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAddStickyNote.ItemClick
            Try
                Dim sn As New StickyNote(Me)
                sn.Left = 100
                sn.Top = 100
                sn.SkinType = StickyNote.SkinTypes.StickyNote
                sn.Text = ""
                sn.HeaderText = "Note"
                sn.HeaderToolTip = ""
                sn.ShowHeaderDate = False
                Dim noteNumber As Integer = 0
                noteNumber = m_Report.StickyNoteCounter
                sn.Tag = "STICKY" & noteNumber.ToString
                sn.Alias = "STICKY" & noteNumber.ToString

                AddHandler sn.StickyNoteClosed, AddressOf StickyNoteClosedEvent
                AddHandler sn.StickyNoteSelected, AddressOf StickyNoteSelected
                sn.AddToParent(Me)
                sn.BringToFront()

                Dim sCurView As String = GetCurrentViewName()
                Dim vwRpt As BlueSkyOlapReportView
                vwRpt = m_Report.Views.ItemData(sCurView)
                ' The note is stored only in the current view's collection, so it is shown, and
                ' written out by SyncronizeStickyNotes, with that view alone.
                If Not vwRpt Is Nothing Then vwRpt.StickyNoteArray.Add(sn)
            Catch ex As Exception
                NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
            End Try
        End Sub

        ''' <summary>
        ''' Builds live StickyNote objects for every view from its StickyNoteDefs, creating empty
        ''' collections wherever either list is missing so later code can enumerate them without
        ''' Nothing checks. Each note gets the same Tag/Alias naming and event handlers as one added
        ''' by the button, but is not attached to the form here. Any exception silently stops
        ''' processing of the remaining views.
        ''' </summary>
        Public Sub InitStickyNotes()
            Dim intCtr As Integer = 0

            'initialization of objects
            '******************************* multiple sticky notes (workbook level--not view level) ***************************
            Try
                If Not m_Report.Views Is Nothing Then
                    For Each rv As BlueSkyOlapReportView In m_Report.Views
                        'need to ensure that the stickynotearray has been initialized:
                        If IsNothing(rv.StickyNoteArray) Then
                            rv.StickyNoteArray = New CRCollectionStickyNotes
                        End If
                        'run thru all the serialized content that was saved and init the view and StickyNotes
                        'collection 
                        If IsNothing(rv.StickyNoteDefs) Then
                            rv.StickyNoteDefs = New StickyNoteDefinitionCollection
                        End If
                        For Each xmlStickyNote As xmlStickyNoteObject In rv.StickyNoteDefs
                            'create the new note and pass it the def.  the form creation routine reads the definition
                            Dim sn As New StickyNote(Me)
                            sn.xmlStickyNote = xmlStickyNote
                            sn.InitializeSerializedMembers()

                            Dim noteNumber As Integer = 0
                            noteNumber = m_Report.StickyNoteCounter
                            sn.Tag = "STICKY" & noteNumber.ToString
                            sn.Alias = "STICKY" & noteNumber.ToString

                            AddHandler sn.StickyNoteClosed, AddressOf StickyNoteClosedEvent
                            AddHandler sn.StickyNoteSelected, AddressOf StickyNoteSelected
                            rv.StickyNoteArray.Add(sn)
                        Next
                    Next
                End If
            Catch ex As Exception
            End Try


        End Sub
        ''' <summary>
        ''' Inverse of InitStickyNotes: rebuilds each view's StickyNoteDefs from its live notes. The
        ''' definitions are cleared first so closed-and-removed notes drop out and none are
        ''' duplicated; each note pushes its current state into its xmlStickyNote through
        ''' SyncronizeSerializedMembers before that object is added. Views whose notes were never
        ''' initialized get empty collections and end with no definitions.
        ''' </summary>
        Public Sub SyncronizeStickyNotes()
            If Not m_Report.Views Is Nothing Then
                For Each rv As BlueSkyOlapReportView In m_Report.Views
                    If IsNothing(rv.StickyNoteArray) Then
                        rv.StickyNoteArray = New CRCollectionStickyNotes
                    End If
                    If IsNothing(rv.StickyNoteDefs) Then
                        rv.StickyNoteDefs = New StickyNoteDefinitionCollection
                    End If

                    rv.StickyNoteDefs.Clear()
                    For Each sn As StickyNote In rv.StickyNoteArray
                        sn.SyncronizeSerializedMembers()
                        rv.StickyNoteDefs.Add(sn.xmlStickyNote)
                    Next
                Next
            End If
        End Sub
        ''' <summary>
        ''' Handles a note's close event. The note is found by alias in the current view, taken off
        ''' the form and flagged hidden so ShowStickyNotes skips it. It is removed from the view's
        ''' collection, and so from what SyncronizeStickyNotes writes out, only when the report's
        ''' owner is the current user; for anyone else the hidden note stays in the report.
        ''' </summary>
        Private Sub StickyNoteClosedEvent(ByVal sAlias As String)
            Dim sCurView As String = GetCurrentViewName()
            Dim vwRpt As BlueSkyOlapReportView
            vwRpt = m_Report.Views.ItemData(sCurView)
            If Not vwRpt Is Nothing Then
                Dim sn As StickyNote
                sn = vwRpt.StickyNoteArray.ItemData(sAlias)
                If Not sn Is Nothing Then
                    Me.Controls.Remove(sn)
                    sn.HiddenFlag = True
                    If m_Report.OwnerId = m_Report.CurrentUserId Then
                        vwRpt.StickyNoteArray.Remove(sAlias)
                    End If
                End If
            End If
        End Sub
#End Region

#Region " ReadFromLastKnownCache() "
        '***************************************************
        ' ReadFromLastKnownCache() - Reads the cache db into the report and binds its structure to the grid
        '
        'Parameters: none
        '
        'Returns:   the timings of the read steps
        '***************************************************
        Private Function ReadFromLastKnownCache() As String
            '*****************************
            'Loading local vars:
            Dim sTimings As String = ""
            ' Binds only the cache's column layout to the grid: the cached results are read into
            ' DatasetResults, but the grid receives a Clone of them. Each step's duration is
            ' appended to the returned text with a five-space indent, and missing report fields
            ' can be removed after a yes/no prompt.
            Dim sNewLine As String = ControlChars.NewLine
            Dim strCacheDbPath As String = ""
            '*****************************

            Dim sw As System.Diagnostics.Stopwatch

            Dim sMissingFields As String = ""
            Dim arrUpdatedFields As New ArrayList
            'With no argument passed, it uses the WORKBOOK LEVEL PATH
            If m_Report.InitMode = BlueSkyOlapReport.InitModes.DSSReportFile Then
                ' DSSReportFile mode uses the report's stored cache path; every other mode builds
                ' the path from m_CurUserName.
                strCacheDbPath = m_Report.DSSCacheDatabasePath
            Else
                strCacheDbPath = m_Report.BuildCurrentCacheDatabasePath(m_CurUserName)
            End If

            ' A missing or blank path skips the whole read, leaving DatasetResults untouched and
            ' returning an empty timings string.
            If Not m_Report Is Nothing AndAlso Not m_Report.DatasetManager Is Nothing AndAlso Not strCacheDbPath Is Nothing AndAlso strCacheDbPath.Trim <> "" Then
                'Need to filter by what user is accessing it (for shared reports for example, this gives each user local info for the
                '   current report)
                'MUST pass username to build cache db path
                m_Report.DatasetManager.LocalCacheFilePath = strCacheDbPath

                sw = New System.Diagnostics.Stopwatch
                sw.Start()
                m_Report.DatasetResults = m_Report.DatasetManager.ReadCacheDatabase()
                sw.Stop()
                sTimings = sTimings & "     Reading DB: " & sw.ElapsedMilliseconds.ToString & "ms (" & (sw.ElapsedMilliseconds / 1000).ToString & " sec)" & sNewLine
                sw.Reset()

                sw.Start()
                ' LastRefreshedOn comes from the cache database's own last-updated value.
                m_Report.LastRefreshedOn = m_Report.DatasetManager.GetCacheDatabaseLastUpdated()

                sw.Stop()
                sTimings = sTimings & "     Getting Last Refreshed: " & sw.ElapsedMilliseconds.ToString & "ms (" & (sw.ElapsedMilliseconds / 1000).ToString & " sec)" & sNewLine
                sw.Reset()


                Dim tableEmpty As DataTable = Nothing
                If Not m_Report.DatasetResults Is Nothing Then
                    ' Clone copies the columns and constraints but no rows, so the grid shows an
                    ' empty table with the cache's layout.
                    tableEmpty = m_Report.DatasetResults.Clone
                    sw.Start()
                    TheGrid.DataSource = tableEmpty
                    SetAllColumnsReadOnly()
                    sw.Stop()
                    sTimings = sTimings & "     Setting Grid DataSource (structure only): " & sw.ElapsedMilliseconds.ToString & "ms (" & (sw.ElapsedMilliseconds / 1000).ToString & " sec)" & sNewLine
                    sw.Reset()

                    sw.Start()
                    ' Returns a message listing report fields that the data source lacks, blank
                    ' when there are none; arrUpdatedFields is passed in here and later handed to
                    ' RemoveMissingFields.
                    sMissingFields = SyncReportFieldsToDataSource(arrUpdatedFields)
                    sw.Stop()
                    sTimings = sTimings & "     Sync Fields: " & sw.ElapsedMilliseconds.ToString & "ms (" & (sw.ElapsedMilliseconds / 1000).ToString & " sec)" & sNewLine
                    sw.Reset()

                    If Not sMissingFields Is Nothing Then
                        If sMissingFields.Trim <> "" Then
                            sMissingFields = sMissingFields & sNewLine & sNewLine & "Do you want to remove the fields from this report?"
                            ' The field list becomes a yes/no prompt; fields are removed only on
                            ' Yes, otherwise the report keeps them.
                            If NorteVo.Globals.bsMessageBox(sMissingFields, bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Question") = bsMsgBox.ReturnValues.Yes Then
                                RemoveMissingFields(arrUpdatedFields)
                            End If
                        End If
                    End If 'not nothing missing vars!
                Else
                    sTimings = sTimings & "     Data source is empty" & sNewLine
                End If

                ' Clears the status bar once the cache read is done.
                UpdateStatus("", False)
            End If
            Return sTimings
        End Function
#End Region


#Region " ViewTabs_CloseButtonClick() "
        ''' <summary>
        ''' Acts only on close-button clicks that carry the page; after DeleteView, SyncReportInfo
        ''' passes the rebuilt report list and selected tab index, even when the user declined the
        ''' deletion.
        ''' </summary>
        Private Sub ViewTabs_CloseButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles ViewTabs.CloseButtonClick
            If TypeOf (e) Is ClosePageButtonEventArgs Then
                Dim cpbea As ClosePageButtonEventArgs = e
                DeleteView(cpbea.Page)
                RaiseEvent SyncReportInfo(Me, BuildCurrentReportsArray(), ViewTabs.SelectedTabPageIndex)
            End If
        End Sub
#End Region

#Region " SyncViewOrdinals() "
        ''' <summary>
        ''' Numbers views 0, 1, 2 and so on in their current tab order, so the stored ordinal
        ''' follows what the user sees. Tabs without a matching view are skipped and use no number:
        ''' tabs A, X, B with no view named X give A = 0 and B = 1. Nothing happens when the report
        ''' has no views.
        ''' </summary>
        Private Sub SyncViewOrdinals()
            Dim intIdx As Integer = 0
            If Not m_Report Is Nothing AndAlso Not m_Report.Views Is Nothing AndAlso m_Report.Views.Count > 0 Then
                For Each tp As DevExpress.XtraTab.XtraTabPage In ViewTabs.TabPages
                    Dim rv As BlueSkyOlapReportView
                    rv = m_Report.Views.ItemData(tp.Text)
                    If Not rv Is Nothing Then
                        rv.ViewOrdinal = intIdx
                        intIdx = intIdx + 1
                    End If
                Next
            End If
        End Sub
#End Region

#Region " DeleteView() "
        ''' <summary>
        ''' Removes a view after confirmation, refusing when only one tab remains so a report always
        ''' keeps at least one view. The view's exception highlights are removed first (errors
        ''' ignored), then the view, then the tab, all keyed by page.Text. SyncViewOrdinals then
        ''' renumbers the remaining views; it also runs when the user answers No, but not when the
        ''' last-view check exits early.
        ''' </summary>
        Private Sub DeleteView(ByVal page As DevExpress.XtraTab.XtraTabPage)
            Dim sMessage As String = ""
            Dim sCRLF As String = ControlChars.NewLine

            If ViewTabs.TabPages.Count = 1 Then
                NorteVo.Globals.bsMessageBox("Unable to remove this view, you must have at least one view in the report", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Validation")
                Exit Sub
            Else
                sMessage = "Remove the view: " & page.Text & "?" & sCRLF & sCRLF
                sMessage = sMessage & "Note: this will permanently remove this view from the report"

                If NorteVo.Globals.bsMessageBox(sMessage, bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Exclamation, "Remove?") = bsMsgBox.ReturnValues.Yes Then
                    Try
                        m_Report.ExceptionHighlights.RemoveByViewName(page.Text)
                    Catch ex As Exception
                    End Try

                    m_Report.Views.Remove(page.Text)

                    ViewTabs.TabPages.Remove(page)
                End If
            End If
            SyncViewOrdinals()


        End Sub
#End Region

#Region " RenameView() "
        '***************************************************
        ' RenameView() -
        '
        'Parameters: page - the view tab to rename
        'Returns:   Nothing
        'Algo:
        'bring up the name form to get a string, then remap the view name.
        '***************************************************
        Private Sub RenameView(ByVal page As DevExpress.XtraTab.XtraTabPage)
            '*****************************
            'Loading local vars:
            Dim sMessage As String = ""
            ' Prompts for a new name prefilled with the current one and applies it to the tab, the
            ' Views collection and the exception highlights, then saves the layout and raises
            ' SyncReportInfo. A name already used by a different view is rejected with a message;
            ' re-entering the view's own name passes because the identity comparison finds the
            ' same object. A cancelled dialog changes nothing.
            Dim sCRLF As String = ControlChars.NewLine
            '*****************************

            Dim nvf As GetNameForm
            If Not page Is Nothing Then
                Dim strOldViewName As String = page.Text
                nvf = New GetNameForm
                nvf.Setup("View name:", "Name")
                nvf.Value = page.Text
                nvf.ShowDialog()
                Dim existingView As QueryDesigner.Documents.BlueSkyOlapReportView = Nothing
                ' The lookup runs only for an accepted dialog, so on cancel existingView stays
                ' Nothing and neither branch below runs.
                If nvf.Status = True Then existingView = m_Report.Views.ItemData(nvf.Value)
                If existingView IsNot Nothing AndAlso existingView IsNot m_Report.Views.ItemData(strOldViewName) Then
                    NorteVo.Globals.bsMessageBox("There is already a view with this name, please enter a name that is unique to this report", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Validation")
                ElseIf nvf.Status = True Then
                    page.Text = nvf.Value
                    'Remap the name so we can access this view definition by the new view name
                    m_Report.Views.Rename(strOldViewName, nvf.Value)
                    m_Report.ExceptionHighlights.UpdateViewName(strOldViewName, nvf.Value)
                    SaveViewLayout(page)
                    'Sync the tab text back into the listview beside it
                    RaiseEvent SyncReportInfo(Me, BuildCurrentReportsArray(), ViewTabs.SelectedTabPageIndex)
                End If
                ' The dialog is disposed whether or not a name was accepted.
                nvf.Dispose()
            End If
            nvf = Nothing
        End Sub
#End Region


    End Class
End Namespace
