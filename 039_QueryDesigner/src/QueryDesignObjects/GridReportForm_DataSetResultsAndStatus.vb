' Loads finished dataset results into the report grid, reports status, and handles the toolbar and
' grid events around that. DataSetResultCompleted is the main path. It stops the run stopwatch and
' binds the results to TheGrid. It then calls SyncReportFieldsToDataSource to match grid columns
' to data columns and, when allowed, posts run statistics through the web service. It ends by
' offering RemoveMissingFields for columns the data no longer has. The status bar text built there
' is stored in m_LastLoadStatusMsg and reused by the column filter handler, so later filtering
' keeps the record count and shows a fresh grid row count.
Imports System.Data.SqlClient
Imports DK.Ostermiller.Utils
Imports VIS.VISSql
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports NorteVo.LanreVex
Imports QueryDesigner.Documents
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.IO
Imports System.Globalization
Imports DevExpress.XtraCharts
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Runtime.InteropServices.Marshal
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.PivotGrid.Criteria
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.Data
Imports DevExpress.XtraVerticalGrid.Rows
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraVerticalGrid
Imports NorteVo
Imports BeldeTia

Namespace QueryDesignObjects

Partial Public Class GridReportForm
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Methods used by the VIS app"

    ''' <summary>
    ''' Runs when a dataset run finishes; ThePath is either a result indicator or an error text.
    ''' Most later steps sit in their own empty Try blocks, so a failure in one still lets the rest
    ''' run. The outer Finally always resets cursors and running icons and posts the record count.
    ''' </summary>
    Public Sub DataSetResultCompleted(ByVal ThePath As String)

        Dim LogMessage As String = ""
        Dim f As System.IO.FileInfo
        Dim FileName As String = ""
        Dim HasError As Boolean = False
        Dim LogSize As Integer = 0
        Dim BsSize As Integer = 0
        Dim DbSize As Integer = 0
        ' Local to this method, despite the m_ prefix; stays 0 when no stopwatch was running.
        Dim m_RunTimeSeconds As Integer = 0
        Dim CacheFolder As String = ""
        ' Carriage return plus line feed, used to build multi-line message box text.
        Dim BoxChar As String = Chr(13).ToString & Chr(10).ToString()
        Dim m_BsPro As LanreVexWebServices = Nothing
        Dim RecordCnt As Integer = 0
        Dim MissingFieldsMsg As String = ""
        ' Filled ByRef by SyncReportFieldsToDataSource with grid columns that have no matching
        ' data column, then handed to RemoveMissingFields if the user agrees.
        Dim arrLst As New ArrayList
        ' Clears the running indicators first, so they stop even if a later step throws.
        RaiseEvent UpdateRunningIcons(Me, False, False)

        If Not m_StopWatch Is Nothing Then
            m_StopWatch.Stop()
            ' CInt rounds to the nearest whole number, so a 12.6 second run is logged as 13. The
            ' stopwatch is then dropped so a later UpdateStatus("") has nothing left to stop.
            m_RunTimeSeconds = CInt(m_StopWatch.Elapsed.TotalSeconds)
            m_StopWatch = Nothing
        End If

        ' Any path beginning with "ERROR", in any letter case, is treated as the error text
        ' itself. This Exit Sub sits outside the Try below, so the Finally status update does not
        ' run; the status is cleared here instead.
        If ThePath.ToUpper.StartsWith("ERROR") Then
            UpdateStatus("")
            NorteVo.Globals.bsMessageBox(ThePath, , , "Error")
            TheGrid.DataSource = Nothing
            Exit Sub
        End If

        ' If neither result object exists, loading and logging are skipped, but the relock,
        ' workbook event and prompt steps still run. The final status then reads "(0 records)".
        If (Not m_Report.DatasetResults Is Nothing) Or (Not m_Report.DatasetResultsDS Is Nothing) Then

            'load up the dataset
            UpdateStatus("Loading Workbook...")
            ' Pumps pending messages so the status text repaints before the synchronous binding
            ' below.
            Application.DoEvents()

            ' In dataset mode the first table of DatasetResultsDS is bound to GridView1 and its
            ' columns are generated from the data. Otherwise DatasetResults is bound as it is,
            ' keeping the existing column layout.
            If m_ConfigureForDataSet = True Then
                If Not m_Report.DatasetResultsDS Is Nothing Then
                    TheGrid.MainView = Me.GridView1
                    TheGrid.FocusedView = Me.GridView1
                    TheGrid.DataSource = m_Report.DatasetResultsDS.Tables(0)
                    Me.GridView1.PopulateColumns()
                End If

            Else
                If Not m_Report.DatasetResults Is Nothing Then
                    TheGrid.DataSource = m_Report.DatasetResults
                End If
            End If

            SetAllColumnsReadOnly()
            UpdateStatus("Syncronizing Fields...")
            Application.DoEvents()

            Try
                ' A failure here leaves MissingFieldsMsg empty, so the missing-fields prompt
                ' further down is never shown.
                MissingFieldsMsg = SyncReportFieldsToDataSource(arrLst)
            Catch ex As Exception
            End Try

            'Log new BI Cube outputs
            If Not m_Report.DatasetManager Is Nothing Then
                If Not m_Report.DatasetManager.LastRunZENTAVIOLogEvents Is Nothing Then
                    If m_Report.DatasetManager.LastRunZENTAVIOLogEvents.Count > 0 Then
                        Dim e As BeldeTia.LorsaBex.LogEvent
                        For Each e In m_Report.DatasetManager.LastRunZENTAVIOLogEvents
                            ' Both errors and warnings count. Either one sets HasError, which
                            ' suppresses statistics logging and triggers the error box at the end.
                            If e.LogEventType = BeldeTia.LorsaBex.LogEvent.LogEventTypes.Error Or e.LogEventType = BeldeTia.LorsaBex.LogEvent.LogEventTypes.Warning Then
                                If Not e.LogEventMessage Is Nothing Then
                                    ' Each message is followed by a blank line. The "duplicate
                                    ' column name" check appends a plainer explanation after the
                                    ' raw text.
                                    LogMessage = LogMessage & e.LogEventMessage & BoxChar & BoxChar

                                    If InStr(e.LogEventMessage, "duplicate column name") > 0 Then
                                        LogMessage = LogMessage & "The data results contains two columns that are named the same thing" & BoxChar & BoxChar
                                    End If
                                End If
                                HasError = True
                            End If

                        Next
                    End If
                End If
            End If

            If m_Report.LoggingFlag = True Then
                If HasError = False Then
                    UpdateStatus("Logging Statistics...")
                    Application.DoEvents()


                    Try
                        ' Statistics are sent only when logging is on, no error or warning was
                        ' logged, and the report is in Online mode.
                        If m_Report.Connectivity = BlueSkyOlapReport.ConnectivityTypes.Online Then

                            'Log the results of running this report to BlueSkyOnline
                            m_BsPro = New LanreVexWebServices

                            m_BsPro.Url = m_Report.WebServiceURL
                            m_BsPro.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()


                            If m_ConfigureForDataSet = True Then
                                If Not m_Report.DatasetResultsDS Is Nothing Then
                                    If m_Report.DatasetResultsDS.Tables.Count > 0 Then
                                        RecordCnt = m_Report.DatasetResultsDS.Tables(0).Rows.Count
                                    End If
                                End If

                            Else
                                ' In this branch DatasetResults is assumed to be set. If it is
                                ' Nothing, the exception is caught by the surrounding Try and
                                ' nothing is logged.
                                RecordCnt = m_Report.DatasetResults.Rows.Count
                            End If

                            'get size of document
                            CacheFolder = m_Report.BuildCurrentCacheDatabasePath(m_CurUserName)

                            FileName = CacheFolder & "CACHE.BSZ"

                            ' Sizes stay 0 when a cache file is missing or empty. f.Length is a
                            ' Long. A file too large for an Integer throws on assignment; the
                            ' inner Try swallows this and leaves the size at 0.
                            If System.IO.File.Exists(FileName) Then
                                f = New FileInfo(FileName)
                                If f.Length > 0 Then
                                    Try
                                        BsSize = f.Length
                                    Catch ex As Exception
                                    End Try
                                End If
                            End If

                            FileName = CacheFolder & "CACHE.DB"

                            If System.IO.File.Exists(FileName) Then
                                f = New FileInfo(FileName)
                                If f.Length > 0 Then
                                    Try
                                        DbSize = f.Length
                                    Catch ex As Exception
                                    End Try
                                End If
                            End If

                            ' Sends the row count, the rounded run time in seconds, and both cache
                            ' file sizes in bytes.
                            m_BsPro.UpdateOlapWorkbookStatsPostRun(m_Report.ReportId, m_Report.ReportName, m_Report.CurrentUserId, m_CurUserName, _
                                                                   RecordCnt, m_RunTimeSeconds, BsSize, DbSize, _
                                                                   NorteVo.Globals.GenCert("UpdateOlapWorkbookStatsPostRun"))

                        End If

                    Catch ex As Exception
                        'Database logging failed fail silently (may be no connectivity)
                    Finally
                        ' Runs on success and on failure, so the web service proxy is always
                        ' disposed after a logging attempt.
                        If Not m_BsPro Is Nothing Then
                            m_BsPro.Dispose()
                            m_BsPro = Nothing
                        End If
                    End Try
                End If


            End If
        End If


        'Relock cell after filtering on the key attribute
        Try
            RelockTheChartIfLocked()
        Catch ex As Exception
        End Try

        Try
            FireWorkbookInfoEvent()
        Catch ex As Exception
        End Try

        Try
            'show the user a prompt if columns have been removed
            If MissingFieldsMsg IsNot Nothing Then
                ' The sync method's message already holds the field list; the question is appended
                ' so the Yes/No box can decide on removal.
                If MissingFieldsMsg.Trim <> "" Then
                    MissingFieldsMsg = MissingFieldsMsg & BoxChar & BoxChar & "Do you want to remove the fields from this report?"
                    If NorteVo.Globals.bsMessageBox(MissingFieldsMsg, bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Information, "Question") = bsMsgBox.ReturnValues.Yes Then
                        ' Removal happens only after the user confirms. Otherwise the unmatched
                        ' columns stay on the grid.
                        RemoveMissingFields(arrLst)
                    End If
                End If

            End If

            If HasError = True Then
                NorteVo.Globals.bsMessageBox("An error occured in the execution of the Dataset, please see the log for details" & BoxChar & BoxChar & LogMessage, , , "Error")
            End If

            ' The Finally block below still runs after this Exit Sub.
            Exit Sub
        Catch ex As Exception
        Finally
            RaiseEvent UpdateRunningIcons(Me, False, False)
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Me.TheGrid.Cursor = System.Windows.Forms.Cursors.Default

            ' Counts rows from DatasetResults first, then from the first table of
            ' DatasetResultsDS. For 250 rows the status starts "(250 records)" and is followed by
            ' the grid row count.
            If Not m_Report.DatasetResults Is Nothing Then
                RecordCnt = m_Report.DatasetResults.Rows.Count
            ElseIf Not m_Report.DatasetResultsDS Is Nothing AndAlso m_Report.DatasetResultsDS.Tables.Count > 0 Then
                RecordCnt = m_Report.DatasetResultsDS.Tables(0).Rows.Count
            End If
            ' Kept in a field so GridView1_ColumnFilterChanged can rebuild the same text after
            ' each filter change.
            m_LastLoadStatusMsg = "(" & RecordCnt.ToString & " records)"
            UpdateStatus(m_LastLoadStatusMsg & " (Grid Rows: " & GetFormattedGridRowCount() & ")")

            Application.DoEvents()
        End Try

    End Sub

    ''' <summary>
    ''' Only clears the running indicators; any exception detail is not shown here.
    ''' </summary>
    Private Sub DataSetExceptionHandler(ByVal sender As Object)
        RaiseEvent UpdateRunningIcons(Me, False, False)
    End Sub

    ''' <summary>
    ''' Nothing is treated as an empty string. An empty or blank message also stops the stopwatch
    ''' but keeps the reference. The progress bar is shown only when ShowProgress is True; the
    ''' default hides it. All exceptions are swallowed.
    ''' </summary>
    Public Sub UpdateStatus(ByVal msg As String, Optional ByVal ShowProgress As Boolean = False)
        Try
            If Not msg Is Nothing Then
                If msg.Trim = "" Then
                    If Not m_StopWatch Is Nothing Then
                        m_StopWatch.Stop()
                    End If
                End If
            Else
                msg = ""
            End If

            If Not Me.lblStatus Is Nothing Then
                Me.lblStatus.Caption = msg
            End If

            If Not Me.ProgressBar Is Nothing Then
                If ShowProgress = True Then
                    Me.ProgressBar.Enabled = True
                    Me.ProgressBar.Visible = True
                Else
                    Me.ProgressBar.Visible = False
                    Me.ProgressBar.Enabled = False
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same label and progress bar logic as UpdateStatus, but pumps messages after each change so
    ''' the update paints during long synchronous work. Unlike UpdateStatus, a blank message does
    ''' not touch the stopwatch.
    ''' </summary>
    Public Sub UpdateStatusWithDoEvents(ByVal msg As String, Optional ByVal ShowProgress As Boolean = False)
        Try
            If msg Is Nothing Then
                msg = ""
            End If

            If Not Me.lblStatus Is Nothing Then
                Me.lblStatus.Caption = msg
                Application.DoEvents()
            End If

            If Not Me.ProgressBar Is Nothing Then
                If ShowProgress = True Then
                    Me.ProgressBar.Enabled = True
                    Me.ProgressBar.Visible = True
                    Application.DoEvents()
                Else
                    Me.ProgressBar.Visible = False
                    Me.ProgressBar.Enabled = False
                    Application.DoEvents()
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Shows the formatting, function and sticky note items. btnAlert and btnAddToFavorites are not
    ''' touched and keep whatever visibility they had before.
    ''' </summary>
    Public Sub SetupForAnalyst()
        'Can Do everything except Change Menu
        Me.btnWorkbookProperties.Visibility = BarItemVisibility.Always
        Me.bbFormat.Visibility = BarItemVisibility.Always
        Me.bbExceptionHighlighting.Visibility = BarItemVisibility.Always
        Me.btnShowColumnHeaders.Visibility = BarItemVisibility.Always
        Me.btnShowFooter.Visibility = BarItemVisibility.Always
        Me.btnShowHorizontalLines.Visibility = BarItemVisibility.Always
        Me.btnShowVerticalLines.Visibility = BarItemVisibility.Always
        Me.btnFunctions.Visibility = BarItemVisibility.Always
        Me.btnAddStickyNote.Visibility = BarItemVisibility.Always
    End Sub

    ''' <summary>
    ''' Sets the same items to the same values as SetupForAnalyst.
    ''' </summary>
    Public Sub SetupForPowerUser()
        'Can Do everything except Change Menu when more than 1 view is offered
        Me.btnWorkbookProperties.Visibility = BarItemVisibility.Always
        Me.bbFormat.Visibility = BarItemVisibility.Always
        Me.bbExceptionHighlighting.Visibility = BarItemVisibility.Always
        Me.btnShowColumnHeaders.Visibility = BarItemVisibility.Always
        Me.btnShowHorizontalLines.Visibility = BarItemVisibility.Always
        Me.btnShowFooter.Visibility = BarItemVisibility.Always
        Me.btnShowVerticalLines.Visibility = BarItemVisibility.Always
        Me.btnFunctions.Visibility = BarItemVisibility.Always
        Me.btnAddStickyNote.Visibility = BarItemVisibility.Always
    End Sub

    ''' <summary>
    ''' Keeps only the display toggles (headers, lines, footer). Hides properties, formatting,
    ''' highlighting, functions, sticky notes and alerts.
    ''' </summary>
    Public Sub SetupForReportViewer()
        Me.btnWorkbookProperties.Visibility = BarItemVisibility.Never
        Me.bbFormat.Visibility = BarItemVisibility.Never
        Me.bbExceptionHighlighting.Visibility = BarItemVisibility.Never
        Me.btnShowColumnHeaders.Visibility = BarItemVisibility.Always
        Me.btnShowHorizontalLines.Visibility = BarItemVisibility.Always
        Me.btnShowFooter.Visibility = BarItemVisibility.Always
        Me.btnShowVerticalLines.Visibility = BarItemVisibility.Always
        Me.btnFunctions.Visibility = BarItemVisibility.Never
        Me.btnAddStickyNote.Visibility = BarItemVisibility.Never
        Me.btnAlert.Visibility = BarItemVisibility.Never
    End Sub

    ''' <summary>
    ''' Hides three items only. Every other toolbar item keeps its visibility from whichever setup
    ''' ran before, so the call order matters.
    ''' </summary>
    Public Sub SetupForReader()
        'Can subscribe and add stickynotes??
        Me.btnWorkbookProperties.Visibility = BarItemVisibility.Never
        Me.btnAlert.Visibility = BarItemVisibility.Never
        Me.btnAddToFavorites.Visibility = BarItemVisibility.Never

    End Sub

    Private Function GetActiveGridView() As GridView
        ' FocusedView is returned as a GridView. If the focused view is of another kind, the
        ' implicit conversion throws.
        Return TheGrid.FocusedView
    End Function

    ''' <summary>
    ''' Parses an eight-digit year, month, day string. Any parse failure is swallowed, and the
    ''' default Date value (Date.MinValue) is returned.
    ''' </summary>
    Private Function YYYYMMDDToDate(ByVal DateString As String) As Date
        Dim d As Date = Nothing

        Dim f As New DateTimeFormatInfo()
        Try
            d = Date.ParseExact(DateString, "yyyyMMdd", f)
        Catch ex As Exception
        End Try

        Return d
    End Function

    Private Sub RelockTheChartIfLocked()
    End Sub

    Private Sub LoadingPanel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoadingPanel.Click
        ' Clicking the panel dismisses it and restores its default caption.
        HideLoadingPanel()
    End Sub

    Private Sub lblStatus_ItemDoubleClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles lblStatus.ItemDoubleClick
        ' Shows the load timing breakdown held in m_LastLoadOverview when the status label is
        ' double-clicked.
        NorteVo.Globals.bsMessageBox(Me.m_LastLoadOverview, , bsMsgBox.MsgBoxStyle.Information, "Load Time Breakdown")
    End Sub

    Public Function GetCurrentViewName() As String
        Dim ViewName As String = ""
        If Not Me.ViewTabs Is Nothing Then
            If Not Me.ViewTabs.TabPages Is Nothing Then
                If Me.ViewTabs.TabPages.Count > 0 Then
                    ' Reads SelectedTabPage only when at least one tab exists; with no tabs the
                    ' result is an empty string.
                    ViewName = Me.ViewTabs.SelectedTabPage.Text
                End If
            End If
        End If
        Return ViewName
    End Function

    ''' <summary>
    ''' Works only from m_Report.DatasetResults. When only DatasetResultsDS is set, it returns an
    ''' empty message and an empty list. It makes two passes: data columns are added to GridView1,
    ''' and grid columns without data are collected. The collected list goes out through
    ''' MissingFields, and the returned text is meant for the user prompt.
    ''' </summary>
    Private Function SyncReportFieldsToDataSource(ByRef MissingFields As ArrayList) As String
        Dim MissingFieldsCol As New ArrayList
        Dim MessageForUser As String = ""
        Dim DisplayMessage As String = ""
        Dim col As DataColumn
        Dim MissingField As DevExpress.XtraGrid.Columns.GridColumn
        Dim OtherMissingField As DevExpress.XtraGrid.Columns.GridColumn
        Dim MissingFieldsList As String = ""
        Dim BoxChar As String = Chr(13).ToString & Chr(10).ToString()
        Dim MaxVisibleIndex As Integer = 0
        Dim FieldCnt As Integer = 0
        If Not m_Report Is Nothing Then
            If Not m_Report.DatasetResults Is Nothing Then
                If Not m_Report.DatasetResults.Columns Is Nothing Then
                    If m_Report.DatasetResults.Columns.Count > 0 Then
                        For Each col In m_Report.DatasetResults.Columns
                            'ok, does this Field exist on the current report
                            If Not col Is Nothing Then
                                ' Recomputed for each data column, so new columns are appended one
                                ' after another. With visible indexes 0 to 4, two new columns get
                                ' 5 and then 6. Hidden columns have negative indexes and are
                                ' ignored.
                                MaxVisibleIndex = 0
                                For Each OtherMissingField In Me.GridView1.Columns
                                    If OtherMissingField.VisibleIndex > MaxVisibleIndex Then
                                        MaxVisibleIndex = OtherMissingField.VisibleIndex
                                    End If
                                Next

                                MissingField = Me.GridView1.Columns(col.ColumnName)
                                If MissingField Is Nothing Then
                                    ' A data column with no grid column becomes a visible,
                                    ' sortable, movable column at the right end, given the default
                                    ' numeric format.
                                    Dim g As DevExpress.XtraGrid.Columns.GridColumn = Me.GridView1.Columns.AddField(col.ColumnName)
                                    g.Name = "field" & col.ColumnName
                                    g.DisplayFormat.FormatString = "#########0"
                                    g.OptionsColumn.AllowSort = DefaultBoolean.True
                                    g.OptionsColumn.AllowMove = True
                                    g.Visible = True
                                    g.VisibleIndex = MaxVisibleIndex + 1
                                Else
                                    ' Existing columns keep their own format; the default is
                                    ' filled in only when the format is Nothing or blank.
                                    If MissingField.DisplayFormat.FormatString Is Nothing Then
                                        MissingField.DisplayFormat.FormatString = "#########0"
                                    End If

                                    If MissingField.DisplayFormat.FormatString.Trim = "" Then
                                        MissingField.DisplayFormat.FormatString = "#########0"
                                    End If

                                End If

                            End If
                        Next

                        For Each MissingField In Me.GridView1.Columns
                            If Not MissingField Is Nothing Then
                                'ok, does this Field exist on the dataset??
                                If Not MissingField.FieldName Is Nothing Then
                                    ' Columns whose field name starts with "bsFnX" have no data
                                    ' column of their own. They are never reported as missing; the
                                    ' double-click handler sends them to EditExistingFunction.
                                    If Not MissingField.FieldName.StartsWith("bsFnX") Then
                                        If Not m_Report Is Nothing Then
                                            If Not m_Report.DatasetResults Is Nothing Then
                                                If Not m_Report.DatasetResults.Columns Is Nothing Then
                                                    col = m_Report.DatasetResults.Columns(MissingField.FieldName)
                                                    If col Is Nothing Then
                                                        '* Cant remove this item from the grid because its in the middle of a loop add to collection
                                                        MissingFieldsCol.Add(MissingField)
                                                        FieldCnt = FieldCnt + 1
                                                        ' Only the first ten missing names are listed, and
                                                        ' the eleventh adds a single "More..." line. With 14
                                                        ' missing fields the message shows 10 names plus
                                                        ' "More...", although all 14 are still returned.
                                                        If FieldCnt = 11 Then
                                                            MissingFieldsList = MissingFieldsList & "More..." & BoxChar
                                                        ElseIf FieldCnt < 11 Then
                                                            MissingFieldsList = MissingFieldsList & MissingField.FieldName & BoxChar
                                                        End If

                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If

                        Next

                        ' The message is built only when something is missing, so an empty return
                        ' tells the caller not to prompt.
                        If MissingFieldsCol.Count > 0 Then
                            MessageForUser = MessageForUser & "The following fields are no longer being selected" & BoxChar
                            MessageForUser = MessageForUser & "in the Dataset but are still on this report " & BoxChar & BoxChar
                            MessageForUser = MessageForUser & MissingFieldsList & BoxChar
                        End If
                    End If
                End If
            End If
        End If

        ' The caller's list is replaced, not appended to.
        MissingFields = MissingFieldsCol
        Return MessageForUser
    End Function

    ''' <summary>
    ''' Removes each given column from GridView1 inside a BeginUpdate/EndUpdate pair on Me.Grid.
    ''' EndUpdate sits in Finally so the pair stays balanced even when a removal fails; the error is
    ''' shown to the user.
    ''' </summary>
    Public Sub RemoveMissingFields(ByVal ArrayListOfGridFields As ArrayList)
        Try
            Me.Grid.BeginUpdate()
            Dim MissingField As DevExpress.XtraGrid.Columns.GridColumn
            For Each MissingField In ArrayListOfGridFields
                Me.GridView1.Columns.Remove(MissingField)
            Next

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
            Me.Grid.EndUpdate()
        End Try


    End Sub

    ''' <summary>
    ''' Centers the panel over the grid's display area using integer division. With an 800 wide area
    ''' and a 200 wide panel, it sits 300 in from the left. BringToFront keeps it above the grid.
    ''' </summary>
    Public Sub ShowLoadingPanel(ByVal Msg As String)
        Dim LoadFormPoint As Point = Me.TheGrid.DisplayRectangle.Location
        LoadFormPoint.X = LoadFormPoint.X + (Me.TheGrid.DisplayRectangle.Width - Me.LoadingPanel.Width) \ 2
        LoadFormPoint.Y = LoadFormPoint.Y + (Me.TheGrid.DisplayRectangle.Height - Me.LoadingPanel.Height) \ 2
        Me.LoadingPanel.Location = LoadFormPoint
        Me.lblLoadingCaption.Text = Msg
        Me.LoadingPanel.BringToFront()
        Me.LoadingPanel.Visible = True
    End Sub

    Public Sub HideLoadingPanel()
        Me.LoadingPanel.Visible = False
        ' Restores the default caption; ShowLoadingPanel always sets its own text anyway.
        Me.lblLoadingCaption.Text = "Loading..."
    End Sub

    Private Function DuplicatePivotGridField(ByVal p As DevExpress.XtraPivotGrid.PivotGridField, ByVal NewName As String) As PivotGridField
        Dim NewField As New PivotGridField
        Return NewField
    End Function

    ''' <summary>
    ''' Reads the last-used parameters from LastUsedParams.xml in the user's cache folder, adding a
    ''' trailing backslash when the folder path lacks one. Any failure returns an empty collection.
    ''' Cleanup runs in Finally whether the load worked or not.
    ''' </summary>
    Public Function GetCurrentParameters() As BSParametersCollection
        Dim dfFilePath As String = ""
        Dim ParameterFunctions As BSParameterFunctions = Nothing
        Dim params As New BSParametersCollection
        Try
            dfFilePath = m_Report.BuildCurrentCacheDatabasePath(m_CurUserName)
            If Not dfFilePath(dfFilePath.Length - 1) = "\" Then dfFilePath = dfFilePath & "\"
            dfFilePath = dfFilePath & "LastUsedParams.xml"
            ParameterFunctions = New BSParameterFunctions(dfFilePath, 3)
            ParameterFunctions.LoadParameterList()
            params = ParameterFunctions.Parameters

        Catch ex As Exception
        Finally
            If Not ParameterFunctions Is Nothing Then
                ParameterFunctions.Cleanup()
                ParameterFunctions = Nothing
            End If
        End Try
        Return params
    End Function

    ''' <summary>
    ''' Each dock change writes the bar's dock style name (such as "Top" or "Left") to BarLayout.xml
    ''' in the application folder; failures are ignored.
    ''' </summary>
    Private Sub Bar1_DockChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bar1.DockChanged
        Try
            Dim SettingsPath As String = System.AppDomain.CurrentDomain.BaseDirectory
            If Not SettingsPath(SettingsPath.Length - 1) = "\" Then SettingsPath = SettingsPath & "\"
            SaveBarLayout(SettingsPath & "BarLayout.xml", Bar1.DockStyle.ToString)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' OpenOrCreate does not truncate the file. A shorter value written over a longer one can leave
    ''' leftover characters after the new line. RestoreBarLayout reads only the first line, so the
    ''' stored value still reads correctly.
    ''' </summary>
    Private Sub SaveBarLayout(ByVal ThePath As String, ByVal Value As String)
        Dim str As System.IO.FileStream = Nothing
        Dim fileReader As System.IO.StreamWriter = Nothing
        Dim tmpString As String = ""
        Try

            str = New System.IO.FileStream(ThePath, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.ReadWrite, System.IO.FileShare.ReadWrite)
            fileReader = New System.IO.StreamWriter(str)
            tmpString = Value
            If tmpString Is Nothing Then tmpString = ""
            fileReader.WriteLine(tmpString)

        Catch ex As Exception
        Finally
            ' The writer is closed before the stream so its buffered text is flushed into the file
            ' first.
            If Not fileReader Is Nothing Then
                fileReader.Close()
                fileReader.Dispose()
                fileReader = Nothing
            End If

            If Not str Is Nothing Then
                str.Close()
                str.Dispose()
                str = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the first line written by SaveBarLayout and applies the matching dock side. A missing
    ''' file is created empty, so the line is Nothing and becomes "". Empty or unknown values, such
    ''' as a saved "Float", fall back to Top. The Exit Sub calls still run the Finally cleanup.
    ''' </summary>
    Private Sub RestoreBarLayout(ByVal ThePath As String)
        Dim str As System.IO.FileStream = Nothing
        Dim fileReader As System.IO.StreamReader = Nothing
        Dim tmpString As String = ""
        Try

            str = New System.IO.FileStream(ThePath, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.ReadWrite, System.IO.FileShare.ReadWrite)
            fileReader = New System.IO.StreamReader(str)
            tmpString = fileReader.ReadLine
            If tmpString Is Nothing Then tmpString = ""
            Select Case tmpString
                Case "Top"
                    Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
                    Exit Sub
                Case "Bottom"
                    Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
                    Exit Sub
                Case "Left"
                    Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Left
                    Exit Sub
                Case "Right"
                    Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Right
                    Exit Sub
                Case Else
                    Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
                    Exit Sub
            End Select
        Catch ex As Exception
        Finally
            If Not fileReader Is Nothing Then
                fileReader.Close()
                fileReader.Dispose()
                fileReader = Nothing
            End If

            If Not str Is Nothing Then
                str.Close()
                str.Dispose()
                str = Nothing
            End If
        End Try
    End Sub

    Private Sub GridView1_ColumnFilterChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridView1.ColumnFilterChanged
        ' Keeps the record count from the last load and updates only the grid row count, which
        ' changes with filtering.
        UpdateStatus(m_LastLoadStatusMsg & " (Grid Rows: " & GetFormattedGridRowCount() & ")")
    End Sub


    Private Sub GridView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridView1.DoubleClick
        Dim col As DevExpress.XtraGrid.Columns.GridColumn = Nothing

        Try
            ' In demand-planning mode double-clicking does nothing.
            If m_ConfigureForDemandPlanning Then Exit Sub
            col = GridView1.FocusedColumn

            If Not col Is Nothing Then
                ' Function columns, marked by the "bsFnX" prefix, open the function editor; every
                ' other column opens the header editor.
                If col.FieldName.StartsWith("bsFnX") Then
                    EditExistingFunction(col)
                Else
                    EditColumnHeader(col)
                End If
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        End Try


    End Sub

    ''' <summary>
    ''' Hides the grid's context menu when the mouse is released outside a row cell, so the menu is
    ''' offered only for cells. Any failure, including a missing context menu, is swallowed.
    ''' </summary>
    Private Sub TheGrid_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TheGrid.MouseUp
        Dim gv As GridView
        Dim hi As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo
        Try
            If sender Is Nothing Then Exit Sub
            If TypeOf (sender) Is GridControl Then
                If TypeOf (DirectCast(sender, GridControl).FocusedView) Is GridView Then
                    gv = DirectCast(DirectCast(sender, GridControl).FocusedView, GridView)
                    hi = gv.CalcHitInfo(New Point(e.X, e.Y))
                    If Not hi.InRowCell Then
                        TheGrid.ContextMenuStrip.Hide()
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class

End Namespace
