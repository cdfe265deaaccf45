' Handles several toolbar and grid actions on the report form. It custom-paints pivot field
' headers when the white print view is on. The alert button checks ownership, loads the workbook's
' stored schedule from the web service and opens the alert wizard. Depending on the wizard result
' it then clears the schedule, or confirms parameters, compiles the dataset and saves a new
' schedule, and it can also launch an immediate run. The favorites button opens the favorites
' dialog, grid grouping events refresh the row count in the status text, and ConvertOlapToGrid
' applies saved column settings to each report tab. The alert flow shares m_Report, m_IsScheduled
' and the UpdateScheduledIcon event with the rest of the form.
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Data
Imports DevExpress.Utils
Imports System.Drawing.Printing
Imports DevExpress.XtraPrinting
Imports QueryDesigner.Documents
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports NorteVo
Imports System.Data
Imports system.IO
Imports System.Threading
Imports System.xml
Imports System.Windows.Forms.Application
Imports system.reflection.Assembly
Imports QueryDesigner.QueryDesignObjects.DimEnums
Imports BrasaZa
Imports BrasaZa.BlueSkyDataCompiler
Imports NorteVo.LanreVex
Imports QueryDesigner.LanreVex.SummarySchedulerDialog
Imports NorteVo.BlueSkyScheduler

Namespace QueryDesignObjects
Partial Public Class GridReportForm
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Spread Events "


    ''' <summary>
    ''' Repaints a pivot field value cell only while m_UseWhitePrintView is True: it fills the cell
    ''' white, draws a border in m_GridLinesColor, draws the caption in black and sets Handled. When
    ''' the flag is off, or the cell has no field, Handled stays False and the grid paints the cell
    ''' its default way.
    ''' </summary>
    Private Sub grd_CustomDrawFieldValue(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.PivotCustomDrawFieldValueEventArgs)
        ' //  Check if a field is painted
        If m_UseWhitePrintView = False Then Exit Sub

        ' Cells with no associated field return before any drawing, so they keep the grid's
        ' default look even in white print view.
        If (e.Field Is Nothing) Then
            Return
        End If

        ' The pen takes the configurable grid-line colour so the border matches the other grid
        ' lines in the white view.
        Dim MyPen As New Pen(m_GridLinesColor)

        Dim g As System.Drawing.Graphics = e.Graphics
        Dim B As Brush = Brushes.White
        Dim R As Rectangle = e.Bounds
        R = New Rectangle(e.Bounds.Left, e.Bounds.Top, e.Bounds.Width, e.Bounds.Height)
        ' Filling the full bounds white covers the default header background before the border and
        ' caption are drawn on top.
        g.FillRectangle(B, R)
        ' //  Draw the headers
        ' //  Ensure the caption is painted at the center of the header (when the text alignment is set to MiddleCenter)

        e.Graphics.DrawRectangle(MyPen, New Rectangle(e.Bounds.Left, e.Bounds.Top - 1, e.Bounds.Width, e.Bounds.Height))
        ' The caption is drawn into the painter's CaptionRect with the cell appearance's own
        ' string format, so the configured alignment still applies while the text colour is forced
        ' to black.
        e.Painter.DrawCaption(e.Info, e.DisplayText, e.Appearance.Font, Brushes.Black, e.Info.CaptionRect, e.Info.Appearance.GetStringFormat())
        ' //  Prevent the default caption's painting
        e.Handled = True

    End Sub

#End Region

