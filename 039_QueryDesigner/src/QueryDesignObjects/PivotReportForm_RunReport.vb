' Runs the report's dataset and rebinds the pivot grid `grd` to the results, with dataset editing,
' cache cleanup, stopping, import, export and progress-bar removal alongside. Running merges
' parameter values saved in the cache folder's LastUsedParams.xml, may show a parameter dialog and
' save the chosen values back, and deletes old cache files. It then executes locally or on an
' enterprise path. Every path that rebinds `grd` saves the collapsed state, swaps the DataSource
' and restores the state, then syncs report fields and may offer to remove fields that no longer
' exist. Shared state is `m_Report`, `grd`, `m_StopWatch` and `m_LastLoadStatusMsg`, set or read
' by several of these methods.
Imports DevExpress.XtraPivotGrid
Imports QueryDesigner.QueryDesignObjects.XmlaFunctions
Imports QueryDesigner.Documents
Imports QueryDesigner.Documents.BlueSkyOlapReport

Imports DevExpress.XtraCharts
Imports DevExpress.Data.PivotGrid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils

Imports System.Drawing.Printing
Imports DevExpress.XtraPrinting

Imports System.IO

Imports QueryDesigner.QueryDesignObjects.PBBSContextHelps
Imports System.Web.Services
Imports PelreTo.CRXSLTranslations
Imports System.Xml

Namespace QueryDesignObjects
    Partial Public Class PivotReportForm
        Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"

#End Region

#Region "Properties"

#End Region

