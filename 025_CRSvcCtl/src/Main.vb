' A Windows Forms panel that shows whether a server Windows service is running, starts or stops it
' along with two companion services (a scheduler and a queue service), and edits server
' configuration settings and up to five job execution locations. On Load it brings any running
' copy of the same executable to the front and exits, then reads the service status, the
' configuration file and the location list into the controls. The Configure button shows or hides
' the settings area by switching between two fixed form heights. Save checks the inputs and writes
' both files back. Each service name has a 64-bit or 32-bit form, picked from IntPtr.Size of the
' running process.
Option Explicit On 
Option Strict On

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.ServiceProcess


Partial Public Class Main

    ''' <summary>
    ''' Win32 call used by Load to restore the window of an already running instance before
    ''' activating it.
    ''' </summary>
    Public Declare Function ShowWindow Lib "user32.dll" (ByVal hwnd As IntPtr, ByVal nCmdShow As Integer) As Integer

    ''' <summary>
    ''' Indices into the image list of lblStartStop: an Up/Dn pair for the start image and for the
    ''' stop image, drawn released or pressed; the Dn values exist only between MouseDown and
    ''' MouseUp.
    ''' </summary>
    Private Const STARTUP As Integer = 0
    Private Const STARTDN As Integer = 1
    Private Const STOPUP As Integer = 2
    Private Const STOPDN As Integer = 3

    ''' <summary>
    ''' Indices used for lblRunningStatus, the running-state indicator, which shares the index space
    ''' with the four values above.
    ''' </summary>
    Private Const RUNNING As Integer = 4
    Private Const STOPPED As Integer = 5
    ''' <summary>
    ''' Fixed form width and the two form heights; SHEIGHTUP is the collapsed view and sHEIGHTDN
    ''' shows the settings area, and btnConfigure_Click_1 compares Me.Height against them exactly.
    ''' </summary>
    Private Const SWIDTH As Integer = 515
    Private Const SHEIGHTUP As Integer = 196
    Private Const sHEIGHTDN As Integer = 632

    ''' <summary>
    ''' Builds the designer controls first, since BackgroundPanel must exist before its image is
    ''' assigned.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' A trailing backslash is added only when missing, so file names can be appended directly.
        Dim sBasePath As String
        sBasePath = System.AppDomain.CurrentDomain.BaseDirectory
        If sBasePath.Chars(sBasePath.Length - 1) <> "\" Then
            sBasePath &= "\"
        End If
        ' The background images must sit beside the executable; opening them throws here if they
        ' are missing. They are read through a file stream, which also takes the backslash path
        ' under Mono.
        If IntPtr.Size = 8 Then
            ' The stream opened here is never closed; Image.FromStream needs the stream to stay
            ' open for as long as the image is in use.
            BackgroundPanel.BackgroundImage = Image.FromStream(File.OpenRead(sBasePath & "ESBackground64.jpg"))
        Else
            BackgroundPanel.BackgroundImage = Image.FromStream(File.OpenRead(sBasePath & "ESBackground32.jpg"))
        End If

    End Sub

#Region "Declarations"
    ''' <summary>
    ''' Folder of the help file, set during Load to the executable's folder with a trailing
    ''' backslash.
    ''' </summary>
    Private HelpPath As String
#End Region