#Region " Therac Events "


    ''' <summary>
    ''' Runs the whole alert workflow. It rejects non-owners and package workbooks, requires online
    ''' connectivity and a web service URL, and fetches the stored schedule so the wizard opens
    ''' pre-filled. If the wizard is confirmed, it either clears the schedule or confirms
    ''' parameters, compiles the dataset and saves the schedule. Every exit goes through the outer
    ''' Finally, which disposes the wizard and the web service client.
    ''' </summary>
    Private Sub btnAlert_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAlert.ItemClick

        ' Declared outside the Try so the Finally block can dispose the wizard on every path,
        ' including the early returns.
        Dim Alert As AlertWizard = Nothing

        Dim ErrMsg As String
        Dim ChartPath As String
        Dim JobPath As String
        Dim StoredScheduledPath As String

        Dim SInfo As SchedulerObject

        Dim bConvertLinkError As Boolean

        Dim StoredSchedulerObject As CRScheduler.CRServerObjects.CRSchedulerObject

        Dim bResults As Boolean
        Dim errString As String
        Dim schedulerErrors As String
        Dim StartDate As String
        Dim EndDate As String
        Dim AppSep As String

        ' Row count of the current results, passed to the wizard; it stays 0 when there is no
        ' result table.
        Dim RecCnt As Integer = 0
        Dim ScheduleById As String = ""
        Dim ScheduleBy As String = ""
        Dim DefaultDate As String = ""
        Dim UserId As String = "7570"

        Dim errMessage As String = ""
        Dim bNotifyOnError As Boolean = False


        Dim IsDocumentScheduled As Boolean = False

        ' Web service client; it is created only for online reports with a non-blank URL and is
        ' disposed in the outer Finally.
        Dim bs As LanreVexWebServices = Nothing
        Dim JNode As XmlNode

        Dim SchedulerPath As String = ""

        Dim zentaVioStandAloneReported As Boolean = False
        Dim SchedulerErr As String = String.Empty
        Dim StoredSchedulerErr As String = String.Empty

        Dim StoredSchedTblName As String = String.Empty

        Dim TableName As String = String.Empty

        Dim Scheduler As SchedulerObject

        Dim ASStat As Boolean         'Alert Status
        Dim strAlert As String        'AlertString
        Dim bWizardStatus As Boolean
        Dim bClearSchedule As Boolean = False
        Dim bAlert As Boolean = False

        Dim bs_ParamFunctions As BSParameterFunctions = Nothing

        Dim userCacheXmlFilePath As String = String.Empty
        Dim pgmPath As String = ""
        Dim SDPath As String = ""
        Dim strSchedulerError As String = String.Empty


        Try
            If m_Report IsNot Nothing Then
                If m_Report.DatasetResults IsNot Nothing AndAlso m_Report.DatasetResults.Rows IsNot Nothing Then
                    RecCnt = m_Report.DatasetResults.Rows.Count
                End If
                ' Only the workbook owner may change alert settings; any other user gets a
                ' message, and the method exits before any web service call is made.
                If m_Report.OwnerId <> m_Report.CurrentUserId Then
                    NorteVo.Globals.bsMessageBox("Only the owner of a Workbook can modify the Alert properties", , bsMsgBox.MsgBoxStyle.OkOnly, "Security")
                    Exit Sub
                End If
                Dim ti As BlueSkyOlapReport.InitModes

                ti = m_Report.InitMode

                ' Workbooks opened as a DSS report file are read-only packages and are rejected
                ' here.
                If ti = BlueSkyOlapReport.InitModes.DSSReportFile Then
                    NorteVo.Globals.bsMessageBox("Workbook Packages cannot be modified", , bsMsgBox.MsgBoxStyle.OkOnly, "Information")
                    Exit Sub
                End If
            End If

            ' The alert flow runs only for online connectivity; any other connectivity type falls
            ' through to Return without doing anything.
            If m_Report.Connectivity = BlueSkyOlapReport.ConnectivityTypes.Online Then
                Try
                    ' A Nothing URL becomes an empty string so that Trim can be called; a blank
                    ' URL leaves bs as Nothing.
                    If m_Report.WebServiceURL Is Nothing Then m_Report.WebServiceURL = ""
                    If m_Report.WebServiceURL.Trim <> "" Then
                        bs = New LanreVexWebServices
                        bs.Url = m_Report.WebServiceURL
                        bs.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds
                    End If
                Catch ex As Exception
                    ' A failure while creating the client sets this flag, which skips the whole
                    ' schedule and wizard section below.
                    bConvertLinkError = True
                    NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")

                End Try

                If bConvertLinkError = False Then
                    Try

                        'Get the folder where summary scheduler stores it's default file
                        '2696265
                        SchedulerPath = bs.zentavioGetScheduledOlapWorkingPath(NorteVo.Globals.GenCert("zentavioGetScheduledOlapWorkingPath"))

                        ' The service reports failure by returning text that starts with "[ERROR]"
                        ' rather than by throwing; that text is shown and the method ends after
                        ' releasing the client.
                        If SchedulerPath.StartsWith("[ERROR]") Then

                            NorteVo.Globals.bsMessageBox(SchedulerPath, , , "Error")

                            If bs IsNot Nothing Then
                                bs.Dispose()
                                bs = Nothing
                            End If

                            Exit Sub

                        End If

                        ' Adds a trailing backslash before the file name is appended, so
                        ' "D:\Sched" becomes "D:\Sched\CRScheduler.xml" rather than
                        ' "D:\SchedCRScheduler.xml".
                        If SchedulerPath(SchedulerPath.Length - 1) <> "\" Then
                            SchedulerPath = SchedulerPath & "\"
                        End If

                        SchedulerPath = SchedulerPath & "CRScheduler.xml"

                        ' Looks up the existing job by report name, job type "DATASET", owner and
                        ' scheduler file. StoredSchedulerErr is checked afterwards for error text,
                        ' which is shown but does not stop the wizard from opening.
                        Scheduler = bs.zentavioGetSchedule(m_Report.ReportName, "DATASET", m_Report.Owner, SchedulerPath, StoredSchedulerErr, NorteVo.Globals.GenCert("zentavioGetSchedule"))

                        If StoredSchedulerErr Is Nothing Then StoredSchedulerErr = ""

                        If StoredSchedulerErr.Trim <> "" Then
                            NorteVo.Globals.bsMessageBox(StoredSchedulerErr, , , "Error")
                        End If

                        StoredSchedulerObject = Nothing

                        ' When a stored schedule exists, each of its settings is copied into a
                        ' fresh object so the wizard can show the current values; IsAlert is
                        ' converted with CBool. If there is no schedule, or anything in this block
                        ' throws (the Catch is empty), StoredSchedulerObject stays Nothing and the
                        ' wizard opens blank.
                        If Scheduler IsNot Nothing AndAlso Scheduler.SchedulerObj IsNot Nothing Then

                            StoredSchedulerObject = New BSSchedulerObject

                            StoredSchedulerObject.JobName = Scheduler.JobName
                            StoredSchedulerObject.SchedulerPath = SchedulerPath
                            StoredSchedulerObject.SchedulerObj = New BSScheduler

                            StoredSchedulerObject.SchedulerObj.JobName = Scheduler.SchedulerObj.JobName
                            StoredSchedulerObject.SchedulerObj.JobPath = Scheduler.SchedulerObj.JobPath
                            StoredSchedulerObject.SchedulerObj.JobParameters = Scheduler.SchedulerObj.JobParameters
                            StoredSchedulerObject.SchedulerObj.JobType = Scheduler.SchedulerObj.JobType
                            StoredSchedulerObject.SchedulerObj.ScheduledBy = Scheduler.SchedulerObj.ScheduledBy
                            StoredSchedulerObject.SchedulerObj.ScheduleId = Scheduler.SchedulerObj.ScheduleId
                            StoredSchedulerObject.SchedulerObj.cboOnDate = Scheduler.SchedulerObj.cboOnDate
                            StoredSchedulerObject.SchedulerObj.LastRan = Scheduler.SchedulerObj.LastRan
                            StoredSchedulerObject.SchedulerObj.lstDays = Scheduler.SchedulerObj.lstDays
                            StoredSchedulerObject.SchedulerObj.NextRun = Scheduler.SchedulerObj.NextRun
                            StoredSchedulerObject.SchedulerObj.rdoBetween = Scheduler.SchedulerObj.rdoBetween
                            StoredSchedulerObject.SchedulerObj.rdoEvery = Scheduler.SchedulerObj.rdoEvery
                            StoredSchedulerObject.SchedulerObj.rdoExpireOn = Scheduler.SchedulerObj.rdoExpireOn
                            StoredSchedulerObject.SchedulerObj.rdoExpireOnDate = Scheduler.SchedulerObj.rdoExpireOnDate
                            StoredSchedulerObject.SchedulerObj.rdoExpireOnTime = Scheduler.SchedulerObj.rdoExpireOnTime
                            StoredSchedulerObject.SchedulerObj.rdoFrequency = Scheduler.SchedulerObj.rdoFrequency
                            StoredSchedulerObject.SchedulerObj.rdoHoldFlag = Scheduler.SchedulerObj.rdoHoldFlag
                            StoredSchedulerObject.SchedulerObj.rdoLastDayOfEachMonth = Scheduler.SchedulerObj.rdoLastDayOfEachMonth
                            StoredSchedulerObject.SchedulerObj.rdoOn = Scheduler.SchedulerObj.rdoOn
                            StoredSchedulerObject.SchedulerObj.rdoPublishToZENTAVIO = Scheduler.SchedulerObj.rdoPublishToZENTAVIO
                            StoredSchedulerObject.SchedulerObj.txtBetweenFrom = Scheduler.SchedulerObj.txtBetweenFrom
                            StoredSchedulerObject.SchedulerObj.txtBetweenTo = Scheduler.SchedulerObj.txtBetweenTo
                            StoredSchedulerObject.SchedulerObj.txtMinutes = Scheduler.SchedulerObj.txtMinutes
                            StoredSchedulerObject.SchedulerObj.txtRunAt = Scheduler.SchedulerObj.txtRunAt

                            StoredSchedulerObject.SchedulerObj.IsAlert = CBool(Scheduler.SchedulerObj.IsAlert)
                            bAlert = StoredSchedulerObject.SchedulerObj.IsAlert

                        End If
                    Catch ex As Exception
                    End Try

                    ' DP-29 UI improvements

                    Alert = New AlertWizard(m_Report.WebServiceURL, _
                                            m_Report.ReportId, _
                                            m_Report.Owner, _
                                            m_Report.OwnerId, _
                                            RecCnt, _
                                            m_Report.ReportName, _
                                            "", _
                                            m_CurUserName, _
                                            StoredSchedulerObject)

                    ' Modal; the wizard's Status and RunAlertClicked are read after it closes and
                    ' drive the rest of the method.
                    Alert.ShowDialog()

                    ASStat = Alert.Status
                    If ASStat Then
                        ' Lets the form repaint after the modal dialog closes, before the longer
                        ' work starts.
                        Application.DoEvents()
                        StoredSchedulerObject = Nothing

                        ' Replaces the fetched copy with a new object whose settings come from the
                        ' wizard's BuildSchedulerObject.
                        StoredSchedulerObject = New CRScheduler.CRServerObjects.CRSchedulerObject
                        ' JobName is the report name, the same key zentavioGetSchedule and
                        ' zentavioClearSchedule look the job up by.
                        StoredSchedulerObject.JobName = m_Report.ReportName
                        StoredSchedulerObject.SchedulerPath = SchedulerPath

                        StoredSchedulerObject.SchedulerObj = _
                                    Alert.SchedulerInt.BuildSchedulerObject


                        'Build Schedule String
                        Dim sf As New CRScheduler.CRServerObjects.CRSchedulerFunctions

                        ' The text returned by BuildScheduleString picks the branch below. An
                        ' empty or Nothing result selects clearing the schedule; any non-empty
                        ' text selects compiling and saving.
                        errMessage = sf.BuildScheduleString(StoredSchedulerObject.SchedulerObj)

                        If errMessage Is Nothing Then errMessage = ""
                        'Check the schedule string


                        If errMessage.Trim = "" Then
                            ' Empty schedule-string result, so the existing job is removed from
                            ' the server.
                            bClearSchedule = True
                        Else
                            bClearSchedule = False
                        End If


                        'Delete the schedule from the graph server
                        If bClearSchedule Then

                            ' The icon and m_IsScheduled change before the server call, so they
                            ' show the workbook as unscheduled even when zentavioClearSchedule returns
                            ' an error.
                            RaiseEvent UpdateScheduledIcon(False)
                            m_IsScheduled = False

                            schedulerErrors = ""

                            ' Success is the exact string "OK"; any other returned text is shown
                            ' to the user as the error.
                            schedulerErrors = bs.zentavioClearSchedule(m_Report.ReportName, "DATASET", m_Report.Owner, SchedulerPath, NorteVo.Globals.GenCert("zentavioClearSchedule"))
                            If schedulerErrors <> "OK" Then
                                NorteVo.Globals.bsMessageBox(schedulerErrors, , , "Error")
                            Else
                                NorteVo.Globals.bsMessageBox("The Workbook has been removed from the scheduler", , bsMsgBox.MsgBoxStyle.OkOnly, "Information")
                            End If
                        Else 'Save the Schedule to the DimensionsWorkbook database


                            'Assign the current Filter parameters to corresponding 
                            'parameter objects of the workbook (VIS-70)
                            If Not m_Report.DatasetObject.Parameters Is Nothing AndAlso m_Report.DatasetObject.Parameters.Count > 0 Then
                                ' When the dataset has parameters, the user must confirm them
                                ' before compiling. Cancelling the parameter dialog returns from
                                ' the whole method with nothing compiled or saved, and exceptions
                                ' here are shown but do not stop the compile step.
                                Dim m As BSParametersMgmtForm

                                Try
                                    'Auto-import the last used parameters to the filter parameters dialog
                                    Try
                                        ' Pre-loads the values last used for this user from
                                        ' LastUsedParams.xml in the user cache folder. Each stored
                                        ' parameter is matched to a report parameter by pName,
                                        ' only the first match gets the value, and stored names
                                        ' with no match are ignored. Any failure here is silently
                                        ' skipped.
                                        Dim dbPath As String = m_Report.BuildCurrentCacheDatabasePath(m_CurUserName)
                                        If dbPath(dbPath.Length - 1) <> "\"c Then
                                            dbPath += "\"
                                        End If

                                        dbPath += "LastUsedParams.xml"
                                        bs_ParamFunctions = New BSParameterFunctions(dbPath, BSParameterFunctions.UpgradeSource.Grid)
                                        bs_ParamFunctions.LoadParameterList()

                                        For Each param As BSParameter In bs_ParamFunctions.Parameters

                                            For Each reportParam As BSParameter In m_Report.DatasetObject.Parameters
                                                If reportParam.pName = param.pName Then
                                                    reportParam.pValue = param.pValue
                                                    Exit For
                                                End If
                                            Next

                                        Next
                                    Catch ex As Exception
                                    Finally
                                        ' Cleanup runs in Finally so the parameter file helper is
                                        ' released even if loading or matching fails.
                                        If Not bs_ParamFunctions Is Nothing Then bs_ParamFunctions.Cleanup() : bs_ParamFunctions = Nothing
                                    End Try

                                    Dim UId As Integer = m_Report.OwnerId
                                    Dim OwnerName As String = m_Report.Owner


                                    ' Opens the parameter dialog in Modify mode for the owner,
                                    ' using the values just pre-loaded.
                                    m = New BSParametersMgmtForm( _
                                    m_Report.DatasetObject.Parameters, _
                                    BSParametersMgmtForm.Modes.Modify, _
                                    m_Report.DatasetObject, _
                                    m_Report.WebServiceURL, _
                                    New Hashtable, UId, OwnerName)

                                    m.ShowDialog()

                                    If m.Status Then

                                        ' Accepted values replace the dataset's parameters and are
                                        ' written back to the same LastUsedParams.xml, so the
                                        ' import above offers them again next time; a failed write
                                        ' is ignored.
                                        m_Report.DatasetObject.Parameters = m.Parameters

                                        'Save the parameters used to the UserCache folder.
                                        '2699385
                                        Try
                                            userCacheXmlFilePath = m_Report.BuildCurrentCacheDatabasePath(m_CurUserName)

                                            If userCacheXmlFilePath(userCacheXmlFilePath.Length - 1) <> "\"c Then
                                                userCacheXmlFilePath += "\"
                                            End If

                                            userCacheXmlFilePath += "LastUsedParams.xml"

                                            bs_ParamFunctions = New BSParameterFunctions(userCacheXmlFilePath, BSParameterFunctions.UpgradeSource.Grid)

                                            bs_ParamFunctions.CreateParameters(m.Parameters)

                                        Catch ex As Exception
                                        Finally
                                            If Not bs_ParamFunctions Is Nothing Then
                                                bs_ParamFunctions.Cleanup()
                                                bs_ParamFunctions = Nothing
                                            End If
                                        End Try
                                    Else
                                        ' Cancel in the parameter dialog ends the method; the
                                        ' outer Finally still disposes the wizard and the client.
                                        Return
                                    End If
                                Catch ex As Exception
                                    ' A parameter-step failure is reported, but execution
                                    ' continues to the compile step with whatever parameters are
                                    ' in place.
                                    NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
                                Finally
                                    m = Nothing
                                End Try
                            End If

                            Try
                                ' The loading panel is hidden in Finally so it never stays on
                                ' screen after an exception. CompileScheduledDataset returns
                                ' success in bResults and error text in schedulerErrors, and
                                ' compiles to the SCHEDULED location.
                                ShowLoadingPanel("Compiling Workbook...")
                                Application.DoEvents()

                                '2696829 - 'Schedulerpath did not show full path for the CRScheduler.xml file and hence the DSS file was created in the(possibly) current directory
                                bResults = m_Report.DatasetManager.CompileScheduledDataset(m_Report.ReportId, m_Report.ReportName, _
                                                                                  m_Report.Owner, m_Report.Owner, m_Report.OwnerId, _
                                                                                  m_Report.WebServiceURL, m_Report.AppSeparator, True, _
                                                                                  schedulerErrors, True, BeldeTia.LorsaBex.VISServer.CompileToLocations.SCHEDULED)




                                ' A failed compile with blank error text shows nothing here; the
                                ' generic compile-failure message further down still appears.
                                If bResults = False Then
                                    If schedulerErrors Is Nothing Then schedulerErrors = ""
                                    If schedulerErrors.Trim = "" Then
                                        'Do nothing
                                    Else
                                        NorteVo.Globals.bsMessageBox(schedulerErrors, , , "Errors")
                                    End If
                                End If

                                'If the document is to be scheduled, then the scheduler will add this 
                                'document to the scheduler if the compilation was successful
                                m_IsScheduled = True
                                ' The scheduled flag and icon are set after the compile call
                                ' whether bResults is True or False; only an exception thrown by
                                ' the compile skips them.
                                RaiseEvent UpdateScheduledIcon(True)

                            Catch ex As Exception

                            Finally

                                HideLoadingPanel()
                            End Try

                            ' The schedule is saved only after a successful compile; otherwise the
                            ' user gets the compile-failure message.
                            If bResults Then
                                SDPath = ""

                                Try
                                    ' The server path is the folder that holds
                                    ' BuildSSOlapDatasets.exe. If the lookup fails, the Catch
                                    ' leaves SDPath empty and the job path becomes just the
                                    ' program name.
                                    SDPath = bs.zentavioGetZENTAVIOServerPath(NorteVo.Globals.GenCert("zentavioGetZENTAVIOServerPath"))
                                    If SDPath Is Nothing Then SDPath = ""
                                    If SDPath.Length > 0 Then
                                        If SDPath(SDPath.Length - 1) <> "\" Then
                                            SDPath = SDPath & "\"
                                        End If
                                    End If

                                Catch ex As Exception

                                End Try


                                'Save the scheduler to the schedule file

                                SInfo = Nothing

                                ' Builds the record to save from the wizard's settings, but
                                ' JobPath, JobParameters, JobType and IsAlert are set here. For
                                ' example, a report id of 42 gives the parameters "42 TRACE".
                                ' IsAlert is stored as the string form of True.
                                SInfo = New SchedulerObject
                                SInfo.JobName = m_Report.ReportName
                                SInfo.SchedulerPath = SchedulerPath

                                SInfo.SchedulerObj = New Schedule

                                SInfo.SchedulerObj.JobName = StoredSchedulerObject.SchedulerObj.JobName
                                SInfo.SchedulerObj.JobPath = SDPath & "BuildSSOlapDatasets.exe"
                                SInfo.SchedulerObj.JobParameters = Me.m_Report.ReportId.ToString & " TRACE"
                                SInfo.SchedulerObj.JobType = "DATASET"
                                SInfo.SchedulerObj.ScheduledBy = StoredSchedulerObject.SchedulerObj.ScheduledBy
                                SInfo.SchedulerObj.ScheduleId = StoredSchedulerObject.SchedulerObj.ScheduleId
                                SInfo.SchedulerObj.cboOnDate = StoredSchedulerObject.SchedulerObj.cboOnDate
                                SInfo.SchedulerObj.LastRan = StoredSchedulerObject.SchedulerObj.LastRan
                                SInfo.SchedulerObj.lstDays = StoredSchedulerObject.SchedulerObj.lstDays
                                SInfo.SchedulerObj.NextRun = StoredSchedulerObject.SchedulerObj.NextRun
                                SInfo.SchedulerObj.rdoBetween = StoredSchedulerObject.SchedulerObj.rdoBetween
                                SInfo.SchedulerObj.rdoEvery = StoredSchedulerObject.SchedulerObj.rdoEvery
                                SInfo.SchedulerObj.rdoExpireOn = StoredSchedulerObject.SchedulerObj.rdoExpireOn
                                SInfo.SchedulerObj.rdoExpireOnDate = StoredSchedulerObject.SchedulerObj.rdoExpireOnDate
                                SInfo.SchedulerObj.rdoExpireOnTime = StoredSchedulerObject.SchedulerObj.rdoExpireOnTime
                                SInfo.SchedulerObj.rdoFrequency = StoredSchedulerObject.SchedulerObj.rdoFrequency
                                SInfo.SchedulerObj.rdoHoldFlag = StoredSchedulerObject.SchedulerObj.rdoHoldFlag
                                SInfo.SchedulerObj.rdoLastDayOfEachMonth = StoredSchedulerObject.SchedulerObj.rdoLastDayOfEachMonth
                                SInfo.SchedulerObj.rdoOn = StoredSchedulerObject.SchedulerObj.rdoOn
                                SInfo.SchedulerObj.rdoPublishToZENTAVIO = StoredSchedulerObject.SchedulerObj.rdoPublishToZENTAVIO
                                SInfo.SchedulerObj.txtBetweenFrom = StoredSchedulerObject.SchedulerObj.txtBetweenFrom
                                SInfo.SchedulerObj.txtBetweenTo = StoredSchedulerObject.SchedulerObj.txtBetweenTo
                                SInfo.SchedulerObj.txtMinutes = StoredSchedulerObject.SchedulerObj.txtMinutes
                                SInfo.SchedulerObj.txtRunAt = StoredSchedulerObject.SchedulerObj.txtRunAt
                                SInfo.SchedulerObj.IsAlert = CStr(True)

                                schedulerErrors = ""

                                ' As with clearing, only the exact string "OK" counts as success;
                                ' anything else is shown as an error.
                                schedulerErrors = bs.zentavioSaveSchedule(SInfo, NorteVo.Globals.GenCert("zentavioSaveSchedule"))
                                If schedulerErrors = "OK" Then
                                    NorteVo.Globals.bsMessageBox("Schedule saved successfully", , bsMsgBox.MsgBoxStyle.OkOnly, "Information")
                                Else
                                    NorteVo.Globals.bsMessageBox(schedulerErrors, , , "Error")
                                End If

                            Else
                                NorteVo.Globals.bsMessageBox("An error occurred during the compilation phase, this job has not been scheduled.  Please resolve the errors and try again.", , bsMsgBox.MsgBoxStyle.OkOnly, "Error")
                            End If
                        End If
                    End If

                    ' Checked whether or not the wizard was confirmed. It reuses SDPath if the
                    ' save branch already fetched it, otherwise fetches it, then starts the build
                    ' program with the wizard's run parameters and does not wait for it to finish.
                    If Alert IsNot Nothing AndAlso Alert.RunAlertClicked Then
                        If SDPath Is Nothing Then SDPath = ""
                        If SDPath.Trim = "" Then

                            SDPath = bs.zentavioGetZENTAVIOServerPath(NorteVo.Globals.GenCert("zentavioGetZENTAVIOServerPath"))
                            If SDPath Is Nothing Then SDPath = ""
                            If SDPath.Trim <> "" Then
                                If SDPath(SDPath.Length - 1) <> "\"c Then
                                    SDPath += "\"
                                End If
                            End If
                        End If

                        bs.zentavioRunProgramAndNoWait(SDPath & "BuildSSOlapDatasets.exe", Alert.RunAlertParameters, NorteVo.Globals.GenCert("zentavioRunProgramAndNoWait"))

                    End If
                End If
            End If
            ' The Finally block still runs after this Return to release the wizard and the client.
            Return

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
            ' Errors thrown while disposing the wizard are swallowed so that the client below is
            ' still disposed.
            If Alert IsNot Nothing Then
                Try
                    Alert.Dispose()
                Catch ex As Exception

                Finally
                    Alert = Nothing
                End Try
            End If
            If bs IsNot Nothing Then
                bs.Dispose()
                bs = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Opens the favorites dialog for the current report, passing the server, user, report name,
    ''' workbook path and the owner or shared flag, plus the fixed values "Default", 0 and "". Any
    ''' exception is shown as an error message.
    ''' </summary>
    Private Sub btnAddToFavorites_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAddToFavorites.ItemClick
        Dim FavItemMgr As FavoriteReportsForm


        Dim sOwnerShared As String = ""

        Try

            ' sOwnerShared is "SHARED" for any user other than the owner, else "OWNER".
            If m_Report.OwnerId <> m_Report.CurrentUserId Then
                sOwnerShared = "SHARED"
            Else
                sOwnerShared = "OWNER"
            End If

            FavItemMgr = New FavoriteReportsForm( _
            CurrentServerName, _
            m_CurUserName, _
            m_Report.ReportName, _
            CurrentWorkbookPath, _
            sOwnerShared, _
            "Default", 0, "")

            FavItemMgr.ShowDialog()
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
            FavItemMgr = Nothing
        End Try

    End Sub


