' Runs, stops, exports, imports and loads a workbook report for this grid form, and every method
' works on the shared m_Report document and the form's grid. LoadDocument deserializes the report
' XML, wires handlers and view tabs, may download scheduled data, and then either reads the last
' cached results or, in local-only scope, calls RunReport. It then compiles functions and binds
' the grid, timing each phase into a load overview. RunReport restores last-used parameter values
' from LastUsedParams.xml in the report's cache folder, prompts for parameters, calls
' ClearCacheDatabases, and executes either locally or through the enterprise path. Import replaces
' m_Report from a file and rebuilds the views before reading the cache, while Export saves the
' selected view's layout before handing the document to the report manager.
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports BrasaZa.ExtensionMethods
Imports RSIUIControls.ExtensionMethods
Imports DevExpress.XtraGrid
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Menu
Imports DevExpress.XtraBars
Imports VIS.VISUtils

Imports QueryDesigner.Utils

Namespace QueryDesignObjects
Partial Public Class GridReportForm
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Public Functions"

	''' <summary>
	''' Returns True only on the enterprise path, where TheResults is set before the query runs, so
	''' a failed enterprise execution still returns True. The local-only path and a cancelled
	''' parameter or timeout dialog return False, because Return Nothing in a Boolean function
	''' yields False.
	''' </summary>
	Public Function RunReport() As Boolean
        Dim TheResults As Boolean = False


        Dim thePath As String = ""
        Dim x As System.IO.MemoryStream = Nothing
        ' One list is passed to both SyncReportFieldsToDataSource and RemoveMissingFields, so the
        ' second call sees whatever the first left in it.
        Dim oFieldArray As New ArrayList
        Dim oRenderParamManagerFormEnt As BSParametersMgmtForm
        Dim oRenderedParametersEnt As BSParameterFunctions = Nothing
        Dim oParamEnt As BSParameter
        Dim oParam As BSParameter
        Dim theTimeOut As Integer = 60
        Dim AccessGroupId As Integer = 0
        Dim AccessGroupName As String = ""

        Dim theRows As Integer = 0

        ' Replaced by the report's own execution type before use; this starting value only matters
        ' if that assignment is never reached.
        Dim QExecType As Documents.BlueSkyOlapReport.QueryExecutionTypes = Documents.BlueSkyOlapReport.QueryExecutionTypes.EnterpriseWithCache

        Dim MaxTimeOutDialog As NoteAndAskMaxTimeout = Nothing

        Try
            If (m_Report IsNot Nothing) Then
                If m_Report.DatasetObject IsNot Nothing Then
                    If m_Report.DatasetObject.Parameters IsNot Nothing Then
                        ' Parameter restore and prompting happen only when the dataset has at
                        ' least one parameter; with none, execution goes straight to clearing the
                        ' cache.
                        If m_Report.DatasetObject.Parameters.Count > 0 Then

                            Try
                                Try
                                    ' The cache folder path is normalized to end in a backslash so
                                    ' the file name can be appended directly.
                                    thePath = m_Report.BuildCurrentCacheDatabasePath(m_CurUserName)
                                    If thePath(thePath.Length - 1) <> "\" Then
                                        thePath += "\"
                                    End If
                                    thePath += "LastUsedParams.xml"

                                    ' Reads the saved values from the previous run so the dialog
                                    ' opens prefilled.
                                    oRenderedParametersEnt = New BSParameterFunctions(thePath, 3)
                                    oRenderedParametersEnt.LoadParameterList()
                                    ' Each saved parameter copies its value onto the first dataset
                                    ' parameter with the same pName and then stops searching.
                                    ' Saved parameters with no match are ignored, and dataset
                                    ' parameters with no saved entry keep their current values.
                                    For Each oParamEnt In oRenderedParametersEnt.Parameters
                                        For Each oParam In m_Report.DatasetObject.Parameters
                                            If (oParam.pName = oParamEnt.pName) Then
                                                oParam.pValue = oParamEnt.pValue
                                                Exit For
                                            End If
                                        Next
                                    Next
                                Catch ex As Exception


                                Finally

                                    ' Cleanup runs whether or not loading succeeded, and the
                                    ' variable is cleared so the later save can reuse it.
                                    If oRenderedParametersEnt IsNot Nothing Then
                                        oRenderedParametersEnt.Cleanup()
                                        oRenderedParametersEnt = Nothing
                                    End If

                                End Try

                                ' The access group is only needed by the enterprise form
                                ' constructor below; in local-only scope it stays 0 and empty.
                                If m_Scope <> ScopeTypes.LocalOnly Then
                                    If (m_Report.OwnerId <> m_Report.CurrentUserId) Then
                                        ' A group report run by someone other than its owner uses
                                        ' the owner's identity as the access group. In every other
                                        ' case the current user's identity is used. Example: owner
                                        ' 7, current user 12, Group report gives AccessGroupId 7;
                                        ' the same ids on a User report give 12.
                                        If (m_Report.ReportType = Documents.BlueSkyOlapReport.BlueSkyOlapReportTypes.Group) Then
                                            AccessGroupId = m_Report.OwnerId
                                            AccessGroupName = m_Report.Owner
                                        Else
                                            AccessGroupId = m_Report.CurrentUserId
                                            AccessGroupName = m_Report.CurrentUserName
                                        End If
                                    Else
                                        AccessGroupId = m_Report.CurrentUserId
                                        AccessGroupName = m_Report.CurrentUserName

                                    End If
                                End If


                                'prompt user for values
                                If m_Scope = ScopeTypes.LocalOnly Then
                                    ' Local scope builds the dialog without a web service URL or
                                    ' access group, so parameter lists are resolved locally.
                                    oRenderParamManagerFormEnt = New BSParametersMgmtForm(m_Report.DatasetObject.Parameters, BSParametersMgmtForm.Modes.Parameters, m_Report.DatasetObject, Globals.Scopes.Local)
                                Else
                                    oRenderParamManagerFormEnt = New BSParametersMgmtForm(m_Report.DatasetObject.Parameters, BSParametersMgmtForm.Modes.Parameters, m_Report.DatasetObject, m_Report.WebServiceURL, New Hashtable, AccessGroupId, AccessGroupName)
                                End If

                                ' When this returns False the dialog is never shown, the restored
                                ' last-used values are used as they are, and nothing is written
                                ' back to the cache.
                                If Globals.ShowParametersDialog(m_Report.DatasetObject.Parameters) = True Then
                                    oRenderParamManagerFormEnt.ShowDialog()

                                    If (oRenderParamManagerFormEnt.Status) Then
                                        ' Only an accepted dialog replaces the dataset parameters
                                        ' and persists them; Status False is treated as
                                        ' cancellation.
                                        m_Report.DatasetObject.Parameters = oRenderParamManagerFormEnt.Parameters

                                        'save it to the cache
                                        Try
                                            thePath = m_Report.BuildCurrentCacheDatabasePath(m_CurUserName)
                                            If thePath(thePath.Length - 1) <> "\" Then
                                                thePath += "\"
                                            End If
                                            thePath += "LastUsedParams.xml"

                                            ' CreateParameters writes the accepted values to the
                                            ' same file that the restore step above reads on the
                                            ' next run.
                                            oRenderedParametersEnt = New BSParameterFunctions(thePath, 3)
                                            oRenderedParametersEnt.CreateParameters(oRenderParamManagerFormEnt.Parameters)

                                        Catch ex As Exception

                                        Finally

                                            If oRenderedParametersEnt IsNot Nothing Then
                                                oRenderedParametersEnt.Cleanup()
                                                oRenderedParametersEnt = Nothing
                                            End If

                                        End Try

                                    Else
                                        'canceling param dialog
                                        Return Nothing
                                    End If

                                End If

                            Catch ex As Exception
                                ' Any error during parameter handling is shown to the user, but
                                ' execution then continues with whatever parameter values are set.
                                NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")

                            Finally
                                If oRenderParamManagerFormEnt IsNot Nothing Then
                                    oRenderParamManagerFormEnt.Dispose()
                                End If
                                oRenderParamManagerFormEnt = Nothing
                                ' Lets the closed dialog repaint away before the query starts.
                                Application.DoEvents()

                            End Try

                        End If
                    End If

                    Try
                        ' Removing the cached databases first means the results shown afterwards
                        ' come from this run rather than from an earlier cache; any failure here
                        ' is ignored.
                        Me.ClearCacheDatabases()
                    Catch ex As Exception

                    End Try


                    If m_Scope = ScopeTypes.LocalOnly Then
                        Try
                            Me.Cursor = Cursors.WaitCursor

                            ' Local-only reports always execute through LocalNoCache, regardless
                            ' of the report's configured execution type.
                            m_Report.ExecuteLocalDataSet(Documents.BlueSkyOlapReport.QueryExecutionTypes.LocalNoCache, "")
                            ' The grid layout is saved to memory before rebinding and restored
                            ' afterwards, so column order and settings survive the data source
                            ' change. Position must be reset to 0 before the restore, or the read
                            ' would start at the end of the stream.
                            x = New IO.MemoryStream()

                            GridView1.SaveLayoutToStream(x)
                            Grid.DataSource = m_Report.DatasetResults
                            x.Position = 0
                            GridView1.RestoreLayoutFromStream(x)

                            SyncReportFieldsToDataSource(oFieldArray)
                            RemoveMissingFields(oFieldArray)

                        Catch ex As Exception
                            ' The cursor is reset before the message box so the user is not left
                            ' with a wait cursor while the error is shown; the Finally resets it
                            ' again in every case.
                            Me.Cursor = Cursors.Default

                            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")

                        Finally
                            Me.Cursor = Cursors.Default

                        End Try
                    Else

                        TheResults = True

                        'save the last time this report was run
                        m_Report.LastExecutedOn = Now
                        ' The form-level stopwatch times the enterprise execution; it is stopped
                        ' on cancellation, after binding, and again in the Finally, and stopping
                        ' an already stopped watch has no effect.
                        m_StopWatch = New System.Diagnostics.Stopwatch
                        m_StopWatch.Start()

                        ' Starts from the report's configured type, which survives only when there
                        ' are no queries or exactly one World query. Example: two queries with
                        ' EnterpriseLocal configured become EnterpriseWithCache, so the local
                        ' execution block below is skipped and only ExecuteDataset runs.
                        QExecType = m_Report.QueryExecutionType
                        'set the run mode for queries

                        If (m_Report.DatasetObject.DatasetArray.QueryCount > 1) Then
                            QExecType = Documents.BlueSkyOlapReport.QueryExecutionTypes.EnterpriseWithCache
                        Else
                            'could be one query and a world query
                            If (m_Report.DatasetObject.DatasetArray.QueryCount = 1) Then
                                If (m_Report.DatasetObject.DatasetArray(0).DatasetQueryType <> DatasetQuery.DatasetQueryTypes.World) Then
                                    QExecType = Documents.BlueSkyOlapReport.QueryExecutionTypes.EnterpriseWithCache
                                End If
                            End If
                        End If

                        ' Only these two types fetch the data immediately into this form;
                        ' EnterpriseWithCache skips straight to the ExecuteDataset call below.
                        If QExecType = Documents.BlueSkyOlapReport.QueryExecutionTypes.EnterpriseLocal Or QExecType = Documents.BlueSkyOlapReport.QueryExecutionTypes.EnterpriseViaWebService Then
                            'let's do things locally

                            Try
                                'Call once to get if the setting exists and brings up a dialog asking for it if it does not
                                theTimeOut = NorteVo.Globals.GetWebServiceRunQueryTimeoutSeconds()

                                ' When the do-not-ask file is absent, the user is asked for a
                                ' timeout. Cancelling stops the stopwatch and aborts the whole
                                ' run, and a confirmed dialog's value replaces the timeout read
                                ' from settings.
                                If (Globals.DontAskTimeoutFileExists() = False) Then
                                    MaxTimeOutDialog = New NoteAndAskMaxTimeout()
                                    MaxTimeOutDialog.ShowDialog()
                                    If (MaxTimeOutDialog.Status = False) Then
                                        m_StopWatch.Stop()
                                        Return Nothing
                                    End If

                                    'remember to grab the time out from the dialog
                                    theTimeOut = MaxTimeOutDialog.Timeout
                                    ' Disposed here on success so the Finally does not dispose it
                                    ' a second time; on the cancel path the Finally performs the
                                    ' disposal.
                                    MaxTimeOutDialog.Dispose()
                                    MaxTimeOutDialog = Nothing
                                End If

                                Me.Cursor = Cursors.WaitCursor
                                Me.Grid.Cursor = Cursors.WaitCursor

                                UpdateStatusWithDoEvents("Executing Database Query...", False)

                                ' User reports run under the current user's id and Group reports
                                ' under the owner's id; any other report type executes nothing
                                ' here, and the grid is rebound to whatever DatasetResults already
                                ' holds.
                                Select Case m_Report.ReportType
                                    Case Documents.BlueSkyOlapReport.BlueSkyOlapReportTypes.User
                                        m_Report.ExecuteEnterpriseAsLocalDataSet(m_CurUserName, m_Report.CurrentUserId, theTimeOut)
                                    Case Documents.BlueSkyOlapReport.BlueSkyOlapReportTypes.Group
                                        m_Report.ExecuteEnterpriseAsLocalDataSet(m_CurUserName, m_Report.OwnerId, theTimeOut)
                                End Select

                                ShowLoadingPanel("Loading...")
                                UpdateStatusWithDoEvents("Loading Workbook Data...", False)
                                x = New IO.MemoryStream()
                                GridView1.SaveLayoutToStream(x)
                                Grid.DataSource = m_Report.DatasetResults
                                x.Position = 0
                                GridView1.RestoreLayoutFromStream(x)
                                SyncReportFieldsToDataSource(oFieldArray)
                                RemoveMissingFields(oFieldArray)

                                If Not m_StopWatch Is Nothing Then
                                    m_StopWatch.Stop()
                                End If

                                ' Counts the rows actually returned; a missing result table
                                ' reports 0. Example: 1500 rows gives the status "(1500 records)",
                                ' to which the grid row count is appended.
                                theRows = 0
                                If Not m_Report.DatasetResults Is Nothing Then
                                    theRows = m_Report.DatasetResults.Rows.Count
                                End If
                                m_LastLoadStatusMsg = "(" & theRows.ToString & " records)"

                                UpdateStatusWithDoEvents(m_LastLoadStatusMsg + " (Grid Rows: " + GetFormattedGridRowCount() + ")", False)
                                ' Exit Try still runs the Finally, which disposes the dialog,
                                ' hides the loading panel and restores both cursors.
                                Exit Try
                            Catch ex As Exception
                                Me.Cursor = Cursors.Default
                                NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
                                Exit Try

                            Finally
                                If MaxTimeOutDialog IsNot Nothing Then
                                    MaxTimeOutDialog.Dispose()
                                    MaxTimeOutDialog = Nothing
                                End If
                                HideLoadingPanel()
                                Me.Grid.Cursor = Cursors.Default
                                Me.Cursor = Cursors.Default
                                If Not m_StopWatch Is Nothing Then
                                    m_StopWatch.Stop()
                                End If

                            End Try
                        End If
                        'refresh all running data from the server too


                        'update grid for running data
                        RaiseEvent UpdateRunningIcons(Me, True, True)

                        ' Runs after the local block for every enterprise execution type, using
                        ' the same user-versus-owner id rule as above.
                        Select Case m_Report.ReportType
                            Case Documents.BlueSkyOlapReport.BlueSkyOlapReportTypes.User
                                m_Report.ExecuteDataset(m_CurUserName, m_Report.CurrentUserId)
                            Case Documents.BlueSkyOlapReport.BlueSkyOlapReportTypes.Group
                                m_Report.ExecuteDataset(m_CurUserName, m_Report.OwnerId)
                        End Select
                    End If
                End If
            End If


        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")

        Finally
            ' Hides the loading panel even when an exception escaped the inner blocks.
            HideLoadingPanel()

            ' The layout stream is only created on paths that rebind the grid, so it may still be
            ' Nothing here.
            If Not x Is Nothing Then
                x.Close()
                x.Dispose()
            End If
            x = Nothing

        End Try

        Return TheResults

    End Function

    ''' <summary>
    ''' attempts to stop an executing report's query
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub StopReport()
        Try
            ' Cancellation is only requested when a dataset manager exists; otherwise the call
            ' does nothing.
            If (m_Report IsNot Nothing AndAlso m_Report.DatasetManager IsNot Nothing) Then
                m_Report.DatasetManager.CancelExecuteDataset()
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")


        End Try

    End Sub
    ''' <summary>
    ''' Remove all the cached CACHE.DB for the report so it won't be reread
    ''' in the ReadFromLastKnownCache function
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearCacheDatabases()

        Dim thePath As String = ""
        Try
            ' Builds the same per-user cache folder that RunReport uses for LastUsedParams.xml, so
            ' that file is left in place while the two cache files are removed.
            thePath = m_Report.BuildCurrentCacheDatabasePath(m_CurUserName)

            If thePath(thePath.Length - 1) <> "\" Then
                thePath += "\"
            End If

            If IO.Directory.Exists(thePath) Then
                If thePath(thePath.Length - 1) <> "\" Then
                    thePath += "\"
                End If

                ' Each file is deleted in its own Try, so a locked CACHE.DB does not prevent
                ' removing CACHE.BSZ.
                If IO.File.Exists(thePath & "CACHE.DB") Then
                    Try
                        IO.File.Delete(thePath & "CACHE.DB")
                    Catch ex As Exception
                    End Try
                End If
                If IO.File.Exists(thePath & "CACHE.BSZ") Then
                    Try
                        IO.File.Delete(thePath & "CACHE.BSZ")
                    Catch ex As Exception

                    End Try
                End If

            End If

        Catch ex As Exception
        End Try

    End Sub


#Region "Menu Functions"
    ''' <summary>
    ''' Saves the selected tab's layout into the document first, so unsaved view changes are
    ''' included in the exported file.
    ''' </summary>
    Public Sub [Export]()
        Dim oMgr As Documents.ValtaTecOlapReportManager


        Try
            'gather pivot view changes
            oMgr = New Documents.ValtaTecOlapReportManager

            If (Me.ViewTabs.SelectedTabPage IsNot Nothing) Then
                SaveViewLayout(Me.ViewTabs.SelectedTabPage)
            End If

            oMgr.ReportDocument = m_Report
            oMgr.FileExport()

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
        Finally
            ' Cleanup runs even when the export fails, to release the manager's resources.
            If oMgr IsNot Nothing Then
                oMgr.Cleanup()
            End If
        End Try
    End Sub

    Public Sub Import()
        Dim oMgr As Documents.ValtaTecOlapReportManager


        Try
            oMgr = New Documents.ValtaTecOlapReportManager

            oMgr.FileImport()
            ' The imported document replaces m_Report entirely, so event handlers and view tabs
            ' are rebuilt for the new document before its cached data is read.
            m_Report = oMgr.ReportDocument
            SetupEventHandlers()

            InitCreateViewTabs()
            oMgr.Cleanup()
            ' Cleared after cleanup so the Finally does not clean the manager twice; on an earlier
            ' failure the Finally performs the cleanup instead.
            oMgr = Nothing

            ReadFromLastKnownCache()

            ' Binds only after ReadFromLastKnownCache has had a chance to fill DatasetResults from
            ' the cache.
            Me.TheGrid.DataSource = m_Report.DatasetResults
            SetAllColumnsReadOnly()

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
        Finally
            If oMgr IsNot Nothing Then
                oMgr.Cleanup()
            End If
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Returns the directory string from InitAfterOpen, which stays empty if deserialization fails
    ''' or an error occurs before that call. AskToRun comes back True only when loading completed
    ''' without any results table, so the caller can offer to run the report.
    ''' </summary>
    Public Function LoadDocument(ByVal ReportXML As String, ByVal WebServiceURL As String, ByVal CurrentUserName As String, ByVal CurrentUserId As Integer, ByVal cacheDBFileName As String, ByVal IsDSSFile As Boolean, ByVal ConnectType As Documents.BlueSkyOlapReport.ConnectivityTypes, ByRef AskToRun As Boolean) As String

        Dim schedDir As String = ""
        Dim mFieldLayout As Boolean = False
        Dim cfTime As String = ""

        Dim overview As String = ""
        Dim crlf As String = Chr(13) & Chr(10)
        Dim oMgr As Documents.ValtaTecOlapReportManager
        Dim rowsMessage As String

        Dim StartView As QueryDesigner.Documents.BlueSkyOlapReportView
        Dim TotalRecords As String = "0"

        Dim LoadWatch As System.Diagnostics.Stopwatch
        Dim LoadWatchViewOly As System.Diagnostics.Stopwatch
        Dim hasScheduledFile As Boolean = False
        Dim StartViewName As String = ""
        Dim boolSchedSO As Boolean = False
        Dim strSchedDBPath As String = ""
        ' Reset first so every early exit or failure reports False.
        AskToRun = False

        ' LoadWatch is reused for each phase through Start, Stop and Reset, while LoadWatchViewOly
        ' runs across the whole load to give the total time.
        LoadWatch = New System.Diagnostics.Stopwatch()
        LoadWatchViewOly = New System.Diagnostics.Stopwatch()

        m_InLoadingWorkbook = True
        ' LOAD_KEY records the current phase name as the load advances through INIT, READ DB, Fx
        ' COMPILE, Apply Sorts and SET DATASET.
        LOAD_KEY = "START"
        ClearErroredFunctionsList()

        ShowLoadingPanel("Loading...")
        Try

            Me.Cursor = Cursors.WaitCursor
            m_IsLoading = True


            LoadWatchViewOly.Start()
            UpdateStatusWithDoEvents("Opening Workbook...", False)

            'Get the xml string
            oMgr = New Documents.ValtaTecOlapReportManager()
            ' When deserialization returns Nothing, the entire load body is skipped and only the
            ' Finally cleanup runs.
            m_Report = oMgr.DeserializeFromText(ReportXML)

            If m_Report IsNot Nothing Then

                LoadRunModeCombo()

                InitStickyNotes()

                ' A DSS file points the report at the supplied cache database file; a local-only
                ' scope then overrides InitMode because it is assigned afterwards.
                If IsDSSFile Then
                    m_Report.DSSCacheDatabasePath = cacheDBFileName
                    m_Report.InitMode = Documents.BlueSkyOlapReport.InitModes.DSSReportFile
                End If

                If (m_Scope = ScopeTypes.LocalOnly) Then
                    m_Report.InitMode = Documents.BlueSkyOlapReport.InitModes.LocalOnlyReport
                End If


                m_CurUserName = CurrentUserName

                LoadWatch.Start()

                LOAD_KEY = "INIT"

                SetupEventHandlers()

                InitCreateViewTabs()

                InitChartPalette()

                'close the report manager to release the locks on the rpt file 
                oMgr.Cleanup()

                LoadWatch.Stop()
                ' Each phase appends a line such as "Setup Routines: 1234ms (1.234 sec)" to the
                ' overview text, built from ElapsedMilliseconds divided by 1000.
                rowsMessage = "Setup Routines: " & LoadWatch.ElapsedMilliseconds.ToString & "ms (" & (LoadWatch.ElapsedMilliseconds / 1000).ToString & " sec)" & crlf
                overview &= rowsMessage
                LoadWatch.Reset()

                Me.Text = "BlueSky Workbook [" + m_Report.ReportName + "]"

                If (IsDSSFile = False) Then
                    If m_Scope = ScopeTypes.Enterprise Then
                        'check if this is ours
                        If (CurrentUserName.ToUpper <> m_Report.Owner.ToUpper) Then
                            Me.Text += "[Shared]"
                        End If
                    End If
                Else
                    Me.Text += "[DSS File]"
                    ' DSS files hide the run-mode selector, since their data comes from the
                    ' supplied cache file.
                    cboRunModes.Visibility = BarItemVisibility.Never
                End If

                ' Marks that setup completed, so the Finally only records chart transparency
                ' timing and the overview when the report was actually set up.
                mFieldLayout = True

                UpdateStatusWithDoEvents("Initializing Workbook...", False)

                ' Must run before the scheduled-data check and ReadFromLastKnownCache, since the
                ' cache read depends on the location this call sets.
                schedDir = Me.m_Report.InitAfterOpen(WebServiceURL, ConnectType, CurrentUserId, CurrentUserName)

                ' Scheduled data is only checked online and never for DSS files.
                If (m_Report.Connectivity = Documents.BlueSkyOlapReport.ConnectivityTypes.Online AndAlso m_Report.InitMode <> Documents.BlueSkyOlapReport.InitModes.DSSReportFile) Then


                    Try
                        'get the last scheduled SO cache
                        UpdateStatusWithDoEvents("Checking for scheduled data...", False)
                        'first download the scheduled DB
                        'Replace those original files with new ones with new UID's if
                        'this is one of the previous runs

                        If m_Report.CurrentUserId <> m_Report.OwnerId Then
                            ' A non-owner looks up the scheduled database with the last flag True
                            ' and later downloads into their own folder, leaving the default cache
                            ' untouched. The owner downloads into the owner's folder.
                            boolSchedSO = False
                            strSchedDBPath = m_Report.DatasetManager.GetScheduledDatabasePath(m_Report.ReportName, m_Report.Owner, m_CurUserName, True)
                        Else
                            boolSchedSO = True
                            strSchedDBPath = m_Report.DatasetManager.GetScheduledDatabasePath(m_Report.ReportName, m_Report.Owner, m_CurUserName, False)
                        End If

                        ' Set to False before the check, so an exception inside IsScheduled leaves
                        ' the form marked as not scheduled.
                        m_IsScheduled = False
                        hasScheduledFile = m_Report.DatasetManager.IsScheduled(m_Report.ReportName, m_Report.Owner, False, strSchedDBPath & "CACHE.DB", cfTime)
                        m_IsScheduled = hasScheduledFile

                        If (hasScheduledFile = True) Then
                            UpdateStatusWithDoEvents("Downloading scheduled workbook data", False)
                            'download the latest cache and then set view to it

                            Try
                                If (boolSchedSO) Then
                                    m_Report.DatasetManager.DownloadScheduledDatabase(m_Report.ReportName, m_Report.Owner, m_Report.Owner, True, False)
                                Else
                                    'Download a scheduled version into the current user's folder so we don't overwrite the default cache
                                    'force download regardless of date of last modified on server the whole time
                                    m_Report.DatasetManager.DownloadScheduledDatabase(m_Report.ReportName, m_Report.Owner, m_CurUserName, True, True)
                                End If
                            Catch ex As Exception

                            End Try
                        End If

                    Catch ex As Exception

                    End Try
                End If

                UpdateStatusWithDoEvents("Reading data...", False)

                'handle online and offline cached data
                If (m_Scope <> ScopeTypes.LocalOnly) Then

                    'load the data from the last known cache location which was set from "InitAfterOpen"
                    LOAD_KEY = "READ DB"
                    LoadWatch.Start()

                    ' ReadFromLastKnownCache returns its own timing text, which is added to the
                    ' overview.
                    overview += ReadFromLastKnownCache()

                    LoadWatch.Stop()
                    overview += "Total DB Read Routines: " & LoadWatch.ElapsedMilliseconds.ToString & "ms (" & (LoadWatch.ElapsedMilliseconds / 1000).ToString & " sec)" & crlf
                    LoadWatch.Reset()
                Else
                    'LOCAL ONLY QUERIES

                    Try
                        Me.Cursor = Cursors.WaitCursor
                        ' Local-only workbooks have no cache to read, so connections are reset and
                        ' the report is executed right away, including the parameter prompt inside
                        ' RunReport.
                        ResetLocalReportConnections()
                        RunReport()

                    Catch ex As Exception
                        Me.Cursor = Cursors.Default

                        NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")

                    Finally
                        Me.Cursor = Cursors.Default

                    End Try
                End If

                LOAD_KEY = "Fx COMPILE"
                LoadWatch.Start()

                ' Compiled after the data read, whether or not any results were loaded.
                CompileAllFunctions()

                LoadWatch.Stop()
                overview += "Compile Fx Routines: " & LoadWatch.ElapsedMilliseconds.ToString & " milliseconds (" & (LoadWatch.ElapsedMilliseconds / 1000).ToString & " sec)" & crlf
                LoadWatch.Reset()


                ' Without results, the grid is not bound and the caller is asked to run the report
                ' through AskToRun.
                If m_Report.DatasetResults IsNot Nothing Then

                    UpdateStatusWithDoEvents("Loading Workbook...", False)


                    LOAD_KEY = "Apply Sorts"

                    LoadWatch.Start()

                    ' The start view is looked up by the text of the selected tab, which
                    ' InitCreateViewTabs set up earlier.
                    StartView = m_Report.Views.ItemData(Me.ViewTabs.SelectedTabPage.Text)

                    LoadWatch.Stop()
                    overview &= "Sort Routines: " & LoadWatch.ElapsedMilliseconds.ToString & "ms (" & (LoadWatch.ElapsedMilliseconds / 1000).ToString & " sec)" & crlf
                    LoadWatch.Reset()

                    LOAD_KEY = "SET DATASET"
                    LoadWatch.Start()

                    Me.TheGrid.DataSource = m_Report.DatasetResults
                    SetAllColumnsReadOnly()

                    ' Read while the stopwatch is still running; Reset then stops it and zeroes it
                    ' for the next phase.
                    overview &= "Setting Grid DataSource (full results): " & LoadWatch.ElapsedMilliseconds.ToString & "ms (" & (LoadWatch.ElapsedMilliseconds / 1000).ToString & " sec)" & crlf
                    LoadWatch.Reset()

                    'fyi not bound during the load process
                    If Not StartView Is Nothing Then
                        Try
                            If StartView.ShowViewTitles Then
                                ' A stored title height of 0 is replaced by 10, so a title panel
                                ' that is turned on always has some height.
                                pnlReportTitle.Height = IIf(StartView.ViewTitleHeight = 0, 10, StartView.ViewTitleHeight)
                                pnlReportTitle.Visible = True
                            End If


                        Catch ex As Exception

                        End Try

                    End If

                    LoadWatchViewOly.Stop()
                    If m_Report.DatasetResults IsNot Nothing Then
                        If m_Report.DatasetResults.Rows IsNot Nothing Then
                            TotalRecords = m_Report.DatasetResults.Rows.Count.ToString
                        End If
                    End If

                    StartViewName = ""
                    Try
                        ' The last chart type is only applied when a non-blank view name is found;
                        ' any error here is ignored.
                        StartViewName = GetCurrentViewName()
                        If (StartViewName Is Nothing = False AndAlso StartViewName.Trim <> "") Then
                            SetLastChartType(StartViewName)
                        End If
                    Catch ex As Exception

                    End Try


                    overview += "Total records read: " & TotalRecords & crlf

                    ' Reports the total time measured by LoadWatchViewOly, which was stopped just
                    ' above, together with the record count.
                    m_LastLoadStatusMsg = "Total load time: " & LoadWatchViewOly.ElapsedMilliseconds.ToString & "ms (" & (LoadWatchViewOly.ElapsedMilliseconds / 1000).ToString & " sec) (" & TotalRecords & " records)"
                    UpdateStatusWithDoEvents(m_LastLoadStatusMsg + " (Grid Rows: " + GetFormattedGridRowCount() + ")", False)
                Else
                    Me.Cursor = Cursors.Default
                    AskToRun = True
                    LoadWatchViewOly.Stop()
                    ' Shown when loading finished without any results table.
                    UpdateStatusWithDoEvents("0 records returned)", False)
                End If

                ' Raised after either branch, so listeners receive workbook info even when no data
                ' was loaded.
                FireWorkbookInfoEvent()

                Application.DoEvents()

            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")

        Finally
            Me.Cursor = Cursors.Default
            ' Cleared on every exit, including failures, so the form does not stay in its loading
            ' state.
            m_IsLoading = False

            HideLoadingPanel()

            ' The chart transparency timing and the stored overview only run when setup got as far
            ' as marking mFieldLayout.
            If mFieldLayout = True Then

                LoadWatch.Start()
                If ViewTabs.SelectedTabPage IsNot Nothing Then
                    SetChartTransparency(ViewTabs.SelectedTabPage.Text)
                End If
                LoadWatch.Stop()
                overview += "Set Chart Transparency: " & LoadWatch.ElapsedMilliseconds.ToString & "ms (" & (LoadWatch.ElapsedMilliseconds / 1000).ToString & " sec)" & crlf

                ' The accumulated timing text is kept on the form for later display; loads that
                ' fail before setup leave the previous value in place.
                m_LastLoadOverview = overview
            End If
            Application.DoEvents()
        End Try

        ' The directory string is returned even when later phases failed, because errors were
        ' already reported in the Catch.
        Return schedDir
    End Function
#End Region
#Region "Windows Form Designer generated code "
#End Region

End Class
End Namespace
