' Shows the saved versions of one job and lets the user snapshot the current job as a new version
' or roll it back to a listed one. Each server exchange follows the same pattern: a
' CRSimpleMessage is wrapped in a CRProcessCommand and sent through a CRSendAndWaitForm. The reply
' is read from TimedOutFlag and ReturnObject, and the wait form is then reset, unhooked and
' disposed. Load starts Timer1, whose tick calls FillList to fetch the list into vFiles and
' rebuild lstVersions. Snapshot rebuilds the list the same way from the files it gets back, and
' rollback first checks JobIsOpen and the job's running status.
Imports PelreTo.PririRia
Imports VersionManager

Public Class VersionManager

    ''' <summary>
    ''' The job passed in is used by every later request. JobIsOpen starts False and changes only
    ''' when the caller sets it.
    ''' </summary>
    Public Sub New(ByVal JobWorld As CRAdmin.CRAdmin.CRJobWorld)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        m_JobWorld = JobWorld
        m_JobIsOpen = False

    End Sub

    Private Sub VersionManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Not (m_JobWorld Is Nothing) Then
            lblJobName.Text = m_JobWorld.JobName
        End If
        HelpPath = AppDomain.CurrentDomain.BaseDirectory
        ' Makes sure HelpPath ends in a backslash so that appending the help file name gives a
        ' full path; for example C:\App becomes C:\App\ before VISHelp.chm is added.
        If HelpPath(HelpPath.Length - 1) <> "\" Then
            HelpPath &= "\"
        End If

        '--- async the populate
        Timer1.Enabled = True
    End Sub

    Private m_JobWorld As CRAdmin.CRAdmin.CRJobWorld
    ''' <summary>
    ''' Holds the last version list received from the server. It is replaced only when a reply
    ''' carries a VersionFiles payload, and rollback searches it to find the selected entry.
    ''' </summary>
    Private vFiles As Versioning.VersionFiles
    Private m_JobIsOpen As Boolean
    Private HelpPath As String
    ''' <summary>
    ''' Hidden parent form for the help viewer. It is created on the first Help click and disposed
    ''' when this form closes.
    ''' </summary>
    Private m_HelpForm As Form

    ''' <summary>
    ''' The caller sets this while the job is open in the designer. While it is True, rollback stops
    ''' with a message before contacting the server.
    ''' </summary>
    Public Property JobIsOpen() As Boolean
        Get
            Return m_JobIsOpen
        End Get
        Set(ByVal Value As Boolean)
            m_JobIsOpen = Value
        End Set
    End Property

    ''' <summary>
    ''' This acts as a one-shot timer: it is switched off before FillList runs and again in Finally,
    ''' so the list is requested only once. Any exception that escapes FillList is shown to the user here.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try

            '--- get out of here
            Timer1.Enabled = False

            '--- poplate the list
            FillList()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Error")
        Finally
            Timer1.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' Requests the version list and stores a VersionFiles reply in vFiles, then rebuilds
    ''' lstVersions from vFiles. Request errors are shown and absorbed here. The rebuild runs
    ''' outside the Try, so an exception there reaches Timer1_Tick, which shows it.
    ''' </summary>
    Private Sub FillList()

        Dim ShowErrors As Boolean = True
        Dim strPrefix As String
        Dim sl As SortedList
        Dim msg As CRSimpleMessage
        Dim sa As CRSendAndWaitForm = Nothing

        Try


            '--- this will force a call back to the service
            '--- to get the version files
            '------------------------------------------------
            '-----------------------------
            msg = New CRSimpleMessage(m_JobWorld.JobDesignFile)
            msg.UDF1 = m_JobWorld.AppDomainName

            ' The command is sent as the dialog opens and the window stays hidden, since this is a
            ' background request. Only a reply carrying PROCESSREQUESTVERSIONLIST is expected.
            sa = New CRSendAndWaitForm(MyConnection, ServerWaitTime)

            Dim pc As New CRProcessCommand("ADMIN_REQUESTVERSIONLIST", CRProcessCommand.CRCommandState.NotDefined)
            pc.ObjectToProcess = msg
            sa.SendObject = pc
            sa.SendOnShowDialog = True
            sa.HideWindow = True
            sa.ExpectedReturnCommand = "PROCESSREQUESTVERSIONLIST"

            sa.ShowDialog()

            ' The reply is used only when the wait did not time out, a reply exists, it is a
            ' CRProcessCommand and its payload is VersionFiles. In any other case vFiles keeps its
            ' previous value, which is Nothing on the first load, so the list is left as it was.
            If sa.TimedOutFlag = False Then

                If Not (sa.ReturnObject Is Nothing) Then

                    If TypeOf sa.ReturnObject Is CRProcessCommand Then

                        If TypeOf DirectCast(sa.ReturnObject, CRProcessCommand).ObjectToProcess Is Versioning.VersionFiles Then
                            vFiles = DirectCast(sa.ReturnObject, CRProcessCommand).ObjectToProcess
                        End If

                    End If

                End If

            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Information, "Error")

        Finally

            ' Runs on every exit path, including timeouts and exceptions, so each wait form is
            ' reset, detached from its events and disposed.
            If Not (sa Is Nothing) Then
                sa.Reset(MyConnection, ServerWaitTime)
                sa.UnHookEvents()
                sa.Dispose()
                sa = Nothing
            End If

        End Try
        '------------------------------------------------

        If Not (vFiles Is Nothing) Then

            '---
            '--- update the list
            '---------------------------

            '--- sort descending
            '---------------------
            sl = New SortedList(New Versioning.DescendingComparer)
            ' Each entry is keyed by VersionGroupStamp, with the formatted stamp as its value. The
            ' display order therefore comes from DescendingComparer applied to group stamps, while
            ' the user sees the formatted text. SortedList.Add throws ArgumentException if two
            ' files share a group stamp.
            For Each vFile As Versioning.VersionFile In vFiles
                sl.Add(vFile.VersionGroupStamp, vFile.VersionedStampFormatted)
            Next
            '---------------------

            lstVersions.Items.Clear()

            For Each strPrefix In sl.Values
                lstVersions.Items.Add(strPrefix)
            Next

            ' Selecting the first entry in comparer order gives rollback a default selection.
            If lstVersions.Items.Count > 0 Then
                lstVersions.SelectedIndex = 0
            End If

            '---------------------------

        End If

    End Sub

    Private Sub VersionManager_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If Not (m_HelpForm Is Nothing) Then
            m_HelpForm.Dispose()
            m_HelpForm = Nothing
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' Rolls the job back to the selected version after these guards: the job is not open in the
    ''' designer, it is not reported as running, the list is not empty, and the user confirms the
    ''' overwrite. The selected text is then matched to a VersionFile to get the group stamp the
    ''' server receives.
    ''' </summary>
    Private Sub btnRollback_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRollback.Click

        Dim ShowErrors As Boolean = True

        Dim strMsg, strNewLine As String
        Dim strVersionStamp As String
        Dim strMsgreturned As String
        Dim ArrayErrors As ArrayList
        Dim vNorm As Versioning.VersionFile
        Dim msg As CRSimpleMessage
        Dim sa As CRSendAndWaitForm = Nothing

        strNewLine = vbCrLf
        strMsg = ""

        '---- is another job open in the designer window??
        If m_JobIsOpen = True Then
            strMsg = "Unable to rollback to another version when the job" & strNewLine
            strMsg += "is currently open in the designer window.  " & strNewLine & strNewLine
            strMsg += "Please close the job and try again."
            MsgBox(strMsg, MsgBoxStyle.Exclamation, "Job is Open")
            Exit Sub
        End If

        '--- is this job running??
        If IsJobRunning() = True Then
            '--- yes, it is
            strMsg = "Unable to rollback to another version when the job" & strNewLine
            strMsg += "is currently Running." & strNewLine & strNewLine
            strMsg += "Please stop the job or wait until it completes, then try again."
            MsgBox(strMsg, MsgBoxStyle.Exclamation, "Job is Running")
            Exit Sub
        End If

        If lstVersions.Items Is Nothing OrElse lstVersions.Items.Count = 0 Then
            Exit Sub
        End If

        ' The list holds formatted stamps, so this is the text the user sees, not the group stamp.
        strVersionStamp = lstVersions.SelectedItem

        strMsg = "Rollback " & m_JobWorld.JobName & " to " & strVersionStamp & "?" & strNewLine & strNewLine
        strMsg += "Note: This process will completely overwrite the current job" & strNewLine
        strMsg += "and replace it with the selected job version."

        If MsgBox(strMsg, MsgBoxStyle.YesNo Or _
                          MsgBoxStyle.Question, "Overwrite Job?") = MsgBoxResult.No Then
            Exit Sub
        End If

        vNorm = Nothing
        ' Matching is case-insensitive on the formatted stamp, and the first match wins. In this
        ' form lstVersions is filled only from vFiles, so a non-empty list means vFiles is set.
        For Each v As Versioning.VersionFile In vFiles
            If v.VersionedStampFormatted.ToUpper = strVersionStamp.ToUpper Then
                vNorm = v.Clone()
                Exit For
            End If
        Next
        If vNorm Is Nothing Then
            '---
            strMsg = "Unable to obtain version information for this job" & strNewLine
            strMsg = strMsg & "The rollback process has not been completed" & strNewLine
            strMsg = strMsg & "[version file is null]"
            MsgBox(strMsg, MsgBoxStyle.Exclamation, "Error")
            '---
            Exit Sub
        End If

        ' A missing group stamp becomes an empty string so the Trim test below covers both Nothing
        ' and blank values. Either case stops the rollback, because the server needs the stamp.
        If vNorm.VersionGroupStamp Is Nothing Then vNorm.VersionGroupStamp = ""
        If vNorm.VersionGroupStamp.Trim = "" Then
            '---
            strMsg = "Unable to obtain version information for this job" & strNewLine
            strMsg = strMsg & "The rollback process has not been completed" & strNewLine
            strMsg = strMsg & "[version group stamp is empty]"
            MsgBox(strMsg, MsgBoxStyle.Exclamation, "Error")
            '---
            Exit Sub
        End If

        Try

            msg = New CRSimpleMessage(m_JobWorld.JobDesignFile)
            msg.UDF1 = m_JobWorld.AppDomainName
            ' UDF1 carries the application domain name as in the other requests. UDF2 carries the
            ' group stamp of the version to restore.
            msg.UDF2 = vNorm.VersionGroupStamp

            sa = New CRSendAndWaitForm(MyConnection, ServerWaitTime)

            Dim pc As New CRProcessCommand("ADMIN_ROLLBACKVERSION", CRProcessCommand.CRCommandState.NotDefined)
            pc.ObjectToProcess = msg
            sa.SendObject = pc
            sa.SendOnShowDialog = True
            ' Unlike the list and status requests, the wait window is not hidden for rollback.
            sa.HideWindow = False
            sa.ExpectedReturnCommand = "PROCESSROLLBACKVERSION"

            sa.ShowDialog()

            If sa.TimedOutFlag = False Then

                If Not (sa.ReturnObject Is Nothing) Then

                    If TypeOf sa.ReturnObject Is CRProcessCommand Then

                        ' The payload is an ArrayList of strings, and an empty list means success.
                        ' For example, two entries produce a message of two lines, each ended by a
                        ' line break. A payload of any other type shows no message at all.
                        If TypeOf DirectCast(sa.ReturnObject, CRProcessCommand).ObjectToProcess Is ArrayList Then
                            ArrayErrors = DirectCast(sa.ReturnObject, CRProcessCommand).ObjectToProcess

                            If ArrayErrors Is Nothing Then
                                '--- no errors
                                ArrayErrors = New ArrayList
                            End If

                            If ArrayErrors.Count > 0 Then
                                ' Load the ArrayList of errors to a string 
                                strMsgreturned = ""
                                For Each s As String In ArrayErrors
                                    strMsgreturned = strMsgreturned & s & strNewLine
                                Next
                                MsgBox(strMsgreturned, MsgBoxStyle.Exclamation, "Error(s)")
                            Else
                                strMsgreturned = "Rollback to " & strVersionStamp & " has been completed!"
                                MsgBox(strMsgreturned, MsgBoxStyle.Information, "Information")
                            End If
                        End If

                    End If

                End If

            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Information, "Error")

        Finally

            If Not (sa Is Nothing) Then
                sa.Reset(MyConnection, ServerWaitTime)
                sa.UnHookEvents()
                sa.Dispose()
                sa = Nothing
            End If

        End Try
        '------------------------------------------------

    End Sub

    ''' <summary>
    ''' Requests the status collection and looks up this job by name. It returns True only when that
    ''' entry exists with status Running. A timeout, an exception, a missing collection or entry, or
    ''' any other status gives False, so the rollback check goes ahead in those cases.
    ''' </summary>
    Private Function IsJobRunning() As Boolean

        Dim ShowErrors As Boolean = True
        Dim bReturned As Boolean
        Dim JS As CRAdmin.CRAdmin.CRJobStatus
        Dim JSF As CRAdmin.CRAdmin.CRJobStatusCollection
        Dim msg As CRSimpleMessage
        Dim sa As CRSendAndWaitForm = Nothing


        bReturned = False
        Try

            ' This request is keyed by the status file name rather than the design file, and it
            ' sets no UDF fields.
            msg = New CRSimpleMessage(m_JobWorld.JobStatusFileName)

            sa = New CRSendAndWaitForm(MyConnection, ServerWaitTime)

            Dim pc As New CRProcessCommand("ADMIN_REQUESTJOBSTATUSFILE", CRProcessCommand.CRCommandState.NotDefined)
            pc.ObjectToProcess = msg
            sa.SendObject = pc
            sa.SendOnShowDialog = True
            sa.HideWindow = True
            sa.ExpectedReturnCommand = "PROCESSJOBSTATUSFILE"

            sa.ShowDialog()

            If sa.TimedOutFlag = False Then

                If Not (sa.ReturnObject Is Nothing) Then

                    If TypeOf sa.ReturnObject Is CRProcessCommand Then

                        If TypeOf DirectCast(sa.ReturnObject, CRProcessCommand).ObjectToProcess Is CRAdmin.CRAdmin.CRJobStatusCollection Then
                            JSF = DirectCast(sa.ReturnObject, CRProcessCommand).ObjectToProcess

                            If Not (JSF Is Nothing) Then
                                JS = JSF.ItemData(m_JobWorld.JobName)
                                If Not (JS Is Nothing) Then
                                    '---
                                    Select Case JS.JobStatus
                                        Case CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Running
                                            '--- yes, job is running
                                            bReturned = True
                                        Case Else
                                            '--- it's some other state other
                                            '--- than Running
                                            bReturned = False
                                    End Select
                                    '---
                                End If
                            End If
                        End If

                    End If

                End If

            End If


        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Information, "Error")

        Finally

            If Not (sa Is Nothing) Then
                sa.Reset(MyConnection, ServerWaitTime)
                sa.UnHookEvents()
                sa.Dispose()
                sa = Nothing
            End If

        End Try
        '------------------------------------------------

        '--- go home
        Return bReturned
    End Function

    ''' <summary>
    ''' Asks the server to create a version and expects the updated list back. bCreated is set only
    ''' when that list arrives. The list is then rebuilt from vFiles as in FillList, which after a
    ''' failed request shows the previous list again.
    ''' </summary>
    Private Sub btnSnapshotJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSnapshotJob.Click

        Dim ShowErrors As Boolean = True
        Dim strPrefix As String
        Dim sl As SortedList
        Dim msg As CRSimpleMessage
        Dim sa As CRSendAndWaitForm = Nothing

        Dim bCreated As Boolean = False

        Try

            '--- this will force a call back to the service
            '--- to create a new version file
            '------------------------------------------------
            '-----------------------------
            msg = New CRSimpleMessage(m_JobWorld.JobDesignFile)
            msg.UDF1 = m_JobWorld.AppDomainName

            sa = New CRSendAndWaitForm(MyConnection, ServerWaitTime)

            Dim pc As New CRProcessCommand("ADMIN_CREATEVERSION", CRProcessCommand.CRCommandState.NotDefined)
            pc.ObjectToProcess = msg
            sa.SendObject = pc
            sa.SendOnShowDialog = True
            ' The wait window stays visible during version creation, as it does for rollback.
            sa.HideWindow = False
            sa.ExpectedReturnCommand = "PROCESSCREATENEWVERSION"

            sa.ShowDialog()

            If sa.TimedOutFlag = False Then

                If Not (sa.ReturnObject Is Nothing) Then

                    If TypeOf sa.ReturnObject Is CRProcessCommand Then

                        If TypeOf DirectCast(sa.ReturnObject, CRProcessCommand).ObjectToProcess Is Versioning.VersionFiles Then
                            vFiles = DirectCast(sa.ReturnObject, CRProcessCommand).ObjectToProcess
                            bCreated = True
                        End If

                    End If

                End If

            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Information, "Error")

        Finally

            If Not (sa Is Nothing) Then
                sa.Reset(MyConnection, ServerWaitTime)
                sa.UnHookEvents()
                sa.Dispose()
                sa = Nothing
            End If

        End Try
        '------------------------------------------------


        If Not (vFiles Is Nothing) Then

            '---
            '--- update the list
            '---------------------------

            '--- sort descending
            '---------------------
            sl = New SortedList(New Versioning.DescendingComparer)
            ' The ordering matches FillList. A duplicated group stamp makes Add throw here as
            ' well, and this loop is outside the Try.
            For Each vFile As Versioning.VersionFile In vFiles
                sl.Add(vFile.VersionGroupStamp, vFile.VersionedStampFormatted)
            Next
            '---------------------

            lstVersions.Items.Clear()

            For Each strPrefix In sl.Values
                lstVersions.Items.Add(strPrefix)
            Next

            If lstVersions.Items.Count > 0 Then
                lstVersions.SelectedIndex = 0
            End If

            '---------------------------

        End If

        ' The message appears only after lstVersions has been rebuilt from the returned files.
        If bCreated Then
            MsgBox("New version created!", MsgBoxStyle.Information, "Information")
        End If


    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click

        '---
        Try
            ' Help.ShowHelp needs a parent control, so a hidden form is created once and its handle
            ' forced into existence first. Any failure while opening help is ignored.
            If m_HelpForm Is Nothing Then
                Dim f As New Form()
                f.CreateControl()
                f.FormBorderStyle = FormBorderStyle.Sizable
                m_HelpForm = f
            End If
            ' The help file is expected in the application base directory and opens at the
            ' Versioning.htm topic. Later clicks reuse the same hidden parent form.
            Help.ShowHelp(m_HelpForm, HelpPath + "VISHelp.chm", HelpNavigator.Topic, "Versioning.htm")
        Catch ex As Exception
        End Try
        '---

    End Sub

End Class