#Region " Form factions "
    ''' <summary>
    ''' Order matters here: the single-instance check runs first so a second copy exits before
    ''' touching files, then the status, configuration, locations and help file are loaded, each
    ''' step in its own Try so one failure does not stop the rest.
    ''' </summary>
    Private Sub Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sFile As String
        Dim iPort As Integer
        Dim loc As CRAdmin.CRAdmin.JobExecutionLocation
        Dim locs As CRAdmin.CRAdmin.JobExecutionLocationFunctions
        Dim oInit As CRServerInit.CR.CRServerInitFile = Nothing
        Dim oPrevInstance As System.Diagnostics.Process
        Dim sBasePath As String

        sFile = ""
        locs = Nothing
        iPort = 0
        sBasePath = System.AppDomain.CurrentDomain.BaseDirectory
        If sBasePath.Chars(sBasePath.Length - 1) <> "\" Then
            sBasePath &= "\"
        End If
        ' If another process runs the same executable, that copy's window is restored and
        ' activated, and this copy quits; any failure in this check just lets startup carry on.
        Try
            oPrevInstance = Nothing
            oPrevInstance = PrevInstance()
            If Not (oPrevInstance Is Nothing) Then
                ShowWindow(oPrevInstance.MainWindowHandle, 1) 'SW_SHOWNORMAL taken from winuser.h'
                AppActivate(oPrevInstance.Id)
                Application.Exit()
                Exit Sub
            End If
        Catch ex As Exception
            'keep going
        End Try

        ' The form always opens collapsed, with the button arrow matching that state.
        Me.Width = SWIDTH
        Me.Height = SHEIGHTUP
        btnConfigure.Text = "Configure  >>"
        ' Any error is dropped here; CheckServiceStatus already shows its own message box.
        Try
            CheckServiceStatus()
        Catch ex As Exception

        End Try
        Try
            sFile = ""
            ' The raw file text is read only to test which elements exist. When the file is
            ' missing, ReadTextFile returns "No output found", which contains none of the tags
            ' searched for below, so all three defaults get written.
            sFile = ReadTextFile(sBasePath & "BlueSkyConfig.xml")
            If sFile Is Nothing Then
                sFile = ""
            End If
            ' The parsed settings come from ReadConfigfile, which is a separate read from the text
            ' loaded above.
            oInit = New CRServerInit.CR.CRServerInitFile
            oInit.ReadConfigfile()
            If Not (oInit.ConfigSettings Is Nothing) Then
                txtCachePath.Text = oInit.ConfigSettings.CacheDirectory
                txtPort.Text = oInit.ConfigSettings.DefaultPort
                txtServerTimeout.Text = CStr(oInit.ConfigSettings.ServerTimeout)
                ' Each element missing from the text gets its default (versioning on, 10 versions,
                ' 10 concurrent reports) and the file is rewritten at once, so older files gain
                ' the new elements on first start.
                If InStr(sFile, "<UseVersioning>") = 0 Then
                    oInit.ConfigSettings.UseVersioning = True
                    oInit.WriteConfigFile()
                End If
                If InStr(sFile, "<KeepXNumberOfVersions>") = 0 Then
                    oInit.ConfigSettings.KeepXNumberOfVersions = 10
                    oInit.WriteConfigFile()
                End If
                If InStr(sFile, "<NumberOfConcurrentRunningReports>") = 0 Then
                    oInit.ConfigSettings.NumberOfConcurrentRunningReports = 10
                    oInit.WriteConfigFile()
                End If
                ' These controls are filled after the defaults are applied, so they show the
                ' written values.
                chkUseVersioning.Checked = oInit.ConfigSettings.UseVersioning
                txtKeepXNumberOfVersions.Text = oInit.ConfigSettings.KeepXNumberOfVersions.ToString
                udNumOfWorkbooks.Value = oInit.ConfigSettings.NumberOfConcurrentRunningReports
            End If
        Catch ex As Exception
            MsgBox(ex.Message() & vbCrLf _
                    & "Reading Configuration File", MsgBoxStyle.Exclamation, "Error")
        Finally
            If Not (oInit Is Nothing) Then
                oInit.Cleanup()
                oInit = Nothing
            End If
        End Try
        Try
            ' Fills up to five location boxes, in collection order; entries past the fifth are not
            ' shown, and a Nothing entry leaves its box empty.
            locs = New CRAdmin.CRAdmin.JobExecutionLocationFunctions
            locs.LoadLocations()
            If Not (locs.Locations Is Nothing) Then
                If locs.Locations.Count >= 1 Then
                    loc = locs.Locations.Item(0)
                    If Not (loc Is Nothing) Then
                        txtLoc1.Text = loc.Location
                    End If
                End If
                If locs.Locations.Count >= 2 Then
                    loc = locs.Locations.Item(1)
                    If Not (loc Is Nothing) Then
                        txtLoc2.Text = loc.Location
                    End If
                End If
                If locs.Locations.Count >= 3 Then
                    loc = locs.Locations.Item(2)
                    If Not (loc Is Nothing) Then
                        txtLoc3.Text = loc.Location
                    End If
                End If
                If locs.Locations.Count >= 4 Then
                    loc = locs.Locations.Item(3)
                    If Not (loc Is Nothing) Then
                        txtLoc4.Text = loc.Location
                    End If
                End If
                If locs.Locations.Count >= 5 Then
                    loc = locs.Locations.Item(4)
                    If Not (loc Is Nothing) Then
                        txtLoc5.Text = loc.Location
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message() & vbCrLf _
                    & "Reading Locations Information", MsgBoxStyle.Exclamation, "Error")
        Finally
            If Not (locs Is Nothing) Then
                locs.Cleanup()
            End If
            locs = Nothing
        End Try
        Try
            ' The help file is expected in the executable's folder; errors here are ignored, so
            ' the form still works without help.
            HelpPath = System.AppDomain.CurrentDomain.BaseDirectory
            If HelpPath.Chars(HelpPath.Length - 1) <> "\" Then
                HelpPath &= "\"
            End If
            Me.HelpProvider1.HelpNamespace = HelpPath & "VISHelp.chm"
        Catch ex As Exception

        End Try
        ' Starting and stopping goes through lblStartStop; this button stays hidden.
        btnStartStop.Visible = False

    End Sub

    ''' <summary>
    ''' Finds another process whose main module path equals this one's, returning the first match,
    ''' or Nothing if there is none.
    ''' </summary>
    Public Function PrevInstance() As Process
        Dim oProcess As Process = System.Diagnostics.Process.GetCurrentProcess() ' The current process
        Dim p As Process = Nothing
        Try
            ' Retrieve a collection of running processes
            For Each p1 As Process In System.Diagnostics.Process.GetProcesses()
                Try
                    ' The per-process Try skips processes whose modules cannot be read, such as
                    ' system processes or ones of other bitness, without ending the search.
                    If p1.Id <> oProcess.Id Then  ' Don't check the current process
                        ' Compare the module file name with the current process
                        If Not (p1.MainModule Is Nothing) Then
                            If Not (p1.MainModule.FileName Is Nothing) Then
                                ' Paths are compared with plain string equality, so the same
                                ' program started from another folder does not count as a previous
                                ' instance.
                                If p1.MainModule.FileName() = oProcess.MainModule.FileName() Then
                                    ' Previous instance found
                                    Return p1
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception
                    'keep going - there are a lot of 
                    'processes that can't be queried
                End Try
            Next
        Catch ex As Exception
            'there's nothing we can do here anyway
        End Try
        Return p
    End Function

    ''' <summary>
    ''' Sets the two labels from the server service's status. Only Stopped shows the start image;
    ''' any other state, such as StartPending, StopPending or Paused, shows the stop image and the
    ''' running indicator.
    ''' </summary>
    Private Sub CheckServiceStatus()
        Dim oSvr As ServiceController = Nothing
        Dim sService As String = ""
        Try
            If IntPtr.Size = 8 Then
                sService = "BlueSky Integration Studio - Server 64-bit"
            Else
                sService = "BlueSky Integration Studio - Server 32-bit"
            End If
            oSvr = New ServiceController(sService)
            If Not (oSvr Is Nothing) Then
                ' Reading Status throws if no service of that name is installed; the Catch then
                ' shows the message and the labels keep their images.
                If oSvr.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                    lblStartStop.ImageIndex = STARTUP
                    lblRunningStatus.ImageIndex = STOPPED
                Else
                    lblStartStop.ImageIndex = STOPUP
                    lblRunningStatus.ImageIndex = RUNNING
                End If
                oSvr.Close()
                oSvr = Nothing
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        Finally
            If Not (oSvr Is Nothing) Then
                oSvr.Close()
                oSvr = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Asks the server service to start, then the scheduler and the queue service, in that order.
    ''' </summary>
    Private Sub StartService()
        Dim oSvr As ServiceController = Nothing
        Dim sService As String = ""
        Try
            If IntPtr.Size = 8 Then
                sService = "BlueSky Integration Studio - Server 64-bit"
            Else
                sService = "BlueSky Integration Studio - Server 32-bit"

            End If
            oSvr = New ServiceController(sService)
            If Not (oSvr Is Nothing) Then
                ' A start is skipped when the service is already Running or StartPending, since
                ' Start on a running service throws.
                If (Not (oSvr.Status = ServiceProcess.ServiceControllerStatus.Running)) And (Not (oSvr.Status = ServiceProcess.ServiceControllerStatus.StartPending)) Then
                    ' Start only sends the request and does not wait, so the labels switch to
                    ' stop/running before the service has actually started.
                    oSvr.Start()
                    lblStartStop.ImageIndex = STOPUP
                    lblRunningStatus.ImageIndex = RUNNING
                End If
                oSvr.Close()
                oSvr = Nothing
            End If

            ' The two companion services are started even when the server was already running.
            ' Each catches its own errors and shows its own box, so their failures never reach
            ' this method's Catch. A failure in the server block does skip both.
            StartSchedulerService()
            StartQueueService()
        Catch ex As Exception
            ' Detection relies on the English exception text; any other wording, including
            ' localized messages, falls through to the full ProcessException report.
            If InStr(ex.Message, "Access is denied") > 0 Then
                MsgBox("Access denied. Please run this application as administrator [StartServices]", MsgBoxStyle.Exclamation, "Error")
            Else
                MsgBox(ProcessException(ex, "StartServices"), MsgBoxStyle.Exclamation, "Error")

            End If
        Finally
            If Not (oSvr Is Nothing) Then
                oSvr.Close()
                oSvr = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors StartService: stops the server service, then the scheduler and the queue service,
    ''' skipping any that are already Stopped or StopPending.
    ''' </summary>
    Private Sub StopService()
        Dim oSvr As ServiceController = Nothing
        Dim sService As String = ""
        Try
            If IntPtr.Size = 8 Then
                sService = "BlueSky Integration Studio - Server 64-bit"
            Else
                sService = "BlueSky Integration Studio - Server 32-bit"

            End If
            oSvr = New ServiceController(sService)
            If Not (oSvr Is Nothing) Then
                ' Stop does not wait either, so the labels show stopped/start while the service
                ' may still be shutting down.
                If (Not (oSvr.Status = ServiceProcess.ServiceControllerStatus.Stopped)) And (Not (oSvr.Status = ServiceProcess.ServiceControllerStatus.StopPending)) Then
                    oSvr.Stop()
                    lblStartStop.ImageIndex = STARTUP
                    lblRunningStatus.ImageIndex = STOPPED
                End If
                oSvr.Close()
                oSvr = Nothing
            End If

            ' As in StartService, the companions are stopped even if the server was already
            ' stopped, and their errors are reported by their own message boxes.
            StopSchedulerService()
            StopQueueService()
        Catch ex As Exception
            If InStr(ex.Message, "Access is denied") > 0 Then
                MsgBox("Access denied. Please run this application as administrator [StopServices]", MsgBoxStyle.Exclamation, "Error")
            Else
                MsgBox(ProcessException(ex, "StopServices"), MsgBoxStyle.Exclamation, "Error")

            End If
        Finally
            If Not (oSvr Is Nothing) Then
                oSvr.Close()
                oSvr = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Starts the scheduler service unless it is Running or StartPending; errors appear in a plain
    ''' message box with a stack trace and are not passed to the caller.
    ''' </summary>
    Private Sub StartSchedulerService()
        Dim oSvr As ServiceController = Nothing
        Dim sService As String = ""
        Dim sErr As String
        Try
            If IntPtr.Size = 8 Then
                sService = "BlueSky Integration Studio - Scheduler 64-bit"
            Else
                sService = "BlueSky Integration Studio - Scheduler 32-bit"
            End If
            oSvr = New ServiceController(sService)
            If Not (oSvr Is Nothing) Then
                If (Not (oSvr.Status = ServiceProcess.ServiceControllerStatus.Running)) And (Not (oSvr.Status = ServiceProcess.ServiceControllerStatus.StartPending)) Then
                    oSvr.Start()
                End If
                oSvr.Close()
                oSvr = Nothing
            End If
        Catch ex As Exception
            sErr = ProcessException(ex, "StartSchedulerService")
            MsgBox(sErr)
        Finally
            If Not (oSvr Is Nothing) Then
                oSvr.Close()
                oSvr = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Stops the scheduler service unless it is Stopped or StopPending, handling errors the same
    ''' way as StartSchedulerService.
    ''' </summary>
    Private Sub StopSchedulerService()
        Dim oSvr As ServiceController = Nothing
        Dim sService As String = ""
        Dim sErr As String
        Try
            If IntPtr.Size = 8 Then
                sService = "BlueSky Integration Studio - Scheduler 64-bit"
            Else
                sService = "BlueSky Integration Studio - Scheduler 32-bit"
            End If
            oSvr = New ServiceController(sService)
            If Not (oSvr Is Nothing) Then
                If (Not (oSvr.Status = ServiceProcess.ServiceControllerStatus.Stopped)) And (Not (oSvr.Status = ServiceProcess.ServiceControllerStatus.StopPending)) Then
                    oSvr.Stop()
                End If
                oSvr.Close()
                oSvr = Nothing
            End If
        Catch ex As Exception
            sErr = ProcessException(ex, "StopSchedulerService")
            MsgBox(sErr)
        Finally
            If Not (oSvr Is Nothing) Then
                oSvr.Close()
                oSvr = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Starts the queue service under the same rules as the scheduler.
    ''' </summary>
    Private Sub StartQueueService()
        Dim oSvr As ServiceController = Nothing
        Dim sService As String = ""
        Dim sErr As String
        Try
            If IntPtr.Size = 8 Then
                sService = "BlueSky Queue Mgmt 64-bit"
            Else
                sService = "BlueSky Queue Mgmt 32-bit"
            End If
            oSvr = New ServiceController(sService)
            If Not (oSvr Is Nothing) Then
                If (Not (oSvr.Status = ServiceProcess.ServiceControllerStatus.Running)) And (Not (oSvr.Status = ServiceProcess.ServiceControllerStatus.StartPending)) Then
                    oSvr.Start()
                End If
                oSvr.Close()
                oSvr = Nothing
            End If
        Catch ex As Exception
            sErr = ProcessException(ex, "StartQueueService")
            MsgBox(sErr)
        Finally
            If Not (oSvr Is Nothing) Then
                oSvr.Close()
                oSvr = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Stops the queue service under the same rules as the scheduler.
    ''' </summary>
    Private Sub StopQueueService()
        Dim oSvr As ServiceController = Nothing
        Dim sService As String = ""
        Dim sErr As String
        Try
            If IntPtr.Size = 8 Then
                sService = "BlueSky Queue Mgmt 64-bit"
            Else
                sService = "BlueSky Queue Mgmt 32-bit"
            End If
            oSvr = New ServiceController(sService)
            If Not (oSvr Is Nothing) Then
                If (Not (oSvr.Status = ServiceProcess.ServiceControllerStatus.Stopped)) And (Not (oSvr.Status = ServiceProcess.ServiceControllerStatus.StopPending)) Then
                    oSvr.Stop()
                End If
                oSvr.Close()
                oSvr = Nothing
            End If
        Catch ex As Exception
            sErr = ProcessException(ex, "StopQueueService")
            MsgBox(sErr)
        Finally
            If Not (oSvr Is Nothing) Then
                oSvr.Close()
                oSvr = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when every character of p is a Unicode number character. Char.IsNumber also
    ''' accepts non-ASCII digits and number symbols, and an empty string returns True because the
    ''' loop never runs.
    ''' </summary>
    Private Function IsNumericValue(ByVal p As String) As Boolean
        Dim c As Char
        Dim bReturn As Boolean
        Try
            bReturn = True
            ' Signs, spaces and decimal points all fail, so "-5", " 80" and "1.5" return False.
            For Each c In p
                If Not (Char.IsNumber(c)) Then
                    bReturn = False
                    Exit For
                End If
            Next
        Catch ex As Exception
            ' Any exception counts as numeric, leaving the later CInt call in the caller to reject
            ' bad input.
            bReturn = True ' just let it go at this point
        End Try
        Return bReturn
    End Function

    ''' <summary>
    ''' Returns the whole file as text, or "No output found" when the file does not exist, or the
    ''' ProcessException text when reading fails. Callers cannot tell these messages from file
    ''' contents.
    ''' </summary>
    Public Function ReadTextFile(ByVal sFile As String) As String
        Dim oFS As System.IO.FileStream = Nothing
        Dim oSR As System.IO.StreamReader = Nothing
        Dim sReturn As String = ""

        sReturn = ""
        ' The existence check comes before opening, so a missing file gives the fixed message and
        ' never reaches the Catch.
        If Not System.IO.File.Exists(sFile) Then
            Return "No output found"
        End If

        Try
            oFS = New System.IO.FileStream(sFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            oSR = New System.IO.StreamReader(oFS)
            sReturn = oSR.ReadToEnd

        Catch ex As Exception
            ' The error report becomes the return value, so a read failure looks to Main_Load like
            ' a file lacking every tag.
            sReturn = ProcessException(ex, "Read Text File")

        Finally
            ' The reader is closed before the stream beneath it; the second Close is then a
            ' harmless repeat.
            If Not (oSR Is Nothing) Then
                oSR.Close()
                oSR = Nothing
            End If
            If Not (oFS Is Nothing) Then
                oFS.Close()
                oFS = Nothing
            End If

        End Try

        Return (sReturn)

    End Function

    ''' <summary>
    ''' Builds one message from an exception. For Ex.Message "Bad" with no inner exception and udf
    ''' "Save", the result is "Bad", CRLF, "Save", two CRLFs, then the stack trace. A Nothing
    ''' exception returns "".
    ''' </summary>
    Private Function ProcessException(ByVal Ex As Exception, ByVal udf As String) As String
        Dim sReturn As String = ""
        Dim sCrLf As String = vbCrLf
        If Not (Ex Is Nothing) Then
            sReturn = Ex.Message()
            If Not (Ex.InnerException Is Nothing) Then
                ' Only the first level of InnerException is added; deeper causes are left out.
                sReturn = sReturn & sCrLf & " [" & Ex.InnerException.Message() & "]"
            End If
            If Not (udf Is Nothing) Then
                sReturn = sReturn & sCrLf & udf
            End If
            If Not (Ex.StackTrace Is Nothing) Then
                ' The blank line keeps the stack trace apart from the summary in the message box.
                sReturn = sReturn & sCrLf & sCrLf & Ex.StackTrace
            End If
        End If
        Return sReturn
    End Function

    ''' <summary>
    ''' Toggles the settings area. Any height other than the two constants, as after the user
    ''' resizes the form, collapses it back to SHEIGHTUP.
    ''' </summary>
    Private Sub btnConfigure_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigure.Click
        If Me.Height = SHEIGHTUP Then
            Me.Width = SWIDTH
            Me.Height = sHEIGHTDN
            btnConfigure.Text = "Configure  <<"
        ElseIf Me.Height = sHEIGHTDN Then
            Me.Width = SWIDTH
            Me.Height = SHEIGHTUP
            btnConfigure.Text = "Configure  >>"
        Else
            ' The fallback matches the collapsed branch, so a later click always expands again.
            Me.Width = SWIDTH
            Me.Height = SHEIGHTUP
            btnConfigure.Text = "Configure  >>"
        End If
    End Sub

    ''' <summary>
    ''' Checks the inputs in order: port, timeout, version count, cache path. The first failure
    ''' shows a message and returns before anything is written. Then it writes the configuration
    ''' file and after that the locations file.
    ''' </summary>
    Private Sub btnSave_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim iTmp As Integer
        Dim oSvr As CRAdmin.CRAdmin.JobExecutionLocationFunctions = Nothing
        Dim oInit As CRServerInit.CR.CRServerInitFile = Nothing
        Try
            ' CInt runs before the digit check, so text such as "abc" throws and is reported by
            ' the outer Catch with "Save", while "80.4" rounds to 80 and is then refused by
            ' IsNumericValue. Valid ports run from 1025 to 65535: "1024" is refused and "1025" is
            ' accepted.
            iTmp = CInt(txtPort.Text)
            If iTmp <= 1024 Or iTmp > 65535 Or Not (Me.IsNumericValue(txtPort.Text)) Then
                MsgBox("Invalid Port Number: Port must be between 1025 and 65535. Data not saved.", MsgBoxStyle.Exclamation, "Error")
                Exit Sub
            End If

            iTmp = CInt(txtServerTimeout.Text)
            ' "29" is refused and the box is reset to "30", the lowest accepted value; there is no
            ' upper limit.
            If iTmp < 30 Or Not (Me.IsNumericValue(txtServerTimeout.Text)) Then
                MsgBox("Server timeout cannot be less than 30 seconds. Data not saved.", MsgBoxStyle.Exclamation, "Error")
                txtServerTimeout.Text = "30"
                Exit Sub
            End If

            ' Here the digit check runs before CInt, so non-digit text resets the box to "10"
            ' instead of throwing.
            If Not (Me.IsNumericValue(txtKeepXNumberOfVersions.Text)) Then
                MsgBox("Number of versions to keep must be a valid number. Data not saved.", MsgBoxStyle.Exclamation, "Error")
                txtKeepXNumberOfVersions.Text = "10"
                Exit Sub
            End If
            iTmp = CInt(txtKeepXNumberOfVersions.Text)
            ' Accepts 1 to 100: "0" and "101" are refused, though an empty box passes the digit
            ' check and then fails in CInt.
            If iTmp <= 0 Or iTmp > 100 Then
                'not a valid number
                MsgBox("Number of versions to keep must be between 1 and 100. Data not saved.", MsgBoxStyle.Exclamation, "Error")
                Exit Sub
            End If

            ' Chars(Length - 1) on an empty path throws, which reaches the outer Catch, so nothing
            ' is saved.
            If txtCachePath.Text.Chars(txtCachePath.Text.Length - 1) <> "\" Then
                txtCachePath.Text = txtCachePath.Text & "\"
            End If
            ' Saving continues even if the user answers No, so a path that does not exist can
            ' still be written.
            If System.IO.Directory.Exists(txtCachePath.Text.Trim) = False Then
                If MsgBox("The specified Cache Path does not exist. Create it?", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, "Create Path?") = MsgBoxResult.Yes Then
                    Try
                        System.IO.Directory.CreateDirectory(txtCachePath.Text.Trim)
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
                        Exit Sub
                    End Try
                End If
            End If

            ' The settings are built fresh from the controls, not read from the file first, so
            ' only the six fields set below come from this form.
            oInit = New CRServerInit.CR.CRServerInitFile
            oInit.ConfigSettings.CacheDirectory = txtCachePath.Text.Trim
            oInit.ConfigSettings.DefaultPort = txtPort.Text.Trim
            oInit.ConfigSettings.ServerTimeout = CInt(txtServerTimeout.Text.Trim)
            oInit.ConfigSettings.UseVersioning = chkUseVersioning.Checked
            oInit.ConfigSettings.KeepXNumberOfVersions = CInt(txtKeepXNumberOfVersions.Text)
            oInit.ConfigSettings.NumberOfConcurrentRunningReports = Convert.ToInt32(udNumOfWorkbooks.Value)
            oInit.WriteConfigFile()

            Try
                'since we are here, also save locations that are set...
                oSvr = New CRAdmin.CRAdmin.JobExecutionLocationFunctions
                ' A new empty collection replaces the stored list, so clearing a box removes that
                ' location when the file is written.
                oSvr.Locations = New CRAdmin.CRAdmin.JobExecutionLocations

                ' Each name follows its box number, not its position, so with only boxes 1 and 3
                ' filled, the entries are "Loc 1" and "Loc 3".
                If txtLoc1.Text.Trim <> "" Then
                    If txtLoc1.Text.Chars(txtLoc1.Text.Length - 1) <> "\" Then
                        txtLoc1.Text = txtLoc1.Text & "\"
                    End If
                    oSvr.Locations.Add(New CRAdmin.CRAdmin.JobExecutionLocation(txtLoc1.Text, "Loc 1"))
                End If
                If txtLoc2.Text.Trim <> "" Then
                    If txtLoc2.Text.Chars(txtLoc2.Text.Length - 1) <> "\" Then
                        txtLoc2.Text = txtLoc2.Text & "\"
                    End If
                    oSvr.Locations.Add(New CRAdmin.CRAdmin.JobExecutionLocation(txtLoc2.Text, "Loc 2"))
                End If
                If txtLoc3.Text.Trim <> "" Then
                    If txtLoc3.Text.Chars(txtLoc3.Text.Length - 1) <> "\" Then
                        txtLoc3.Text = txtLoc3.Text & "\"
                    End If
                    oSvr.Locations.Add(New CRAdmin.CRAdmin.JobExecutionLocation(txtLoc3.Text, "Loc 3"))
                End If
                If txtLoc4.Text.Trim <> "" Then
                    If txtLoc4.Text.Chars(txtLoc4.Text.Length - 1) <> "\" Then
                        txtLoc4.Text = txtLoc4.Text & "\"
                    End If
                    oSvr.Locations.Add(New CRAdmin.CRAdmin.JobExecutionLocation(txtLoc4.Text, "Loc 4"))
                End If
                If txtLoc5.Text.Trim <> "" Then
                    If txtLoc5.Text.Chars(txtLoc5.Text.Length - 1) <> "\" Then
                        txtLoc5.Text = txtLoc5.Text & "\"
                    End If
                    oSvr.Locations.Add(New CRAdmin.CRAdmin.JobExecutionLocation(txtLoc5.Text, "Loc 5"))
                End If
                ' This file is written after the configuration file, so a failure here leaves the
                ' new configuration saved.
                oSvr.WriteLocationsFile()

            Catch ex As Exception
                ' A failure writing locations is reported here and does not reach the outer Catch.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")

            Finally
                If Not (oSvr Is Nothing) Then
                    oSvr.Cleanup()
                End If
                oSvr = Nothing
            End Try

        Catch ex As Exception
            MsgBox(ProcessException(ex, "Save"), MsgBoxStyle.Exclamation, "Error")
        Finally
            If Not (oInit Is Nothing) Then
                oInit.Cleanup()
                oInit = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The text flips whether or not the service call succeeded. Load hides this button, so it only
    ''' works if shown elsewhere.
    ''' </summary>
    Private Sub btnStartStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartStop.Click
        If btnStartStop.Text = "Start" Then
            StartService()
            btnStartStop.Text = "Stop"
        ElseIf btnStartStop.Text = "Stop" Then
            StopService()
            btnStartStop.Text = "Start"
        End If
    End Sub

    ''' <summary>
    ''' Puts the chosen folder into the cache path box with a trailing backslash, the same form Save
    ''' produces. An empty ReturnPath makes Chars(-1) throw, which the Catch reports.
    ''' </summary>
    Private Sub btnDir_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDir.Click
        Try
            Dim frmDirBrowse As CRDirBrowser
            frmDirBrowse = New CRDirBrowser
            frmDirBrowse.Description = "Select a directory..."
            If frmDirBrowse.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtCachePath.Text = frmDirBrowse.ReturnPath
                If txtCachePath.Text.Chars(txtCachePath.Text.Length - 1) <> "\" Then
                    txtCachePath.Text = txtCachePath.Text & "\"
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Shows the pressed image of whichever action the label currently offers; the status images
    ''' are left as they are.
    ''' </summary>
    Private Sub lblStartStop_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblStartStop.MouseDown
        Select Case lblStartStop.ImageIndex
            Case STARTUP
                lblStartStop.ImageIndex = STARTDN
            Case STOPUP
                lblStartStop.ImageIndex = STOPDN
        End Select
    End Sub

    ''' <summary>
    ''' Restores the released image, so by the time Click fires the index is normally back at
    ''' STARTUP or STOPUP.
    ''' </summary>
    Private Sub lblStartStop_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblStartStop.MouseUp
        Select Case lblStartStop.ImageIndex
            Case STARTDN
                lblStartStop.ImageIndex = STARTUP
            Case STOPDN
                lblStartStop.ImageIndex = STOPUP
        End Select
    End Sub

    ''' <summary>
    ''' The action follows the image shown, so the label works as a toggle; the Dn cases cover a
    ''' Click that arrives while the pressed image is still set.
    ''' </summary>
    Private Sub lblStartStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblStartStop.Click
        Select Case lblStartStop.ImageIndex
            Case STARTUP, STARTDN
                StartService()

            Case STOPUP, STOPDN
                StopService()

        End Select
    End Sub

    ''' <summary>
    ''' Same folder browse as the cache path, for location box 1; the trailing backslash matches the
    ''' form Save writes. The four handlers below do the same for boxes 2 to 5.
    ''' </summary>
    Private Sub btnLoc1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoc1.Click
        Try
            Dim frmDirBrowse As CRDirBrowser
            frmDirBrowse = New CRDirBrowser
            frmDirBrowse.Description = "Select a directory..."
            If frmDirBrowse.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtLoc1.Text = frmDirBrowse.ReturnPath
                If txtLoc1.Text.Chars(txtLoc1.Text.Length - 1) <> "\" Then
                    txtLoc1.Text = txtLoc1.Text & "\"
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub btnLoc2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoc2.Click
        Try
            Dim frmDirBrowse As CRDirBrowser
            frmDirBrowse = New CRDirBrowser
            frmDirBrowse.Description = "Select a directory..."
            If frmDirBrowse.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtLoc2.Text = frmDirBrowse.ReturnPath
                If txtLoc2.Text.Chars(txtLoc2.Text.Length - 1) <> "\" Then
                    txtLoc2.Text = txtLoc2.Text & "\"
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub btnLoc3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoc3.Click
        Try
            Dim frmDirBrowse As CRDirBrowser
            frmDirBrowse = New CRDirBrowser
            frmDirBrowse.Description = "Select a directory..."
            If frmDirBrowse.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtLoc3.Text = frmDirBrowse.ReturnPath
                If txtLoc3.Text.Chars(txtLoc3.Text.Length - 1) <> "\" Then
                    txtLoc3.Text = txtLoc3.Text & "\"
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub btnLoc4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoc4.Click
        Try
            Dim frmDirBrowse As CRDirBrowser
            frmDirBrowse = New CRDirBrowser
            frmDirBrowse.Description = "Select a directory..."
            If frmDirBrowse.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtLoc4.Text = frmDirBrowse.ReturnPath
                If txtLoc4.Text.Chars(txtLoc4.Text.Length - 1) <> "\" Then
                    txtLoc4.Text = txtLoc4.Text & "\"
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub btnLoc5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoc5.Click
        Try
            Dim frmDirBrowse As CRDirBrowser
            frmDirBrowse = New CRDirBrowser
            frmDirBrowse.Description = "Select a directory..."
            If frmDirBrowse.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtLoc5.Text = frmDirBrowse.ReturnPath
                If txtLoc5.Text.Chars(txtLoc5.Text.Length - 1) <> "\" Then
                    txtLoc5.Text = txtLoc5.Text & "\"
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

#End Region


End Class