#Region "MenuButtons"
        ''' <summary>
        ''' Removes the progress-bar display from the focused cell's data field. The grid editor is
        ''' cleared and the choice is also stored in the current view's field options, so it
        ''' persists with the view.
        ''' </summary>
        Private Sub mnuRemoveProgressBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRemoveProgressBar.Click
            Dim pce As PivotCellEventArgs
            Dim pf As PivotGridField = Nothing
            Dim bfo As BlueSkyOlapReportFieldOption
            Dim gnf As GetNameForm

            Try
                ' The focused cell supplies the data field; when the focus is not on a data cell,
                ' `DataField` is Nothing and nothing changes.
                pce = grd.Cells.GetFocusedCellInfo()
                pf = pce.DataField
                If pf IsNot Nothing Then
                    ' Clearing FieldEdit drops the repository editor that drew the progress bar,
                    ' so cells fall back to plain display.
                    pf.FieldEdit = Nothing

                    ' When no view matches the current view name, only the grid is changed and
                    ' nothing is recorded in the report.
                    Dim v As BlueSkyOlapReportView = m_Report.Views.ItemData(GetCurrentViewName())
                    If v IsNot Nothing Then
                        bfo = v.FieldOptions.ItemData(pf.FieldName)
                        ' Options are keyed by field name; an existing entry is updated in place
                        ' so its other settings survive.
                        If bfo IsNot Nothing Then
                            bfo.IsProgressBar = False
                        Else
                            ' A new option entry is created only so that `IsProgressBar = False`
                            ' is stored for a field that had no options yet.
                            bfo = New BlueSkyOlapReportFieldOption(pf.FieldName)
                            bfo.IsProgressBar = False
                            v.FieldOptions.Add(bfo)
                        End If
                    End If
                End If
            Catch ex As Exception
                NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
            End Try
            gnf = Nothing
        End Sub


#End Region
#Region "Method Wrapper"
        'For use when dataset results not exist
        Public Sub ShowDatasetBuilder(ByVal WorldsUserCanAccess As Hashtable)
            ' Opens the dataset builder for the report's dataset; if the user accepts, the edited
            ' dataset and any results replace the report's, and the grid is rebound using the same
            ' sequence RunReport uses.
            Dim udsb As DataSetBuilder = Nothing
            Dim ReportDatabasePath As String = ""
            Dim msg As String = ""
            Dim ms As MemoryStream = Nothing
            Dim removedfields As New ArrayList
            ' Builds a carriage return plus line feed pair, used to put blank lines before the
            ' question in the missing-fields prompt.
            Dim vbCRandCRLF As String = Chr(13).ToString & Chr(10).ToString

            Try
                Me.Cursor = Cursors.WaitCursor
                ReportDatabasePath = m_Report.BuildCurrentCacheDatabasePath(m_CurUserName)
                ' Adds a trailing backslash so file names can be appended directly; a path that
                ' already ends in one is left unchanged.
                If ReportDatabasePath.Chars(ReportDatabasePath.Length - 1) <> "\" Then
                    ReportDatabasePath &= "\"
                End If
                ' A Nothing argument becomes an empty table, so the builder always receives a
                ' usable collection.
                If WorldsUserCanAccess Is Nothing Then
                    WorldsUserCanAccess = New Hashtable
                End If
                udsb = New DataSetBuilder(m_Report.WebServiceURL, m_Report.CurrentUserId, m_Report.CurrentUserName)
                udsb.CachePath = ReportDatabasePath
                udsb.DatasetDoc = m_Report.DatasetObject
                udsb.WorldsUserCanAccess = WorldsUserCanAccess
                udsb.JobName = m_Report.ReportName
                ' The cursor is reset before the modal dialog so the user does not see a wait
                ' cursor while editing.
                Me.Cursor = Cursors.Default
                udsb.ShowDialog()


                ' Status is True only when the user accepted the builder; otherwise the report is
                ' left untouched.
                If udsb.Status = True Then
                    Me.Cursor = Cursors.WaitCursor
                    m_Report.DatasetObject = udsb.DatasetDoc


                    ' A dataset may be accepted without results having been produced; in that case
                    ' the grid keeps its old data source.
                    If udsb.LastResultsDataTable IsNot Nothing Then

                        ' The results table is renamed before it is stored, so the report's
                        ' results always carry the name "Results".
                        udsb.LastResultsDataTable.TableName = "Results"
                        m_Report.DatasetResults = udsb.LastResultsDataTable

                        'save the collapsed state before changing the report datasource
                        ms = New MemoryStream
                        ' The collapsed and expanded state is written to memory before the data
                        ' source changes, because rebinding would otherwise reset it.
                        grd.SaveCollapsedStateToStream(ms)

                        grd.DataSource = m_Report.DatasetResults

                        ' Saving leaves the stream positioned at its end; rewinding lets the load
                        ' read the state from the start.
                        ms.Position = 0
                        'load the collapsed state after changing the report datasource
                        grd.LoadCollapsedStateFromStream(ms)

                        ' The returned message describes report fields not found in the new data,
                        ' and `removedfields` is the list that RemoveMissingFields later acts on.
                        msg = SyncReportFieldsToDataSource(removedfields)
                        UpdateStatus("", False)
                    End If

                    ' Runs even when no new results were bound, so a locked chart is restored
                    ' after any accepted edit.
                    RelockTheChartIfLocked()

                    ' The user is asked only when the sync produced a non-blank message; answering
                    ' No keeps the fields in the report.
                    If msg IsNot Nothing AndAlso msg.Trim <> "" Then
                        msg = msg & vbCRandCRLF & vbCRandCRLF & "Do you want to remove the fields from this report?"
                        Me.Cursor = Cursors.Default
                        If NorteVo.Globals.bsMessageBox(msg, NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Question, "Question") = NorteVo.bsMsgBox.ReturnValues.Yes Then
                            RemoveMissingFields(removedfields)
                        End If
                    End If

                End If

            Catch ex As Exception
                Me.Cursor = Cursors.Default
                NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
            Finally
                ' Resets the cursor on every exit path, including after an error shown in the
                ' Catch.
                Me.Cursor = Cursors.Default
                If Not udsb Is Nothing Then
                    udsb = Nothing
                End If
                If ms IsNot Nothing Then
                    ms.Close()
                    ms.Dispose()
                End If
                ms = Nothing
            End Try
        End Sub
        ''' <summary>
        ''' Runs the report and returns True for any enterprise-scope run that reaches execution;
        ''' local-scope runs, a cancelled parameter dialog, or a failure before execution return
        ''' False. The caller must set `m_Report` first; if it or its dataset is Nothing, nothing
        ''' runs.
        ''' </summary>
        Public Function RunReport() As Boolean
            Dim ReportDatabasePath As String = ""
            Dim RunOk As Boolean = False
            Dim sup As BSParametersMgmtForm
            Dim lup As BSParameter
            Dim paramF As BSParameterFunctions = Nothing

            Dim userId As Integer = 0
            Dim userName As String = ""
            Dim ms As MemoryStream = Nothing
            Dim removedfields As New ArrayList

            Dim vbCRandCRLF As String = Chr(13).ToString & Chr(10).ToString

            Dim resultsRow As Integer = 0
            ' Starts as EnterpriseWithCache and is replaced by the report's own execution type
            ' just before the execution path is chosen.
            Dim SaveQT As QueryExecutionTypes = QueryExecutionTypes.EnterpriseWithCache
            Dim MaxTimeOutDialog As NoteAndAskMaxTimeout = Nothing
            ' This default is overwritten by the configured web-service timeout before it is used.
            Dim theTimeOut As Integer = 180
            Dim msg As String = ""

            Try
                If m_Report IsNot Nothing AndAlso _
                    m_Report.DatasetObject IsNot Nothing Then
                    If m_Report.DatasetObject.Parameters IsNot Nothing Then
                        ' The current user name is added or updated as a parameter value before
                        ' the count check, on every run.
                        m_Report.DatasetObject.Parameters.AddOrUpdateParameter("BSAUSER", m_Report.CurrentUserName)
                        If m_Report.DatasetObject.Parameters.Count > 0 Then
                            Try
                                'Check for new values
                                Try
                                    ' Last-used values are read from LastUsedParams.xml in the
                                    ' user's cache folder. Any read failure is swallowed so the
                                    ' run continues with the dataset's own values.
                                    ReportDatabasePath = m_Report.BuildCurrentCacheDatabasePath(m_CurUserName)
                                    If ReportDatabasePath.Chars(ReportDatabasePath.Length - 1) <> "\" Then
                                        ReportDatabasePath &= "\"
                                    End If
                                    ReportDatabasePath &= "LastUsedParams.xml"

                                    paramF = New BSParameterFunctions(ReportDatabasePath, 3)

                                    paramF.LoadParameterList()

                                    ' Only parameters whose names match a saved entry take the
                                    ' saved value; the inner loop stops at the first match, and
                                    ' saved entries with no match are ignored.
                                    For Each lup In paramF.Parameters
                                        For Each mysp As BSParameter In m_Report.DatasetObject.Parameters
                                            If mysp.pName = lup.pName Then
                                                mysp.pValue = lup.pValue
                                                Exit For
                                            End If
                                        Next
                                    Next

                                Catch
                                Finally
                                    ' Cleanup runs in Finally so the parameter helper is released
                                    ' whether loading succeeded or not.
                                    If paramF IsNot Nothing Then
                                        paramF.Cleanup()
                                        paramF = Nothing
                                    End If
                                End Try
                                ' For non-local scope, a group report owned by another user runs
                                ' the parameter dialog as the owner; every other case uses the
                                ' current user.
                                If m_Scope <> Globals.Scopes.Local Then
                                    If m_Report.OwnerId <> m_Report.CurrentUserId Then
                                        If m_Report.ReportType = BlueSkyOlapReportTypes.Group Then
                                            userId = m_Report.OwnerId
                                            userName = m_Report.Owner
                                        Else
                                            userId = m_Report.CurrentUserId
                                            userName = m_Report.CurrentUserName
                                        End If
                                    Else
                                        userId = m_Report.CurrentUserId
                                        userName = m_Report.CurrentUserName
                                    End If
                                End If
                                ' The local dialog needs no web service or user details; the
                                ' remote one gets the service URL and the user chosen above.
                                If m_Scope = Globals.Scopes.Local Then
                                    sup = New BSParametersMgmtForm(m_Report.DatasetObject.Parameters, _
                                                    BSParametersMgmtForm.Modes.RUN_REPORT, _
                                                    m_Report.DatasetObject, Globals.Scopes.Local)
                                Else
                                    sup = New BSParametersMgmtForm(m_Report.DatasetObject.Parameters, _
                                                                   BSParametersMgmtForm.Modes.RUN_REPORT, _
                                                                   m_Report.DatasetObject, m_Report.WebServiceURL, New Hashtable, _
                                                                   userId, userName)
                                End If
                                ' Globals.ShowParametersDialog decides whether the user is
                                ' prompted; when it returns False, the merged values are used as
                                ' they stand.
                                If Globals.ShowParametersDialog(m_Report.DatasetObject.Parameters) Then
                                    sup.ShowDialog()
                                    System.Windows.Forms.Application.DoEvents()
                                    ' Accepted values replace the dataset's parameters and are
                                    ' written back to LastUsedParams.xml, so the next run starts
                                    ' from them; a failed save is ignored.
                                    If sup.Status = True Then
                                        m_Report.DatasetObject.Parameters = sup.Parameters
                                        'Save Last Used Parameters Here
                                        Try
                                            ReportDatabasePath = m_Report.BuildCurrentCacheDatabasePath(m_CurUserName)
                                            If ReportDatabasePath.Chars(ReportDatabasePath.Length - 1) <> "\" Then
                                                ReportDatabasePath &= "\"
                                            End If
                                            ReportDatabasePath &= "LastUsedParams.xml"

                                            paramF = New BSParameterFunctions(ReportDatabasePath, 3)

                                            paramF.CreateParameters(sup.Parameters)

                                        Catch
                                        Finally
                                            If paramF IsNot Nothing Then
                                                paramF.Cleanup()
                                                paramF = Nothing
                                            End If
                                        End Try
                                    Else
                                        ' Cancelling the parameter dialog ends the run and returns
                                        ' False; the enclosing Finally blocks still dispose the
                                        ' dialog and close the stream.
                                        Exit Function
                                    End If
                                End If
                            Catch ex As Exception
                                NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                            Finally
                                ' Disposing here covers both the accept and cancel paths; DoEvents
                                ' lets the closed dialog's area repaint before the query starts.
                                If sup IsNot Nothing Then sup.Dispose()
                                sup = Nothing
                                System.Windows.Forms.Application.DoEvents()
                            End Try
                        End If
                    End If

                    ' Old CACHE.DB and CACHE.BSZ files are deleted before every execution, and any
                    ' failure is ignored so the run still proceeds.
                    Try
                        ClearCacheDatabases()
                    Catch
                    End Try

                    ' Local scope executes without caching and rebinds the grid directly; RunOk
                    ' stays False on this path.
                    If m_Scope = Globals.Scopes.Local Then
                        Try
                            Me.Cursor = Cursors.WaitCursor
                            m_Report.ExecuteLocalDataSet(QueryExecutionTypes.LocalNoCache, "")
                            'save the collapsed state before changing the report datasource
                            ms = New MemoryStream
                            grd.SaveCollapsedStateToStream(ms)

                            grd.DataSource = m_Report.DatasetResults

                            ms.Position = 0
                            'load the collapsed state after changing the report datasource
                            grd.LoadCollapsedStateFromStream(ms)

                            ' The sync's message is discarded here, so local runs never offer to
                            ' remove missing fields.
                            SyncReportFieldsToDataSource(removedfields)
                        Catch ex As Exception
                            Me.Cursor = Cursors.Default
                            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                        Finally
                            Me.Cursor = Cursors.Default
                        End Try
                    Else
                        ' RunOk is set before the execution type is resolved, so every
                        ' enterprise-scope run that gets this far returns True.
                        RunOk = True
                        m_Report.LastExecutedOn = Now
                        m_StopWatch = New Stopwatch
                        m_StopWatch.Start()
                        SaveQT = m_Report.QueryExecutionType
                        ' More than one query always forces EnterpriseWithCache. A single query
                        ' keeps the report's type only when it is a World query; for example, one
                        ' non-World query set to EnterpriseLocal becomes EnterpriseWithCache.
                        If m_Report.DatasetObject.DatasetArray.QueryCount > 1 Then
                            SaveQT = QueryExecutionTypes.EnterpriseWithCache
                        ElseIf m_Report.DatasetObject.DatasetArray.QueryCount = 1 Then
                            If m_Report.DatasetObject.DatasetArray.Item(0).DatasetQueryType <> DatasetQuery.DatasetQueryTypes.World Then
                                SaveQT = QueryExecutionTypes.EnterpriseWithCache
                            End If
                        End If
                        ' Only EnterpriseLocal and EnterpriseViaWebService run synchronously here
                        ' with a timeout; every other type goes to ExecuteDataset in the Else
                        ' branch.
                        If (SaveQT = QueryExecutionTypes.EnterpriseLocal) Or (SaveQT = QueryExecutionTypes.EnterpriseViaWebService) Then
                            Try
                                ' Unless Globals.DontAskTimeoutFileExists() is True, the user is
                                ' shown NoteAndAskMaxTimeout and its chosen timeout replaces the
                                ' configured one.
                                theTimeOut = NorteVo.Globals.GetWebServiceRunQueryTimeoutSeconds()
                                If Not Globals.DontAskTimeoutFileExists() Then
                                    MaxTimeOutDialog = New NoteAndAskMaxTimeout
                                    MaxTimeOutDialog.ShowDialog()
                                    System.Windows.Forms.Application.DoEvents()
                                    If MaxTimeOutDialog.Status = False Then
                                        m_StopWatch.Stop()
                                        ' Declining the timeout dialog stops the stopwatch and
                                        ' leaves; the Finally below still disposes the dialog,
                                        ' hides the loading panel and resets the running icons and
                                        ' cursors.
                                        Exit Function
                                    End If
                                    theTimeOut = MaxTimeOutDialog.Timeout
                                    MaxTimeOutDialog.Dispose()
                                    MaxTimeOutDialog = Nothing
                                End If
                                Cursor = Cursors.WaitCursor
                                grd.Cursor = Cursors.WaitCursor
                                RaiseEvent UpdateRunningIcons(Me, True, False)
                                UpdateStatusWithDoEvents("Executing Database Query...", False)

                                ' User reports execute with the current user's id and group
                                ' reports with the owner's id; any other report type executes
                                ' nothing on this path.
                                Select Case m_Report.ReportType
                                    Case BlueSkyOlapReportTypes.User
                                        m_Report.ExecuteEnterpriseAsLocalDataSet(m_CurUserName, m_Report.CurrentUserId, theTimeOut)
                                    Case BlueSkyOlapReportTypes.Group
                                        m_Report.ExecuteEnterpriseAsLocalDataSet(m_CurUserName, m_Report.OwnerId, theTimeOut)
                                End Select
                                ' The loading panel and status text are shown after the query
                                ' returns, while the grid is rebound; the Finally blocks hide the
                                ' panel again.
                                ShowLoadingPanel("Loading...")
                                UpdateStatusWithDoEvents("Loading Workbook Data...", False)
                                'save the collapsed state before changing the report datasource

                                ms = New MemoryStream
                                grd.SaveCollapsedStateToStream(ms)

                                grd.DataSource = m_Report.DatasetResults

                                ms.Position = 0
                                'load the collapsed state after changing the report datasource
                                grd.LoadCollapsedStateFromStream(ms)

                                ' The message is kept so the user can be asked about missing
                                ' fields once the remaining post-load steps have run.
                                msg = SyncReportFieldsToDataSource(removedfields)
                                ' Each post-load step has its own empty Catch, so a failure in
                                ' chart options, chart relocking, workbook info or filter capture
                                ' does not stop the later steps or the status update.
                                Try
                                    SetReportAndChartOptions(False, "DataSetResultsCompleted")
                                Catch
                                End Try

                                Try
                                    'Added for graphing
                                    RelockTheChartIfLocked()
                                Catch
                                End Try


                                Try
                                    FireWorkbookInfoEvent()
                                Catch
                                End Try

                                Try
                                    If m_Report.GlobalFiltersEnabled Then
                                        CaptureCurrentFilters("RunReport")
                                    End If

                                Catch
                                End Try

                                ' The stopwatch is stopped here, before the missing-fields prompt,
                                ' so the user's reply is not counted in the run time; stopping it
                                ' again in Finally has no further effect.
                                If m_StopWatch IsNot Nothing Then
                                    m_StopWatch.Stop()
                                End If

                                Try
                                    ' Same prompt as in ShowDatasetBuilder, but any error while
                                    ' asking or removing is swallowed so the status line is still
                                    ' updated.
                                    If msg IsNot Nothing AndAlso msg.Trim <> "" Then
                                        msg = msg & vbCRandCRLF & vbCRandCRLF & "Do you want to remove the fields from this report?"
                                        If NorteVo.Globals.bsMessageBox(msg, NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Question, "Question") = NorteVo.bsMsgBox.ReturnValues.Yes Then
                                            RemoveMissingFields(removedfields)
                                        End If
                                    End If
                                Catch
                                End Try

                                ' Counts rows in the results table; for 1250 rows the stored
                                ' message is "(1250 records)", and the status shows that text
                                ' followed by the grid's formatted row count.
                                resultsRow = 0
                                If m_Report.DatasetResults IsNot Nothing Then
                                    resultsRow = m_Report.DatasetResults.Rows.Count
                                End If
                                m_LastLoadStatusMsg = "(" & resultsRow.ToString() & " records)"

                                UpdateStatusWithDoEvents(m_LastLoadStatusMsg & " (Grid Rows: " & GetFormattedGridRowCount() & ")", False)
                            Catch ex As Exception
                                Me.Cursor = Cursors.Default
                                NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                            Finally
                                ' Runs on success, on error and on the early exit: the timeout
                                ' dialog is disposed if still held, and the UI's running state and
                                ' cursors are reset.
                                If MaxTimeOutDialog IsNot Nothing Then MaxTimeOutDialog.Dispose()
                                HideLoadingPanel()
                                RaiseEvent UpdateRunningIcons(Me, False, False)
                                grd.Cursor = Cursors.Default
                                Me.Cursor = Cursors.Default
                                If m_StopWatch IsNot Nothing Then
                                    m_StopWatch.Stop()
                                End If
                            End Try
                        Else
                            ' Other execution types raise the running-icons event with True as its
                            ' third argument and hand execution to ExecuteDataset; the grid is not
                            ' rebound here.
                            RaiseEvent UpdateRunningIcons(Me, True, True)
                            Select Case m_Report.ReportType
                                Case BlueSkyOlapReportTypes.User
                                    m_Report.ExecuteDataset(m_CurUserName, m_Report.CurrentUserId)
                                Case BlueSkyOlapReportTypes.Group
                                    m_Report.ExecuteDataset(m_CurUserName, m_Report.OwnerId)
                            End Select
                        End If
                    End If
                End If
            Catch ex As Exception
                NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
            Finally
                ' The outer Finally hides the loading panel and releases the collapsed-state
                ' stream for every path through the method.
                HideLoadingPanel()
                If ms IsNot Nothing Then
                    ms.Close()
                    ms.Dispose()
                End If
                ms = Nothing
            End Try
            Return RunOk
        End Function

        ''' <summary>
        ''' Cancels a running dataset execution through the report's dataset manager; nothing
        ''' happens when the report or the manager is Nothing.
        ''' </summary>
        Public Sub StopReport()
            Try
                If Not m_Report Is Nothing AndAlso _
                    Not m_Report.DatasetManager Is Nothing Then
                    m_Report.DatasetManager.CancelExecuteDataset()
                End If
            Catch ex As Exception
                NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
            End Try
        End Sub

        ''' <summary>
        ''' Deletes the report's cached database files for the current user. Every error is
        ''' swallowed, so a missing folder or a locked file does not stop the caller.
        ''' </summary>
        Public Sub ClearCacheDatabases()
            Dim ReportDatabasePath As String = ""
            Try
                ReportDatabasePath = m_Report.BuildCurrentCacheDatabasePath(m_CurUserName)
                If ReportDatabasePath.Chars(ReportDatabasePath.Length - 1) <> "\" Then
                    ReportDatabasePath &= "\"
                End If
                If Directory.Exists(ReportDatabasePath) Then
                    If ReportDatabasePath.Chars(ReportDatabasePath.Length - 1) <> "\" Then
                        ReportDatabasePath &= "\"
                    End If
                    ' Each file is deleted in its own Try, so a failure on CACHE.DB does not
                    ' prevent CACHE.BSZ from being deleted.
                    If File.Exists(ReportDatabasePath & "CACHE.DB") Then
                        Try
                            File.Delete(ReportDatabasePath & "CACHE.DB")
                        Catch ex As Exception

                        End Try
                    End If
                    If File.Exists(ReportDatabasePath & "CACHE.BSZ") Then
                        Try
                            File.Delete(ReportDatabasePath & "CACHE.BSZ")
                        Catch ex As Exception

                        End Try
                    End If
                End If
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Exports the report to a file through a report manager, after the layout of the selected
        ''' view has been saved.
        ''' </summary>
        Public Sub Export()
            Try
                Dim rm As New BlueSkyOlapReportManager

                ' Saving the selected tab's layout first makes the export include any grid changes
                ' not yet stored in the report.
                If ViewTabs.SelectedTabPage IsNot Nothing Then
                    SaveViewLayout(ViewTabs.SelectedTabPage)
                End If

                rm.ReportDocument = m_Report
                rm.FileExport()
                rm.Cleanup()
            Catch ex As Exception
                NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
            End Try
        End Sub
        ''' <summary>
        ''' Replaces the current report with one imported from a file, then rebuilds event handlers
        ''' and view tabs for it before its cached data is read and bound to the grid.
        ''' </summary>
        Public Sub Import()
            Try
                Dim rm As New BlueSkyOlapReportManager

                rm.FileImport()

                ' The form now works on the imported report; the handlers and tabs built for the
                ' old report are replaced by the next two calls.
                m_Report = rm.ReportDocument
                SetupEventHandlers()
                InitCreateViewTabs()

                rm.Cleanup()
                ' Data is read from the last known cache after the new report is in place, so
                ' `grd` binds to the imported report's results.
                ReadFromLastKnownCache()
                grd.DataSource = m_Report.DatasetResults
            Catch ex As Exception
                NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
            End Try
        End Sub


#End Region
    End Class
End Namespace
