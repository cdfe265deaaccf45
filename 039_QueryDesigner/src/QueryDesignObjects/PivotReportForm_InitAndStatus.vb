' Handles the pivot report form's start-up, the arrival of dataset results, status-bar text and
' role-based toolbar visibility. InitForm binds the chart to the pivot grid and, for a new report
' only, forces default totals and data-area options and builds the view tabs; opening the first
' tab loads that view's layout and highlights. SetupEventHandlers wires the report's status,
' completion and exception events. DataSetResultCompleted then rebinds the grid while keeping its
' collapsed state, syncs fields, collects error log events, optionally posts run statistics, and
' finally writes a record-count summary to the status bar. m_StopWatch and m_LastLoadStatusMsg are
' shared between the completion handler and the two status methods.
Imports QueryDesigner.Documents
Imports Infragistics.Win.UltraWinGrid
Imports DevExpress.XtraBars
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Data.PivotGrid
Imports System.IO
Imports QueryDesigner.Elements
Imports QueryDesigner.Utilities
Imports Core.VISCosmos
Imports DevExpress.XtraEditors
Imports NorteVo.LanreVex
Imports VIS.VISUtils
Imports NorteVo

Namespace QueryDesignObjects
Partial Public Class PivotReportForm
    Inherits DevExpress.XtraEditors.XtraForm