#End Region

#Region " Grid Spread Events "

    ''' <summary>
    ''' Returns the current row count of GridView1 as text, or an empty string when the view is
    ''' missing or reading RowCount throws. The value -1 is used internally to mean "unknown".
    ''' </summary>
    Private Function GetFormattedGridRowCount() As String

        Dim NumRows As Integer = -1
        Dim sNumRows As String = ""

        Try
            If GridView1 IsNot Nothing Then
                NumRows = GridView1.RowCount
            End If

        Catch ex As Exception
            NumRows = -1
        End Try

        ' A count of 0 still produces "0"; only the -1 sentinel yields an empty string.
        If NumRows >= 0 Then
            sNumRows = NumRows.ToString
        End If

        If sNumRows Is Nothing Then sNumRows = ""

        Return sNumRows

    End Function

    ''' <summary>
    ''' Rebuilds the status text from m_LastLoadStatusMsg each time, so repeated updates replace the
    ''' row-count suffix instead of stacking it. For example "Loaded (Grid Rows: 120)" becomes
    ''' "Loaded (Grid Rows: 35)" after grouping.
    ''' </summary>
    Private Sub GridView1_EndGrouping(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridView1.EndGrouping
        UpdateStatus(m_LastLoadStatusMsg & " (Grid Rows: " & GetFormattedGridRowCount() & ")", False)
    End Sub

    ''' <summary>
    ''' Collapsing, expanding and master-row changes alter the row count the same way grouping does,
    ''' so these handlers refresh the same status suffix.
    ''' </summary>
    Private Sub GridView1_GroupRowCollapsed(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowEventArgs) Handles GridView1.GroupRowCollapsed
        UpdateStatus(m_LastLoadStatusMsg & " (Grid Rows: " & GetFormattedGridRowCount() & ")", False)
    End Sub

    Private Sub GridView1_GroupRowExpanded(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowEventArgs) Handles GridView1.GroupRowExpanded
        UpdateStatus(m_LastLoadStatusMsg & " (Grid Rows: " & GetFormattedGridRowCount() & ")", False)
    End Sub

    Private Sub GridView1_MasterRowCollapsed(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.CustomMasterRowEventArgs) Handles GridView1.MasterRowCollapsed
        UpdateStatus(m_LastLoadStatusMsg & " (Grid Rows: " & GetFormattedGridRowCount() & ")", False)
    End Sub


#End Region

#Region " Conversion "


    ''' <summary>
    ''' Applies saved column settings to each report in attr.Reports: it switches to that report's
    ''' tab, resets every column to visible, then sets caption, visibility, format, alignment and
    ''' order from each ConversionField. Failures within one report are swallowed so the remaining
    ''' reports are still processed, and the cursor is restored at the end.
    ''' </summary>
    Public Sub ConvertOlapToGrid(ByVal attr As ConversionAttributes)

        Dim ki As Integer, bf As PivotGridField = Nothing
        Dim bund As String

        Dim fk As ConversionField = Nothing
        Dim bf2 As ConversionField = Nothing


        Dim c1 As GridColumn = Nothing
        Dim col1 As GridColumn = Nothing

        Dim cr As ConversionReport = Nothing
        Dim fieldIndex As Integer = 0

        Dim fields As Hashtable = Nothing


        Try
            Me.Cursor = Cursors.WaitCursor

            For Each cr In attr.Reports
                Try

                    ' BeginUpdate is paired with EndUpdate in the Finally block, so the grid
                    ' redraws once per report and is never left locked after an error.
                    TheGrid.BeginUpdate()

                    ' fix for DP-58
                    fields = New Hashtable

                    ' The report's tab is selected first, and DoEvents lets the switch be
                    ' processed before GridView1's columns are edited.
                    Me.ViewTabs.SelectedTabPageIndex = cr.TabIndex
                    Application.DoEvents()

                    ' Resets every column to visible with indexes 0, 1, 2 and so on in collection
                    ' order; columns not named in cr.Fields keep this reset state.
                    fieldIndex = 0
                    For Each c1 In Me.GridView1.Columns
                        c1.VisibleIndex = fieldIndex
                        fieldIndex = fieldIndex + 1
                        c1.Visible = True
                    Next

                    For Each fk In cr.Fields
                        col1 = Me.GridView1.Columns.Item(fk.FieldName)

                        ' need to add the columns
                        'Each fnx is calculated with a different name, so the columns have to be added
                        If fk.IsVisible AndAlso fk.FieldName.StartsWith("bsFnX") Then
                            ' Each visible field whose name starts with "bsFnX" always gets a
                            ' newly added column, which replaces the result of the lookup above.
                            col1 = Me.GridView1.Columns.AddField(fk.FieldName)
                        End If
                        If col1 IsNot Nothing Then
                            'fix for DP-58
                            If Not fields(fk.FieldName) Is Nothing Then
                                ' The Hashtable is rebuilt for each report and records the first
                                ' entry for each field name. For a repeated name, the field is
                                ' forced visible if the column is already visible or the entry
                                ' itself is visible, so a later hidden duplicate cannot hide a
                                ' column that an earlier entry showed.
                                If col1.Visible Or fk.IsVisible Then fk.IsVisible = True ' Columns with non visible fields are not shoing up.
                            Else
                                fields.Add(fk.FieldName, fk.FieldName)
                            End If

                            col1.Caption = fk.Caption
                            col1.Visible = fk.IsVisible
                            col1.DisplayFormat.FormatType = fk.FormatType
                            ' Only DateTime and Numeric formats keep their format string; other
                            ' types get an empty one so a leftover pattern is not applied. Numeric
                            ' columns are also right-aligned.
                            If fk.FormatType = DevExpress.Utils.FormatType.DateTime Or fk.FormatType = DevExpress.Utils.FormatType.Numeric Then
                                col1.DisplayFormat.FormatString = fk.FormatString
                            Else
                                col1.DisplayFormat.FormatString = ""
                            End If
                            If fk.FormatType = DevExpress.Utils.FormatType.Numeric Then col1.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far

                            ' The saved position is applied only to visible columns, so hidden
                            ' columns stay hidden.
                            If col1.Visible = True Then
                                col1.VisibleIndex = fk.VisibleIndex
                            End If

                        End If
                    Next

                    ' With auto width off and an always-visible horizontal scrollbar,
                    ' BestFitColumns sizes each column to its content rather than squeezing all
                    ' columns into the view width.
                    GridView1.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
                    GridView1.OptionsView.ColumnAutoWidth = False
                    GridView1.BestFitColumns()
                Catch ex As Exception

                Finally
                    TheGrid.EndUpdate()
                End Try
            Next

        Catch ex As Exception
            ' Resets the cursor if the outer loop throws; the Finally block below resets it again
            ' in any case.
            Me.Cursor = Cursors.Default
        Finally
            ' Reselects the tab of the last report processed, so the view ends on that report.
            Me.ViewTabs.SelectedTabPageIndex = cr.TabIndex
            Application.DoEvents()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

End Class
End Namespace
