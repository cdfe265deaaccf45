' Runs the pivot report form's alert and favorites toolbar actions and keeps the status bar's grid
' row count current. The alert handler first checks ownership and workbook mode. It then reads any
' existing schedule through the web service and opens AlertWizard with a copy of it. Depending on
' the wizard's result, it either clears the schedule or refreshes the parameters, compiles the
' dataset and saves a new schedule, and it can also start the build program at once. The favorites
' handler opens FavoriteReportsForm tagged as owner or shared. GetFormattedGridRowCount counts the
' pivot data rows, and five grid event handlers append that count to m_LastLoadStatusMsg unless a
' run is in progress.
Imports DevExpress.XtraPivotGrid
Imports NorteVo
Imports NorteVo.BlueSkyScheduler

Namespace QueryDesignObjects
Partial Public Class PivotReportForm
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Members"

#End Region


    ''' <summary>
    ''' Everything past the guard checks runs only for online connectivity. The handler reads the
    ''' schedule, runs the wizard, then clears or saves, and finally may start the build program
    ''' now. Every early Exit Sub still passes through the outer Finally, which disposes the wizard
    ''' and the web service client.
    ''' </summary>
    Private Sub btnAlert_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAlert.ItemClick
        Dim alertForm As AlertWizard = Nothing
        Dim rowscount As Integer = 0
        Dim SchedulerInt As LanreVex.SchedulerObject
        Dim zentaVioScheduled As Boolean
        Dim bWebServiceError As Boolean
        Dim MsgProgress As String = ""
        Dim MsgProgress1 As String = ""
        Dim atrname As String = ""
        Dim BrokenReportID As String = "7570"
        Dim ReportZipStr As String = ""
        bWebServiceError = False
        Dim OlapOK As Boolean
        Dim WorkingPath As String
        Dim objBlueSkyWebServiceInt As LanreVex.LanreVexWebServices = Nothing
        Dim BSSchedulerFunctionsInt As BSSchedulerFunctions
        Dim BSSchedulerObj As BSSchedulerObject = Nothing
        SchedulerInt = Nothing
        WorkingPath = ""
        OlapOK = False
        Dim sAppSeparator As String = ""
        Dim sAppSeparator2 As String = vbNewLine
        Dim sTemp As String = ""
        zentaVioScheduled = False
        Dim bOK As Boolean = False
        Dim sFolder As String = ""
        Dim bParamsExist As Boolean = False
        Dim errormsg As String = ""
        Dim lastusedparams As String
        Dim objCacheParametersFunctions As BSParameterFunctions = Nothing
        Dim ownerUserID As Integer
        Dim ownerUserName As String = ""
        Dim ParametersMgmtForm As BSParametersMgmtForm
        Dim OlapServerPath As String = ""
        Dim sReturn As String = ""
        Try
            ' The ownership and package checks run only when a report is loaded. A non-owner, or a
            ' workbook opened as a package, leaves before any web service call is made.
            If Me.m_Report IsNot Nothing Then
                If Me.m_Report.DatasetResults IsNot Nothing AndAlso Me.m_Report.DatasetResults.Rows IsNot Nothing Then
                    ' rowscount is only passed to AlertWizard. It stays 0 when there is no result
                    ' table or no rows.
                    rowscount = Me.m_Report.DatasetResults.Rows.Count
                End If
                If Me.m_Report.OwnerId <> Me.m_Report.CurrentUserId Then
                    Call NorteVo.Globals.bsMessageBox("Only the owner of a Workbook can modify the Alert properties", bsMsgBox.Buttons.Ok, bsMsgBox.MsgBoxStyle.Exclamation, "Security")
                    Exit Sub
                End If
                If Me.m_Report.InitMode = QueryDesigner.Documents.BlueSkyOlapReport.InitModes.DSSReportFile Then
                    Call NorteVo.Globals.bsMessageBox("Workbook Packages cannot be modified", bsMsgBox.Buttons.Ok, bsMsgBox.MsgBoxStyle.Exclamation, "Information")
                    Exit Sub
                End If
            End If

            ' Any connectivity other than Online ends the handler here with no message.
            If Me.m_Report.Connectivity = Documents.BlueSkyOlapReport.ConnectivityTypes.Online Then
                Try
                    ' A Nothing URL is turned into "" so the Trim call cannot fail. A blank or
                    ' whitespace-only URL sets bWebServiceError, which skips the whole scheduling
                    ' block below.
                    If Me.m_Report.WebServiceURL Is Nothing Then Me.m_Report.WebServiceURL = ""
                    If Me.m_Report.WebServiceURL.Trim <> "" Then
                        objBlueSkyWebServiceInt = New LanreVex.LanreVexWebServices
                        objBlueSkyWebServiceInt.Url = Me.m_Report.WebServiceURL
                        ' The timeout comes from the global setting, in milliseconds, and applies
                        ' to every service call made through this client.
                        objBlueSkyWebServiceInt.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
                    Else
                        bWebServiceError = True
                        NorteVo.Globals.bsMessageBox("The web service URL is not set", , , "Error")
                    End If
                Catch ex As Exception
                    bWebServiceError = True
                    NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
                End Try
                If bWebServiceError = False Then
                    Try
                        ' A trailing backslash is added only when missing, so "D:\Sched" and
                        ' "D:\Sched\" both end up as "D:\Sched\CRScheduler.xml". This one path is
                        ' reused for the get, clear and save calls and is stored as SchedulerPath.
                        WorkingPath = objBlueSkyWebServiceInt.zentavioGetScheduledOlapWorkingPath(NorteVo.Globals.GenCert("zentavioGetScheduledOlapWorkingPath"))
                        If WorkingPath(WorkingPath.Length - 1) <> "\" Then WorkingPath = WorkingPath + "\"
                        WorkingPath = WorkingPath + "CRScheduler.xml"
                        ' The schedule is looked up by report name, job type "DATASET" and owner.
                        ' Error text returned in sReturn is shown but does not stop the handler,
                        ' so the wizard still opens, blank if no schedule came back.
                        SchedulerInt = objBlueSkyWebServiceInt.zentavioGetSchedule(Me.m_Report.ReportName, "DATASET", Me.m_Report.Owner, WorkingPath, sReturn, NorteVo.Globals.GenCert("zentavioGetSchedule"))
                        If sReturn Is Nothing Then sReturn = ""
                        If sReturn.Trim <> "" Then
                            Call NorteVo.Globals.bsMessageBox(sReturn, bsMsgBox.Buttons.Ok, , "Error")
                        End If
                        BSSchedulerObj = Nothing
                        ' Each field of the service schedule is copied onto a local BSScheduler so
                        ' the wizard edits a separate object. If the service returned no schedule,
                        ' BSSchedulerObj stays Nothing and the wizard starts empty.
                        If SchedulerInt IsNot Nothing AndAlso SchedulerInt.SchedulerObj IsNot Nothing Then
                            BSSchedulerObj = New BSSchedulerObject
                            BSSchedulerObj.JobName = SchedulerInt.JobName
                            BSSchedulerObj.SchedulerPath = WorkingPath
                            BSSchedulerObj.SchedulerObj = New BSScheduler
                            BSSchedulerObj.SchedulerObj.JobName = SchedulerInt.SchedulerObj.JobName
                            BSSchedulerObj.SchedulerObj.JobPath = SchedulerInt.SchedulerObj.JobPath
                            BSSchedulerObj.SchedulerObj.JobParameters = SchedulerInt.SchedulerObj.JobParameters
                            BSSchedulerObj.SchedulerObj.JobType = SchedulerInt.SchedulerObj.JobType
                            BSSchedulerObj.SchedulerObj.ScheduledBy = SchedulerInt.SchedulerObj.ScheduledBy
                            BSSchedulerObj.SchedulerObj.ScheduleId = SchedulerInt.SchedulerObj.ScheduleId
                            BSSchedulerObj.SchedulerObj.cboOnDate = SchedulerInt.SchedulerObj.cboOnDate
                            BSSchedulerObj.SchedulerObj.LastRan = SchedulerInt.SchedulerObj.LastRan
                            BSSchedulerObj.SchedulerObj.lstDays = SchedulerInt.SchedulerObj.lstDays
                            BSSchedulerObj.SchedulerObj.NextRun = SchedulerInt.SchedulerObj.NextRun
                            BSSchedulerObj.SchedulerObj.rdoBetween = SchedulerInt.SchedulerObj.rdoBetween
                            BSSchedulerObj.SchedulerObj.rdoEvery = SchedulerInt.SchedulerObj.rdoEvery
                            BSSchedulerObj.SchedulerObj.rdoExpireOn = SchedulerInt.SchedulerObj.rdoExpireOn
                            BSSchedulerObj.SchedulerObj.rdoExpireOnDate = SchedulerInt.SchedulerObj.rdoExpireOnDate
                            BSSchedulerObj.SchedulerObj.rdoExpireOnTime = SchedulerInt.SchedulerObj.rdoExpireOnTime
                            BSSchedulerObj.SchedulerObj.rdoFrequency = SchedulerInt.SchedulerObj.rdoFrequency
                            BSSchedulerObj.SchedulerObj.rdoHoldFlag = SchedulerInt.SchedulerObj.rdoHoldFlag
                            BSSchedulerObj.SchedulerObj.rdoLastDayOfEachMonth = SchedulerInt.SchedulerObj.rdoLastDayOfEachMonth
                            BSSchedulerObj.SchedulerObj.rdoOn = SchedulerInt.SchedulerObj.rdoOn
                            BSSchedulerObj.SchedulerObj.rdoPublishToZENTAVIO = SchedulerInt.SchedulerObj.rdoPublishToZENTAVIO
                            BSSchedulerObj.SchedulerObj.txtBetweenFrom = SchedulerInt.SchedulerObj.txtBetweenFrom
                            BSSchedulerObj.SchedulerObj.txtBetweenTo = SchedulerInt.SchedulerObj.txtBetweenTo
                            BSSchedulerObj.SchedulerObj.txtMinutes = SchedulerInt.SchedulerObj.txtMinutes
                            BSSchedulerObj.SchedulerObj.txtRunAt = SchedulerInt.SchedulerObj.txtRunAt
                            ' IsAlert arrives as a string and CBool parses it, so "True" becomes
                            ' True. A string CBool cannot parse throws, which the Catch below
                            ' turns into a message and an exit.
                            BSSchedulerObj.SchedulerObj.IsAlert = CBool(SchedulerInt.SchedulerObj.IsAlert)
                            ' This value holds only until the wizard is confirmed; the
                            ' schedule-string test below overwrites it before it selects clear or
                            ' save.
                            zentaVioScheduled = BSSchedulerObj.SchedulerObj.IsAlert
                        End If
                    Catch ex As Exception
                        ' A failure fetching the working path or the schedule shows the message
                        ' and exits before the wizard opens.
                        Call NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.Ok, , "Error")
                        Exit Sub
                    End Try
                    ' The existing schedule, or Nothing, is passed last so the wizard can prefill
                    ' its timing controls.
                    alertForm = New AlertWizard(Me.m_Report.WebServiceURL, Me.m_Report.ReportId, Me.m_Report.Owner, Me.m_Report.OwnerId, rowscount, Me.m_Report.ReportName, "", Me.m_CurUserName, BSSchedulerObj)
                    alertForm.ShowDialog()
                    ' When Status is False nothing is cleared or saved, but the run-now check
                    ' further down still runs.
                    bOK = alertForm.Status
                    If bOK = True Then
                        System.Windows.Forms.Application.DoEvents()
                        BSSchedulerObj = Nothing
                        ' A fresh object is built from the wizard's edited scheduler. Its outer
                        ' JobName is the report name, not the job name read from the service.
                        BSSchedulerObj = New BSSchedulerObject
                        BSSchedulerObj.JobName = Me.m_Report.ReportName
                        BSSchedulerObj.SchedulerPath = WorkingPath
                        BSSchedulerObj.SchedulerObj = alertForm.SchedulerInt.BuildSchedulerObject
                        BSSchedulerFunctionsInt = New BSSchedulerFunctions
                        ' BuildScheduleString renders the chosen timing as text; only its
                        ' emptiness matters here, and a Nothing result counts as empty.
                        sTemp = BSSchedulerFunctionsInt.BuildScheduleString(BSSchedulerObj.SchedulerObj)
                        If sTemp Is Nothing Then sTemp = ""
                        ' An empty schedule string means the wizard was confirmed with no timing
                        ' chosen. From here on, zentaVioScheduled no longer means "has a schedule".
                        ' True now selects the clear path, and False selects compile and save.
                        If sTemp.Trim = "" Then
                            zentaVioScheduled = True  ' was false
                        Else
                            zentaVioScheduled = False ' was true
                        End If
                        If zentaVioScheduled = True Then
                            ' The icon and m_IsScheduled are reset only after zentavioClearSchedule
                            ' returns "OK".
                            sTemp = ""
                            ' The clear call uses the same report name, "DATASET" type, owner and
                            ' working path as the lookup. Any reply other than "OK" is treated as
                            ' error text and shown.
                            sTemp = objBlueSkyWebServiceInt.zentavioClearSchedule(Me.m_Report.ReportName, "DATASET", Me.m_Report.Owner, WorkingPath, NorteVo.Globals.GenCert("zentavioClearSchedule"))
                            If sTemp <> "OK" Then
                                Call NorteVo.Globals.bsMessageBox(sTemp, bsMsgBox.Buttons.Ok, , "Error")
                            Else
                                RaiseEvent UpdateScheduledIcon(False)
                                Me.m_IsScheduled = False
                                Call NorteVo.Globals.bsMessageBox("The Workbook has been removed from the scheduler", bsMsgBox.Buttons.Ok, bsMsgBox.MsgBoxStyle.Exclamation, "Information")
                            End If
                        Else
                            ' The parameter step runs only when the dataset has at least one
                            ' parameter; otherwise the handler goes straight to compiling.
                            If Me.m_Report.DatasetObject.Parameters IsNot Nothing AndAlso Me.m_Report.DatasetObject.Parameters.Count > 0 Then
                                Try
                                    Try

                                        ' The last-used values live in LastUsedParams.xml under
                                        ' the current user's cache path, with a backslash inserted
                                        ' if the path lacks one.
                                        lastusedparams = Me.m_Report.BuildCurrentCacheDatabasePath(m_CurUserName)
                                        If lastusedparams(lastusedparams.Length - 1) <> "\" Then lastusedparams += "\"
                                        lastusedparams += "LastUsedParams.xml"
                                        objCacheParametersFunctions = New BSParameterFunctions(lastusedparams, 3)
                                        objCacheParametersFunctions.LoadParameterList()
                                        ' Cached values are copied onto the dataset's parameters
                                        ' by matching pName. Exit For stops at the first match,
                                        ' cached names with no match are ignored, and unmatched
                                        ' dataset parameters keep their current values. Load
                                        ' errors are swallowed, so the dialog opens with whatever
                                        ' values were already set.
                                        For Each tparam As BSParameter In objCacheParametersFunctions.Parameters
                                            For Each tcurparam As BSParameter In Me.m_Report.DatasetObject.Parameters
                                                If tcurparam.pName = tparam.pName Then
                                                    tcurparam.pValue = tparam.pValue
                                                    Exit For
                                                End If
                                            Next
                                        Next

                                    Catch ex As Exception
                                    Finally
                                        ' Cleanup runs even when loading fails. Clearing the
                                        ' reference makes the save block below create its own
                                        ' instance.
                                        If objCacheParametersFunctions IsNot Nothing Then objCacheParametersFunctions.Cleanup()
                                        objCacheParametersFunctions = Nothing
                                    End Try
                                    ownerUserID = Me.m_Report.OwnerId
                                    ownerUserName = Me.m_Report.Owner
                                    ' The dialog shows the merged values in ShowValues mode, with
                                    ' an empty Hashtable and the report owner's id and name.
                                    ParametersMgmtForm = New BSParametersMgmtForm(Me.m_Report.DatasetObject.Parameters, BSParametersMgmtForm.Modes.ShowValues, Me.m_Report.DatasetObject, Me.m_Report.WebServiceURL, New Hashtable(), ownerUserID, ownerUserName)
                                    ParametersMgmtForm.ShowDialog()
                                    If ParametersMgmtForm.Status = True Then
                                        ' On confirm, the edited parameters replace the dataset's
                                        ' and are written back to the same LastUsedParams.xml, so
                                        ' the next alert dialog starts from them. Write errors are
                                        ' swallowed.
                                        Me.m_Report.DatasetObject.Parameters = ParametersMgmtForm.Parameters
                                        Try
                                            lastusedparams = Me.m_Report.BuildCurrentCacheDatabasePath(m_CurUserName)
                                            If lastusedparams(lastusedparams.Length - 1) <> "\" Then lastusedparams += "\"
                                            lastusedparams += "LastUsedParams.xml"
                                            objCacheParametersFunctions = New BSParameterFunctions(lastusedparams, 3)
                                            objCacheParametersFunctions.CreateParameters(ParametersMgmtForm.Parameters)
                                        Catch ex As Exception
                                        Finally
                                            If objCacheParametersFunctions IsNot Nothing Then objCacheParametersFunctions.Cleanup()
                                            objCacheParametersFunctions = Nothing
                                        End Try
                                    Else
                                        ' Cancelling the parameter dialog leaves the whole
                                        ' handler. Nothing is compiled or saved, and the run-now
                                        ' step is skipped too.
                                        Exit Sub
                                    End If
                                Catch ex As Exception
                                    ' An error here is shown, but the flow still continues to the
                                    ' compile step.
                                    Call NorteVo.Globals.bsMessageBox(ex.Message)
                                Finally
                                    ParametersMgmtForm = Nothing
                                End Try

                            End If

                            Try


                                ' DoEvents lets the loading panel paint before the blocking
                                ' compile. HideLoadingPanel sits in Finally so the panel is
                                ' removed even if compiling throws. A thrown exception is
                                ' swallowed and leaves OlapOK False, which leads to the
                                ' compilation-phase message below.
                                Call ShowLoadingPanel("Compiling Workbook for the Scheduler...")
                                System.Windows.Forms.Application.DoEvents()
                                ' The dataset is compiled to the SCHEDULED location, with the
                                ' owner name passed twice.
                                OlapOK = Me.m_Report.DatasetManager.CompileScheduledDataset(Me.m_Report.ReportId, Me.m_Report.ReportName, _
                                                                                                    Me.m_Report.Owner, Me.m_Report.Owner, Me.m_Report.OwnerId, _
                                                                                                    Me.m_Report.WebServiceURL, Me.m_Report.AppSeparator, True, errormsg, True, BeldeTia.LorsaBex.VISServer.CompileToLocations.SCHEDULED)

                                If Not OlapOK Then
                                    ' A compile error text is shown only when it is non-blank. The
                                    ' generic compilation message further down appears in either
                                    ' case.
                                    If errormsg Is Nothing Then errormsg = ""
                                    If errormsg.Trim <> "" Then Call NorteVo.Globals.bsMessageBox(errormsg, bsMsgBox.Buttons.Ok, , "Errors")
                                End If

                            Catch ex As Exception
                            Finally
                                Call HideLoadingPanel()
                            End Try

                            If OlapOK Then
                                OlapServerPath = ""
                                Try
                                    ' The server path gives the folder of BuildSSOlapDatasets.exe.
                                    ' If fetching it fails, the handler exits before anything is
                                    ' saved.
                                    OlapServerPath = objBlueSkyWebServiceInt.zentavioGetZENTAVIOServerPath(NorteVo.Globals.GenCert("zentavioGetZENTAVIOServerPath"))
                                    If OlapServerPath Is Nothing Then OlapServerPath = ""
                                    ' An empty server path stays empty, so JobPath becomes just
                                    ' "BuildSSOlapDatasets.exe". "C:\ZENTAVIO" becomes
                                    ' "C:\ZENTAVIO\BuildSSOlapDatasets.exe".
                                    If OlapServerPath.Length > 0 AndAlso OlapServerPath(OlapServerPath.Length - 1) <> "\" Then _
                                        OlapServerPath += "\"

                                Catch ex As Exception
                                    Call NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.Ok, , "Error")
                                    Exit Sub
                                End Try

                                SchedulerInt = Nothing
                                ' A new service-side schedule is built from the wizard's values.
                                ' JobPath, JobParameters and JobType are set here rather than
                                ' copied. For report id 42 the job runs BuildSSOlapDatasets.exe
                                ' with "42 TRACE".
                                SchedulerInt = New LanreVex.SchedulerObject
                                SchedulerInt.JobName = Me.m_Report.ReportName
                                SchedulerInt.SchedulerPath = WorkingPath
                                SchedulerInt.SchedulerObj = New LanreVex.Schedule
                                ' The inner JobName comes from the wizard's scheduler, while the
                                ' outer JobName above is the report name.
                                SchedulerInt.SchedulerObj.JobName = BSSchedulerObj.SchedulerObj.JobName
                                SchedulerInt.SchedulerObj.JobPath = OlapServerPath & "BuildSSOlapDatasets.exe"
                                SchedulerInt.SchedulerObj.JobParameters = Me.m_Report.ReportId.ToString & " TRACE"
                                SchedulerInt.SchedulerObj.JobType = "DATASET"
                                SchedulerInt.SchedulerObj.ScheduledBy = BSSchedulerObj.SchedulerObj.ScheduledBy
                                SchedulerInt.SchedulerObj.ScheduleId = BSSchedulerObj.SchedulerObj.ScheduleId
                                SchedulerInt.SchedulerObj.cboOnDate = BSSchedulerObj.SchedulerObj.cboOnDate
                                SchedulerInt.SchedulerObj.LastRan = BSSchedulerObj.SchedulerObj.LastRan
                                SchedulerInt.SchedulerObj.lstDays = BSSchedulerObj.SchedulerObj.lstDays
                                SchedulerInt.SchedulerObj.NextRun = BSSchedulerObj.SchedulerObj.NextRun
                                SchedulerInt.SchedulerObj.rdoBetween = BSSchedulerObj.SchedulerObj.rdoBetween
                                SchedulerInt.SchedulerObj.rdoEvery = BSSchedulerObj.SchedulerObj.rdoEvery
                                SchedulerInt.SchedulerObj.rdoExpireOn = BSSchedulerObj.SchedulerObj.rdoExpireOn
                                SchedulerInt.SchedulerObj.rdoExpireOnDate = BSSchedulerObj.SchedulerObj.rdoExpireOnDate
                                SchedulerInt.SchedulerObj.rdoExpireOnTime = BSSchedulerObj.SchedulerObj.rdoExpireOnTime
                                SchedulerInt.SchedulerObj.rdoFrequency = BSSchedulerObj.SchedulerObj.rdoFrequency
                                SchedulerInt.SchedulerObj.rdoHoldFlag = BSSchedulerObj.SchedulerObj.rdoHoldFlag
                                SchedulerInt.SchedulerObj.rdoLastDayOfEachMonth = BSSchedulerObj.SchedulerObj.rdoLastDayOfEachMonth
                                SchedulerInt.SchedulerObj.rdoOn = BSSchedulerObj.SchedulerObj.rdoOn
                                SchedulerInt.SchedulerObj.rdoPublishToZENTAVIO = BSSchedulerObj.SchedulerObj.rdoPublishToZENTAVIO
                                SchedulerInt.SchedulerObj.txtBetweenFrom = BSSchedulerObj.SchedulerObj.txtBetweenFrom
                                SchedulerInt.SchedulerObj.txtBetweenTo = BSSchedulerObj.SchedulerObj.txtBetweenTo
                                SchedulerInt.SchedulerObj.txtMinutes = BSSchedulerObj.SchedulerObj.txtMinutes
                                SchedulerInt.SchedulerObj.txtRunAt = BSSchedulerObj.SchedulerObj.txtRunAt
                                ' IsAlert is stored as a string; CStr(True) gives "True", which
                                ' the CBool on the read path turns back into True.
                                SchedulerInt.SchedulerObj.IsAlert = CStr(True)

                                ReportZipStr = ""
                                ReportZipStr = objBlueSkyWebServiceInt.zentavioSaveSchedule(SchedulerInt, NorteVo.Globals.GenCert("zentavioSaveSchedule"))
                                ' Only an "OK" reply marks the report as scheduled and raises
                                ' UpdateScheduledIcon(True), mirroring the clear path. Any other
                                ' reply is shown as error text.
                                If ReportZipStr = "OK" Then
                                    Me.m_IsScheduled = True
                                    RaiseEvent UpdateScheduledIcon(True)
                                    Call NorteVo.Globals.bsMessageBox("Schedule saved successfully", bsMsgBox.Buttons.Ok, bsMsgBox.MsgBoxStyle.Exclamation, "Information")
                                Else
                                    Call NorteVo.Globals.bsMessageBox(ReportZipStr, bsMsgBox.Buttons.Ok, , "Error")
                                End If
                            Else
                                Call NorteVo.Globals.bsMessageBox("An error occurred during the compilation phase, this job has not been scheduled.  Please resolve the errors and try again.", bsMsgBox.Buttons.Ok, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                            End If
                        End If

                    End If
                    ' The run-now check runs whether or not the wizard was confirmed, and after
                    ' any clear or save. It reuses the server path if the save path already
                    ' fetched it.
                    If alertForm IsNot Nothing Then
                        If alertForm.RunAlertClicked Then
                            If OlapServerPath Is Nothing Then OlapServerPath = ""
                            If OlapServerPath.Trim = "" Then
                                OlapServerPath = objBlueSkyWebServiceInt.zentavioGetZENTAVIOServerPath(NorteVo.Globals.GenCert("zentavioGetZENTAVIOServerPath"))
                                If OlapServerPath Is Nothing Then OlapServerPath = ""
                                ' This check uses a trimmed test, so a whitespace-only path gets
                                ' no backslash added, unlike the Length test on the save path.
                                If OlapServerPath.Trim <> "" AndAlso OlapServerPath(OlapServerPath.Length - 1) <> "\" Then _
                                        OlapServerPath += "\"
                            End If
                            ' The program is started with the wizard's RunAlertParameters, and the
                            ' call does not wait for it to finish. A failure falls through to the
                            ' outer Catch.
                            objBlueSkyWebServiceInt.zentavioRunProgramAndNoWait(OlapServerPath & "BuildSSOlapDatasets.exe", alertForm.RunAlertParameters, NorteVo.Globals.GenCert("zentavioRunProgramAndNoWait"))
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' The outer Catch shows any error not handled inside, including failures of the
            ' run-now calls.
            Call NorteVo.Globals.bsMessageBox(ex.Message)
        Finally
            ' Dispose is wrapped so that a failure while disposing cannot hide the handler's own
            ' outcome; the reference is cleared either way.
            If alertForm IsNot Nothing Then
                Try
                    alertForm.Dispose()
                Catch ex As Exception
                Finally
                    alertForm = Nothing
                End Try
            End If
            If objBlueSkyWebServiceInt IsNot Nothing Then
                objBlueSkyWebServiceInt.Dispose()
                objBlueSkyWebServiceInt = Nothing
            End If
        End Try
    End Sub


    ''' <summary>
    ''' The favorites form is tagged "SHARED" when the viewer is not the owner and "OWNER"
    ''' otherwise. It also gets the server, user, report name, workbook path, "Default", 0 and "".
    ''' </summary>
    Private Sub btnAddToFavorites_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAddToFavorites.ItemClick
        Dim frmFavorites As FavoriteReportsForm
        Dim sOwnerShared As String = ""
        Try
            If Me.m_Report.OwnerId <> Me.m_Report.CurrentUserId Then
                sOwnerShared = "SHARED"
            Else
                sOwnerShared = "OWNER"
            End If
            frmFavorites = New FavoriteReportsForm(Me.CurrentServerName, Me.m_CurUserName, _
                                                   Me.m_Report.ReportName, Me.CurrentWorkbookPath, _
                                                   sOwnerShared, "Default", 0, "")
            frmFavorites.ShowDialog()

        Catch ex As Exception
            Call NorteVo.Globals.bsMessageBox(ex.Message)
        Finally
            frmFavorites = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Scans column 0 of every pivot row and counts only rows whose RowValueType is Value, so total
    ''' and grand-total rows are left out. For example, three data rows plus a grand total gives
    ''' "3". It returns "" when the grid or its cells are missing or the scan throws, because
    ''' iRowCount then stays -1.
    ''' </summary>
    Private Function GetFormattedGridRowCount() As String
        Dim ret As String = ""
        Dim iRowCount As Integer = -1

        Try
            If Me.grd IsNot Nothing AndAlso Me.grd.Cells IsNot Nothing Then
                Dim cnt As Integer = Me.grd.Cells.RowCount
                ' The count starts at 0 only once the grid is known to exist. That is how an empty
                ' grid yields "0" while a missing grid yields "".
                iRowCount = 0
                For i As Integer = 0 To cnt - 1
                    Dim cell As PivotCellEventArgs = Me.grd.Cells.GetCellInfo(0, i)
                    If cell IsNot Nothing Then
                        If cell.RowValueType = PivotGridValueType.Value Then
                            iRowCount += 1
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            iRowCount = -1

        End Try

        If iRowCount >= 0 Then
            ret = iRowCount.ToString
        End If
        If ret Is Nothing Then ret = ""
        Return ret
    End Function

    ''' <summary>
    ''' All five grid handlers share one rule. While the status reads "Running...", they leave the
    ''' progress text alone. Otherwise they append the current count to the last load message, for
    ''' example "... (Grid Rows: 12)", or "(Grid Rows: )" when no count is available.
    ''' </summary>
    Private Sub grd_PrefilterCriteriaChanged(ByVal sender As Object, _
                                     ByVal e As System.EventArgs) Handles grd.PrefilterCriteriaChanged
        If lblStatus.Caption = "Running..." Then Exit Sub
        UpdateStatus(m_LastLoadStatusMsg & " (Grid Rows: " & GetFormattedGridRowCount() & ")", False)
    End Sub

    ''' <summary>
    ''' Expanding or collapsing a field inside a field group changes how many rows are visible, so
    ''' the count is refreshed.
    ''' </summary>
    Private Sub grd_FieldExpandedInFieldGroupChanged(ByVal sender As Object, _
                                         ByVal e As DevExpress.XtraPivotGrid.PivotFieldEventArgs) Handles grd.FieldExpandedInFieldGroupChanged
        If lblStatus.Caption = "Running..." Then Exit Sub
        UpdateStatus(m_LastLoadStatusMsg & " (Grid Rows: " & GetFormattedGridRowCount() & ")", False)
    End Sub


    ''' <summary>
    ''' Layout events can fire many times, and each one rescans every pivot row to rebuild the
    ''' count.
    ''' </summary>
    Private Sub grd_Layout(ByVal sender As Object, _
                           ByVal e As System.Windows.Forms.LayoutEventArgs) Handles grd.Layout
        If lblStatus.Caption = "Running..." Then Exit Sub
        UpdateStatus(m_LastLoadStatusMsg & " (Grid Rows: " & GetFormattedGridRowCount() & ")", False)
    End Sub

    ''' <summary>
    ''' Collapsing a value hides its child rows, so the row count drops and the status text is
    ''' rebuilt.
    ''' </summary>
    Private Sub grd_FieldValueCollapsed(ByVal sender As Object, _
                                        ByVal e As DevExpress.XtraPivotGrid.PivotFieldValueEventArgs) Handles grd.FieldValueCollapsed
        If lblStatus.Caption = "Running..." Then Exit Sub
        UpdateStatus(m_LastLoadStatusMsg & " (Grid Rows: " & GetFormattedGridRowCount() & ")", False)
    End Sub

    ''' <summary>
    ''' Expanding a value shows its child rows, so the row count rises and the status text is
    ''' rebuilt.
    ''' </summary>
    Private Sub grd_FieldValueExpanded(ByVal sender As Object, _
                                       ByVal e As DevExpress.XtraPivotGrid.PivotFieldValueEventArgs) Handles grd.FieldValueExpanded
        If lblStatus.Caption = "Running..." Then Exit Sub
        UpdateStatus(m_LastLoadStatusMsg & " (Grid Rows: " & GetFormattedGridRowCount() & ")", False)
    End Sub

End Class
End Namespace