#Region "INIT"

    Private Sub InitForm()
        ' The chart draws from the pivot grid itself, reading its series, arguments and values
        ' through these three data member names rather than from a separate table.
        Me.Chart.DataSource = Me.grd
        Me.Chart.SeriesDataMember = "Series"
        Me.Chart.SeriesTemplate.ArgumentDataMember = "Arguments"
        Me.Chart.SeriesTemplate.ValueDataMembers.AddRange(New String() {"Values"})

        ' Overlapping point labels are moved apart, keeping at least 5 units of indent between
        ' them.
        Me.Chart.SeriesTemplate.Label.ResolveOverlappingMode = DevExpress.XtraCharts.ResolveOverlappingMode.Default
        Me.Chart.SeriesTemplate.Label.ResolveOverlappingMinIndent = 5

        Me.lblStatus.Caption = ""

        ' Default totals position and data-field area are forced only for a new report, and each
        ' toolbar check state is set to match the grid option it mirrors; other open types skip
        ' the whole block.
        If Me.m_OpenType = OpenTypes.NewReport Then
            Me.btnShowTotalsFar.Checked = True
            Me.btnShowTotalsNear.Checked = False

            Me.btnDataItemsInColumnArea.Checked = True
            Me.btnDataItemsInRowArea.Checked = False

            Me.grd.OptionsDataField.Area = DevExpress.XtraPivotGrid.PivotDataArea.ColumnArea

            Me.grd.OptionsView.ColumnTotalsLocation = DevExpress.XtraPivotGrid.PivotTotalsLocation.Far
            Me.grd.OptionsView.RowTotalsLocation = DevExpress.XtraPivotGrid.PivotRowTotalsLocation.Far

            ' Tabs are built first because building them loads the first view's layout; the
            ' default appearances and report/chart options are applied after that.
            InitCreateViewTabs()

            Me.SetDefaultAppearances()

            Me.SetReportAndChartOptions(False, "InitForm on NewReport")
        End If

        ' The palettes menu is created for every open type, not just new reports.
        Me.CreatePalettesMenu()

        Try
            Dim AppPath As String
            AppPath = AppDomain.CurrentDomain.BaseDirectory
            ' A trailing backslash is added only when missing, so a base directory of C:\App
            ' resolves to C:\App\BarLayout.xml either way.
            If AppPath.Chars(AppPath.Length - 1) <> "\" Then AppPath &= "\"
            ' Restoring the bar layout is optional: a missing file skips it, and any exception
            ' while restoring is swallowed so form start-up continues.
            If IO.File.Exists(AppPath & "BarLayout.xml") Then
                Me.RestoreBarLayout(AppPath & "BarLayout.xml")
            End If
        Catch ex As Exception
            '   not worried about it    
        End Try

        ' In local scope, the alert, properties, favorites, chart transparency and sticky note
        ' buttons are hidden, whatever role setup ran before.
        If Me.m_Scope = Globals.Scopes.Local Then
            Me.btnAlert.Visibility = BarItemVisibility.Never
            Me.btnWorkbookProperties.Visibility = BarItemVisibility.Never
            Me.btnAddToFavorites.Visibility = BarItemVisibility.Never
            Me.btnChartTransparency.Visibility = BarItemVisibility.Never
            Me.btnAddStickyNote.Visibility = BarItemVisibility.Never
        End If

        ' Read after the tabs exist, so on a new report it reflects the tab that was just loaded.
        Me.m_CurrentView = GetCurrentViewName()

        If Me.m_Report.EditorEnabled = True Then
            Me.btnShowEditor.Visibility = BarItemVisibility.Always
        Else
            Me.btnShowEditor.Visibility = BarItemVisibility.Never
        End If

        ' The current filters are captured once at start-up and again after each dataset load.
        If Me.m_Report.GlobalFiltersEnabled Then CaptureCurrentFilters("InitForm")

    End Sub

    ''' <summary>
    ''' Rebuilds the view tabs from the report's views, ordered by ViewOrdinal through a SortedList.
    ''' A view whose ordinal is already taken gets the next key from 1001 upward, so ordinals 1, 2,
    ''' 2 become keys 1, 2, 1001 and the duplicate tab comes last.
    ''' </summary>
    Private Sub InitCreateViewTabs()

        Dim ct As Integer
        Dim sl As SortedList

        Dim xpView As DevExpress.XtraTab.XtraTabPage = Nothing

        sl = New SortedList
        ct = 1000

        ' Existing tabs are cleared first so that a repeated call does not add a second set of
        ' tabs.
        If Me.ViewTabs IsNot Nothing AndAlso Me.ViewTabs.TabPages IsNot Nothing AndAlso Me.ViewTabs.TabPages.Count > 0 Then Me.ViewTabs.TabPages.Clear()

        If Me.m_Report IsNot Nothing AndAlso Me.m_Report.Views IsNot Nothing Then
            Dim v As ValtaTecOlapReportView
            For Each v In Me.m_Report.Views
                ' The SortedList indexer returns Nothing for a missing key, which is how a free
                ' ordinal is detected.
                If sl(v.ViewOrdinal) Is Nothing Then
                    sl.Add(v.ViewOrdinal, v)
                Else
                    ct += 1
                    sl.Add(ct, v)
                End If
            Next

            Dim v2 As ValtaTecOlapReportView
            For Each v2 In sl.Values()
                xpView = New DevExpress.XtraTab.XtraTabPage
                ' The tab text is the plain view name, and it is later passed as the view key for
                ' loading layouts and highlights.
                xpView.Name = "tb" & v2.ViewName
                xpView.Text = v2.ViewName

                Me.ViewTabs.TabPages.Add(xpView)
            Next
        End If


        ' Only the first tab's layout and exception highlights are loaded here; with no views, no
        ' layout is loaded.
        If Me.ViewTabs.TabPages.Count > 0 Then
            xpView = Me.ViewTabs.TabPages(0)
            Me.LoadViewLayout(xpView.Text)

            Me.m_Report.ExceptionHighlights.LoadHighlights(Me.grd, xpView.Text)
        End If

    End Sub

    ''' <summary>
    ''' Handlers are added on every call, so calling this twice for the same report would make each
    ''' event run its handler twice.
    ''' </summary>
    Private Sub SetupEventHandlers()

        AddHandler Me.m_Report.UpdateStatusEvent, AddressOf Me.UpdateStatus
        AddHandler Me.m_Report.UpdateStatusEventWithDoEvents, AddressOf Me.UpdateStatusWithDoEvents
        AddHandler Me.m_Report.DatasetResultsCompletedEvent, AddressOf Me.DataSetResultCompleted
        AddHandler Me.m_Report.DatasetExceptionEvent, AddressOf Me.DataSetExceptionHandler

    End Sub

    ''' <summary>
    ''' Runs when the report's dataset finishes. A path beginning with ERROR, in any case, is
    ''' treated as an error text to show. Otherwise the grid is rebound, field mismatches and log
    ''' errors are reported, and statistics may be posted. Every later step is wrapped so that the
    ''' cleanup and status summary in the final block still run.
    ''' </summary>
    Public Sub DataSetResultCompleted(ByVal ThePath As String)

        Dim DupCheckFlag As Boolean = False

        Dim msg As String = ""
        Dim LogDBLocation As String
        Dim FullLogDBName As String
        Dim LogDBFileSize As Integer
        Dim LogTotalRowCount As Integer
        Dim LogRunTime As Integer
        Dim LogCacheFileSize As Integer
        Dim LogCacheDBSize As Integer
        Dim NewLine As String = ControlChars.CrLf
        Dim FieldSyncMsg As String

        Dim wsES As LanreVex.LanreVexWebServices

        wsES = Nothing
        LogRunTime = 0
        LogTotalRowCount = 0
        LogDBLocation = ""
        FullLogDBName = ""
        LogDBFileSize = 0
        LogCacheFileSize = 0
        LogCacheDBSize = 0
        FieldSyncMsg = ""

        Dim ms As MemoryStream = Nothing
        Dim MissingFieldMessages As New ArrayList

        ' The running icons are reset both here and again in the final block.
        RaiseEvent UpdateRunningIcons(Me, False, False)

        If Me.m_StopWatch IsNot Nothing Then
            Me.m_StopWatch.Stop()
            ' CInt rounds to the nearest even whole second, so 12.5 s logs as 12 and 13.5 s as 14.
            ' The stopwatch is then dropped so a later load cannot reuse it.
            LogRunTime = CInt(Me.m_StopWatch.Elapsed.TotalSeconds)
            Me.m_StopWatch = Nothing
        End If

        If ThePath.ToUpper.StartsWith("ERROR") Then
            ' The error path returns before the loading panel is shown, leaving the grid unbound
            ' and the status bar blank.
            Me.UpdateStatus("", False)
            System.Windows.Forms.Application.DoEvents()
            NorteVo.Globals.bsMessageBox(ThePath, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Error, "Error")
            Me.grd.DataSource = Nothing
            Exit Sub
        End If

        If m_Report.DatasetResults IsNot Nothing Then
            Me.ShowLoadingPanel("Loading...")
            Me.UpdateStatus("Loading Workbook Data...", False)
            System.Windows.Forms.Application.DoEvents()

            'save the expanded/collapsed state of each level since the new binding throws away the original expanded/collapsed state
            ms = New MemoryStream()
            Me.grd.SaveCollapsedStateToStream(ms)

            ' Rebinding is bracketed by the save and load of the collapsed state, so the stream
            ' must be rewound to position 0 before it is read back.
            Me.grd.DataSource = m_Report.DatasetResults

            'restore the expanded/collapsed saved state of each pivot level
            ms.Position = 0

            Me.grd.LoadCollapsedStateFromStream(ms)

            If ms IsNot Nothing Then
                ms.Close()
                ms.Dispose()
            End If
            ms = Nothing

            Me.UpdateStatus("Loading Workbook Data... - Syncronizing Fields", False)
            System.Windows.Forms.Application.DoEvents()

            Try
                ' Sync fills MissingFieldMessages and returns the prompt text. If sync throws,
                ' FieldSyncMsg stays empty and no removal prompt is shown later.
                FieldSyncMsg = Me.SyncReportFieldsToDataSource(MissingFieldMessages)
            Catch ex As Exception

            End Try

            ' Every Error or Fatal event from the last run sets DupCheckFlag, even one with no
            ' message. Each message is followed by a blank line, and a duplicate-column message
            ' also gets a plain-language explanation.
            If m_Report.DatasetManager IsNot Nothing AndAlso m_Report.DatasetManager.LastRunZENTAVIOLogEvents IsNot Nothing AndAlso m_Report.DatasetManager.LastRunZENTAVIOLogEvents.Count > 0 Then

                Dim le As BeldeTia.LorsaBex.LogEvent
                For Each le In m_Report.DatasetManager.LastRunZENTAVIOLogEvents

                    If le.LogEventType = BeldeTia.LorsaBex.LogEvent.LogEventTypes.[Error] Or _
                        le.LogEventType = BeldeTia.LorsaBex.LogEvent.LogEventTypes.Fatal Then

                        If le.LogEventMessage IsNot Nothing Then
                            msg = msg & le.LogEventMessage & NewLine & NewLine
                            If InStr(le.LogEventMessage, "duplicate column name") > 0 Then
                                msg = msg & "The data results contains two columns that are named the same thing" & NewLine & NewLine
                            End If
                        End If
                        DupCheckFlag = True

                    End If

                Next

            End If

            ' Statistics are posted only when logging is on, no Error or Fatal event was found,
            ' and the report is online.
            If m_Report.LoggingFlag Then

                'we will not log the statistics if an error occurred (the only thing that we would log would be the fact that an error occurred
                If DupCheckFlag = False Then

                    Me.UpdateStatus("Logging Statistics...", False)
                    System.Windows.Forms.Application.DoEvents()

                    Try
                        If m_Report.Connectivity = ValtaTecOlapReport.ConnectivityTypes.Online Then

                            wsES = New LanreVex.LanreVexWebServices

                            wsES.Url = m_Report.WebServiceURL
                            wsES.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()

                            ' The cache file names are appended directly to this path, so the two
                            ' size checks look inside the per-user cache folder.
                            LogDBLocation = m_Report.BuildCurrentCacheDatabasePath(m_CurUserName)

                            FullLogDBName = LogDBLocation & "CACHE.BSZ"

                            ' A size is recorded only for an existing, non-empty file. A file of
                            ' 3,000,000,000 bytes exceeds the Integer range, so CInt throws and
                            ' the size stays 0.
                            If File.Exists(FullLogDBName) Then
                                Dim fi As New System.IO.FileInfo(FullLogDBName)
                                If fi.Length > 0 Then
                                    Try
                                        LogCacheFileSize = CInt(fi.Length)
                                    Catch ex As Exception

                                    End Try
                                End If
                            End If

                            FullLogDBName = LogDBLocation & "CACHE.DB"
                            If File.Exists(FullLogDBName) Then
                                Dim fi As New System.IO.FileInfo(FullLogDBName)
                                If fi.Length > 0 Then
                                    Try
                                        LogCacheDBSize = CInt(fi.Length)
                                    Catch ex As Exception

                                    End Try
                                End If
                            End If

                            LogTotalRowCount = m_Report.DatasetResults.Rows.Count
                            ' Any failure in posting the statistics is swallowed, and the finally
                            ' block disposes of the web service proxy either way.
                            wsES.UpdateOlapWorkbookStatsPostRun(m_Report.ReportId, m_Report.ReportName, m_Report.CurrentUserId, _
                                                                   m_CurUserName, LogTotalRowCount, LogRunTime, _
                                                                   LogCacheFileSize, LogCacheDBSize, NorteVo.Globals.GenCert("UpdateOlapWorkbookStatsPostRun"))
                        End If

                    Catch ex As Exception
                    Finally

                        If wsES IsNot Nothing Then
                            wsES.Dispose()
                            wsES = Nothing
                        End If

                    End Try

                End If

            End If

        Else
            ' With no results the grid is unbound, but the chart, info, options and filter steps
            ' below still run.
            Me.grd.DataSource = Nothing
        End If

        ' Each follow-up step has its own Try so that one failure does not skip the others.
        Try
            RelockTheChartIfLocked()
        Catch ex As Exception
            'not going to worry about this for right now
        End Try

        Try
            FireWorkbookInfoEvent()
        Catch ex As Exception
            'not going to worry about this
        End Try

        Try
            SetReportAndChartOptions(False, "DataSetResultsCompleted")
        Catch ex As Exception
        End Try

        Try
            If Me.m_Report.GlobalFiltersEnabled Then
                CaptureCurrentFilters("DataSetResultCompleted")
            End If
        Catch ex As Exception
        End Try

        Try
            ' The prompt asks about the fields collected during sync, and only a Yes answer
            ' removes them, using that same list.
            If FieldSyncMsg IsNot Nothing AndAlso FieldSyncMsg.Trim <> "" Then
                FieldSyncMsg = FieldSyncMsg & NewLine & NewLine & "Do you want to remove the fields from this report?"
                If NorteVo.Globals.bsMessageBox(FieldSyncMsg, bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Question") = bsMsgBox.ReturnValues.Yes Then
                    Call RemoveMissingFields(MissingFieldMessages)
                End If
            End If

            ' The dataset error message comes after the missing-field question, so the user may
            ' see two dialogs in a row.
            If DupCheckFlag = True Then
                NorteVo.Globals.bsMessageBox("An error occured in the execution of the Dataset, please see the log for details" & NewLine & NewLine & msg, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Error, "Error")
            End If

        Catch ex As Exception
        Finally
            ' Always runs: hides the panel, resets the cursors and rebuilds the record-count
            ' summary from DatasetResults, which is 0 when there are no results.
            Me.HideLoadingPanel()
            RaiseEvent UpdateRunningIcons(Me, False, False)

            Me.Cursor = System.Windows.Forms.Cursors.Default
            Me.grd.Cursor = System.Windows.Forms.Cursors.Default

            LogTotalRowCount = 0
            If m_Report IsNot Nothing AndAlso m_Report.DatasetResults IsNot Nothing Then
                LogTotalRowCount = m_Report.DatasetResults.Rows.Count
            End If
            ' For example, 250 result rows give "(250 records)". UpdateStatusWithDoEvents reuses
            ' this text whenever it is given a blank message.
            m_LastLoadStatusMsg = "(" & LogTotalRowCount.ToString & " records)"

            System.Windows.Forms.Application.DoEvents()
            Me.UpdateStatus(Me.m_LastLoadStatusMsg & " (Grid Rows: " & Me.GetFormattedGridRowCount() & ")", False)

            System.Windows.Forms.Application.DoEvents()

        End Try

    End Sub

    ''' <summary>
    ''' A dataset exception only turns off the running icons; no message is shown from here.
    ''' </summary>
    Private Sub DataSetExceptionHandler(ByVal sender As Object)

        RaiseEvent UpdateRunningIcons(Me, False, False)

    End Sub

#End Region

    ''' <summary>
    ''' A blank message also stops the shared stopwatch without clearing it, while Nothing is
    ''' treated as an empty string without stopping it. No messages are pumped here, so callers call
    ''' DoEvents themselves. All errors are swallowed.
    ''' </summary>
    Public Sub UpdateStatus(ByVal msg As String, ByVal ShowProgress As Boolean)

        Try
            If msg IsNot Nothing Then
                If msg.Trim = "" Then
                    If Me.m_StopWatch IsNot Nothing Then Me.m_StopWatch.Stop()
                End If
            Else
                msg = ""
            End If

            If Me.lblStatus IsNot Nothing Then Me.lblStatus.Caption = msg
            If Me.ProgressBar IsNot Nothing Then

                If ShowProgress Then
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
    ''' Unlike UpdateStatus, a blank or Nothing message is replaced with the last load summary plus
    ''' the grid row count, and the stopwatch is left alone. DoEvents after each change lets other
    ''' UI events run in the middle of the update.
    ''' </summary>
    Public Sub UpdateStatusWithDoEvents(ByVal msg As String, ByVal ShowProgress As Boolean)

        Try
            If msg Is Nothing Then msg = ""
            If Me.lblStatus IsNot Nothing Then
                Me.lblStatus.Caption = msg
                If msg.Trim = "" Then Me.lblStatus.Caption = Me.m_LastLoadStatusMsg & " (Grid Rows: " & Me.GetFormattedGridRowCount() & ")"
                System.Windows.Forms.Application.DoEvents()
            End If
            If Me.ProgressBar IsNot Nothing Then

                If ShowProgress Then
                    Me.ProgressBar.Enabled = True
                    Me.ProgressBar.Visible = True
                    System.Windows.Forms.Application.DoEvents()
                Else
                    Me.ProgressBar.Visible = False
                    Me.ProgressBar.Enabled = False
                    System.Windows.Forms.Application.DoEvents()
                End If

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Analyst and power user show exactly the same set of buttons.
    ''' </summary>
    Public Sub SetupForAnalyst()

        Me.btnWorkbookProperties.Visibility = BarItemVisibility.Always
        Me.bbFormat.Visibility = BarItemVisibility.Always
        Me.bbExceptionHighlighting.Visibility = BarItemVisibility.Always
        Me.btnAppearanceProperties.Visibility = BarItemVisibility.Always

        Me.btnShowAllHeaders.Visibility = BarItemVisibility.Always
        Me.btnHideAllHeaders.Visibility = BarItemVisibility.Always
        Me.btnShowColumnHeaders.Visibility = BarItemVisibility.Always
        Me.btnShowRowHeaders.Visibility = BarItemVisibility.Always
        Me.btnShowDataHeaders.Visibility = BarItemVisibility.Always
        Me.btnShowFilterHeaders.Visibility = BarItemVisibility.Always
        Me.btnShowHorizontalLines.Visibility = BarItemVisibility.Always
        Me.btnShowVerticalLines.Visibility = BarItemVisibility.Always
        Me.btnShowGrandTotalsForSingleValues.Visibility = BarItemVisibility.Always
        Me.btnShowTotalsForSingleValues.Visibility = BarItemVisibility.Always
        Me.btnShowCustomTotalsForSingleValues.Visibility = BarItemVisibility.Always
        Me.btnFunctions.Visibility = BarItemVisibility.Always
        Me.btnAddStickyNote.Visibility = BarItemVisibility.Always
        Me.btnUseCompactHierarchy.Visibility = BarItemVisibility.Always

    End Sub
    Public Sub SetupForPowerUser()

        Me.btnWorkbookProperties.Visibility = BarItemVisibility.Always
        Me.bbFormat.Visibility = BarItemVisibility.Always
        Me.bbExceptionHighlighting.Visibility = BarItemVisibility.Always
        Me.btnAppearanceProperties.Visibility = BarItemVisibility.Always

        Me.btnShowAllHeaders.Visibility = BarItemVisibility.Always
        Me.btnHideAllHeaders.Visibility = BarItemVisibility.Always
        Me.btnShowColumnHeaders.Visibility = BarItemVisibility.Always
        Me.btnShowRowHeaders.Visibility = BarItemVisibility.Always
        Me.btnShowDataHeaders.Visibility = BarItemVisibility.Always
        Me.btnShowFilterHeaders.Visibility = BarItemVisibility.Always
        Me.btnShowHorizontalLines.Visibility = BarItemVisibility.Always
        Me.btnShowVerticalLines.Visibility = BarItemVisibility.Always
        Me.btnShowGrandTotalsForSingleValues.Visibility = BarItemVisibility.Always
        Me.btnShowTotalsForSingleValues.Visibility = BarItemVisibility.Always
        Me.btnShowCustomTotalsForSingleValues.Visibility = BarItemVisibility.Always
        Me.btnFunctions.Visibility = BarItemVisibility.Always
        Me.btnAddStickyNote.Visibility = BarItemVisibility.Always
        Me.btnUseCompactHierarchy.Visibility = BarItemVisibility.Always

    End Sub

    ''' <summary>
    ''' The viewer keeps the header, grid-line and totals toggles and compact hierarchy, but hides
    ''' properties, format, highlighting, appearance, functions, sticky notes and alerts.
    ''' </summary>
    Public Sub SetupForReportViewer()

        Me.btnWorkbookProperties.Visibility = BarItemVisibility.Never
        Me.bbFormat.Visibility = BarItemVisibility.Never
        Me.bbExceptionHighlighting.Visibility = BarItemVisibility.Never
        Me.btnAppearanceProperties.Visibility = BarItemVisibility.Never

        Me.btnShowAllHeaders.Visibility = BarItemVisibility.Always
        Me.btnHideAllHeaders.Visibility = BarItemVisibility.Always
        Me.btnShowColumnHeaders.Visibility = BarItemVisibility.Always
        Me.btnShowRowHeaders.Visibility = BarItemVisibility.Always
        Me.btnShowDataHeaders.Visibility = BarItemVisibility.Always
        Me.btnShowFilterHeaders.Visibility = BarItemVisibility.Always
        Me.btnShowHorizontalLines.Visibility = BarItemVisibility.Always
        Me.btnShowVerticalLines.Visibility = BarItemVisibility.Always
        Me.btnShowGrandTotalsForSingleValues.Visibility = BarItemVisibility.Always
        Me.btnShowTotalsForSingleValues.Visibility = BarItemVisibility.Always
        Me.btnShowCustomTotalsForSingleValues.Visibility = BarItemVisibility.Always
        Me.btnFunctions.Visibility = BarItemVisibility.Never
        Me.btnAddStickyNote.Visibility = BarItemVisibility.Never
        Me.btnAlert.Visibility = BarItemVisibility.Never
        Me.btnUseCompactHierarchy.Visibility = BarItemVisibility.Always

    End Sub

    ''' <summary>
    ''' Only five buttons are set here, so every other button keeps whatever visibility it had
    ''' before this call.
    ''' </summary>
    Public Sub SetupForReader()

        Me.btnWorkbookProperties.Visibility = BarItemVisibility.Never
        Me.btnAlert.Visibility = BarItemVisibility.Never
        Me.btnAddToFavorites.Visibility = BarItemVisibility.Never
        Me.btnShowCustomTotalsForSingleValues.Visibility = BarItemVisibility.Never
        Me.btnUseCompactHierarchy.Visibility = BarItemVisibility.Always

    End Sub

    ''' <summary>
    ''' Only text containing &lt;CRP&gt;, in any case, is passed to the dataset parameters for
    ''' substitution. Nothing, blank or token-free text such as "Total" comes back unchanged, and so
    ''' does the input if the dataset, its parameters or the replacement are missing or fail.
    ''' </summary>
    Public Function ReplaceParameters(ByVal str As String) As String

        Dim tmpStr As String

        tmpStr = str

        Try

            If str Is Nothing Then Return str
            If str.Trim = "" Then Return str
            If str.ToUpper.Contains("<CRP>") = False Then Return str

            If Me.m_Report IsNot Nothing AndAlso Me.m_Report.DatasetObject IsNot Nothing AndAlso _
                Me.m_Report.DatasetObject.Parameters IsNot Nothing Then

                tmpStr = Me.m_Report.DatasetObject.Parameters.ReplaceParameterValues(str)

            End If

        Catch ex As Exception

            tmpStr = str

        End Try

        Return tmpStr

    End Function

End Class
End Namespace
