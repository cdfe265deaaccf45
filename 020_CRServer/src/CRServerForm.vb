' A Windows Forms window that lives in the system tray, starts and stops a listener serving a
' CRServer, and edits the server's config file. Load refuses to run a second copy, fills the text
' boxes from the config, prepares the Temp and cache folders, and may arm a one-shot timer that
' starts the server. The run and stop labels, the tray menu and the timer all go through
' StartServer and StopServer, which call StartService and StopService. A non-Nothing MyListener is
' the shared sign that the server is up. Closing only hides the window unless ExitApp or the
' shutdown flag is set, so only btnClose, a second launch or a system shutdown ends the process.
Imports System.ComponentModel
Imports System.Threading

Imports PelreTo.PririRia
Imports CRServerInit.CR

Public Class CRServerForm

    Private WithEvents MyCRServer As CRKernel.CRServerObjects.CRServer
    Private m_ActiveConnections As Integer
    ''' <summary>
    ''' Non-Nothing only between a successful StartService and the next StopService; StartServer and
    ''' mnuStartStop read it to learn whether starting worked.
    ''' </summary>
    Public MyListener As SmartListener

    Public m_OutputFlag As Boolean 'Determines if debug output is needed.


    ''' <summary>
    ''' Image indices for the two labels: lblRun moves between STARTUP, STARTDN and RUNNING, and
    ''' lblStop between STOPUP, STOPDN and STOPPED. StartServer and StopServer compare against
    ''' RUNNING and STOPPED to ignore repeated requests.
    ''' </summary>
    Private Const STARTUP = 0
    Private Const STARTDN = 1
    Private Const STOPUP = 2
    Private Const STOPDN = 3
    Private Const RUNNING = 4
    Private Const STOPPED = 5
    ''' <summary>
    ''' While False, a close request only hides the form. btnClose and the previous-instance branch
    ''' in Load set it True, so the close goes through and the service is stopped.
    ''' </summary>
    Private ExitApp As Boolean
    Private HelpPath As String

    ''' <summary>
    ''' Win32 ShowWindow; Load passes 1 (SW_SHOWNORMAL) to restore the other instance's window
    ''' before activating it.
    ''' </summary>
    Public Declare Function ShowWindow Lib "user32.dll" Alias "ShowWindow" (ByVal hwnd As System.IntPtr, ByVal nCmdShow As Integer) As Integer

    <STAThread()> _
    Public Shared Sub Main()
        ' Runs the message loop on the form's default instance until that form really closes.
        System.Windows.Forms.Application.Run(CRServerForm)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Dim img As String
        img = System.AppDomain.CurrentDomain.BaseDirectory
        ' Appends the separator so that "C:\App" becomes "C:\App\" before the image file name is
        ' joined on.
        If img.Chars(img.Length - 1) <> "\" Then
            img = img + "\"
        End If

        ' IntPtr.Size is 8 only in a 64-bit process, which picks the matching background image. It is read through a
        ' file stream, which takes the backslash path under Mono (GDI+ opens no such path itself).
        If IntPtr.Size = 8 Then
            PictureBox1.Image = Image.FromStream(System.IO.File.OpenRead(img & "PSBackground64.jpg"))
        Else
            PictureBox1.Image = Image.FromStream(System.IO.File.OpenRead(img & "PSBackground32.jpg"))
        End If
    End Sub

    Public Property ActiveConnections() As Integer
        Get
            Return m_ActiveConnections
        End Get
        Set(ByVal Value As Integer)
            m_ActiveConnections = Value
        End Set
    End Property

    Private Sub CRPeerServer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Version 1.1 - Verify application does not already exist

        Dim err As System.Exception
        Dim strCache As String
        Dim objCacheServer As PelreTo.PririRia.CRServerDirectoryInfo
        Dim objInit As CRServerInitFile = Nothing
        Dim prevProc As System.Diagnostics.Process
        Dim oFile As System.IO.FileInfo
        Dim strPath As String
        Dim strTemp As String
        Dim m_autostart As Boolean
        Dim useVersioning As Boolean


        Try
            ExitApp = False

            Try
                ' Check for a previous instance in which case activate it
                ' note this small code would not work in VB6 since 
                ' it does not accept cross thread calls

                prevProc = Nothing

                ' Checks for another process from the same executable; if one is found, this copy
                ' brings that window forward and quits.
                prevProc = Me.PrevInstance()

                If Not prevProc Is Nothing Then
                    ShowWindow(prevProc.MainWindowHandle, 1)
                    AppActivate(prevProc.Id)
                    ExitApp = True
                    ' Application.Exit raises Closing with ExitApp already True, so the close is
                    ' not cancelled. Exit Sub skips the settings work, and Finally still runs. The
                    ' empty Catch lets a failed process scan fall through to normal startup.
                    Application.Exit()
                    Exit Sub
                End If
            Catch ex As Exception
            End Try

            objInit = New CRServerInitFile()
            'get our config settings
            objInit.ReadConfigfile()

            txtCachePath.Text = objInit.ConfigSettings.CacheDirectory
            txtPort.Text = objInit.ConfigSettings.DefaultPort

            txtServerTimeout.Text = objInit.ConfigSettings.ServerTimeout

            'default to no autostart
            If objInit.ConfigSettings.AutoStart = True Then
                m_autostart = objInit.ConfigSettings.AutoStart
            Else
                m_autostart = False
            End If

            'default to no versioning
            txtKeepXNumberOfVersions.Text = "10"
            useVersioning = False
            chkUseVersioning.Checked = useVersioning
            objInit.ConfigSettings.UseVersioning = useVersioning
            objInit.ConfigSettings.KeepXNumberOfVersions = CInt(txtKeepXNumberOfVersions.Text)

            objInit.WriteConfigFile()

            chkAutoStart.Checked = m_autostart

            strPath = System.AppDomain.CurrentDomain.BaseDirectory
            If strPath.Chars(strPath.Length - 1) <> "\" Then
                strPath = strPath + "\"
            End If


            strTemp = strPath & "Temp\"

            'test for default cache path


            If txtCachePath.Text.Trim = "" Then
                ' An empty cache path defaults to "<base>\Cache\" and is saved at once, so the
                ' next start reads it from the config.
                txtCachePath.Text = strPath & "Cache\"
                objInit.ConfigSettings.CacheDirectory = txtCachePath.Text
                objInit.WriteConfigFile()
            End If


            strCache = txtCachePath.Text

            ' A failure to create either folder is swallowed and startup goes on without it.
            If System.IO.Directory.Exists(strTemp) = False Then
                Try
                    System.IO.Directory.CreateDirectory(strTemp)
                Catch
                End Try
            End If

            If System.IO.Directory.Exists(strCache) = False Then
                Try
                    System.IO.Directory.CreateDirectory(strCache)
                Catch
                End Try
            End If

            ' Deletes each file that ServerFiles lists for the Temp folder. A file that cannot be
            ' deleted is skipped so the rest are still removed.
            objCacheServer = New PelreTo.PririRia.CRServerDirectoryInfo(strTemp)
            If Not (objCacheServer Is Nothing) Then
                If Not (objCacheServer.ServerFiles Is Nothing) Then
                    For Each oFile In objCacheServer.ServerFiles
                        Try
                            If Not oFile Is Nothing Then
                                System.IO.File.Delete(oFile.FullName)
                            End If
                        Catch
                        End Try
                    Next

                End If
            End If


            'hard code for now
            m_OutputFlag = True
            m_ActiveConnections = 0


            ' Set the location of our help file.
            HelpPath = System.AppDomain.CurrentDomain.BaseDirectory
            If HelpPath.Chars(HelpPath.Length - 1) <> "\" Then
                HelpPath = HelpPath + "\"
            End If
            HelpProvider1.HelpNamespace = HelpPath & "VISHelp.chm"
            ' The start runs from the timer's tick on the message loop after Load returns, not
            ' inside Load itself.
            If m_autostart = True Then
                tmrAutoStart.Enabled = True
            End If

        Catch err
            MsgBox(err.Message, MsgBoxStyle.Exclamation, "Error")
        Finally
            If Not objInit Is Nothing Then
                objInit.Cleanup()
                objInit = Nothing
            End If
        End Try
    End Sub

    Private Shared WM_QUERYENDSESSION As Integer = &H11
    Private Shared WM_ENDSESSION As Integer = &H16
    Private Shared systemShutdown As Boolean = False

    ''' <summary>
    ''' Records whether Windows is ending the session, so that Closing lets the form close instead
    ''' of hiding it.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = WM_QUERYENDSESSION Then
            systemShutdown = True
        ElseIf m.Msg = WM_ENDSESSION AndAlso m.WParam = IntPtr.Zero Then
            systemShutdown = False
        End If

        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Returns the first other running process whose main module file path equals this one's, or
    ''' Nothing.
    ''' </summary>
    Public Function PrevInstance() As System.Diagnostics.Process

        Dim currProc As System.Diagnostics.Process
        Dim allProc As System.Diagnostics.Process
        Dim proc As System.Diagnostics.Process
        Dim retVal As System.Diagnostics.Process


        'Version 1.3 - Verify application does not already exist
        Dim err As System.Exception
        Dim errMain As System.Exception


        retVal = Nothing

        ' using WMI is the official way of doing this 
        ' but the following simpler method is quicker.
        currProc = System.Diagnostics.Process.GetCurrentProcess()
        Try
            For Each allProc In System.Diagnostics.Process.GetProcesses()
                Try
                    If allProc.Id <> currProc.Id Then
                        ' Reading MainModule can throw for processes this one cannot open; the
                        ' inner Catch skips such a process and the scan goes on.
                        If Not allProc.MainModule Is Nothing AndAlso _
                           Not allProc.MainModule.FileName Is Nothing Then
                            If allProc.MainModule.FileName = currProc.MainModule.FileName Then
                                proc = allProc
                                GoTo Exit_PrevInstance
                            End If
                        End If
                    End If
                Catch err
                    '' ignore process access denied errors
                End Try
            Next
        Catch errMain
            ' ignore errors since this code would not work on Win9X machines
        End Try
        ' Reached only when the loop ends without a match, so it returns Nothing; the label below
        ' returns the matched process.
        Return retVal
Exit_PrevInstance:
        Return proc
    End Function

    ''' <summary>
    ''' Checks the port text and, if no listener exists yet, creates a CRServer, wraps it in a
    ''' SmartListener and starts listening.
    ''' </summary>
    Private Sub StartService()
        Dim err As System.Exception

        Dim port As Integer

        Try

            If (Trim(txtPort.Text) = "") Then
                MsgBox("You must enter a Port Number to listen on...")
                Exit Sub
            End If

            ' "80" is rejected and "8080" accepted. Non-numeric text such as "abc" makes CInt
            ' throw, and the Catch shows the conversion message.
            If (CInt(Trim(txtPort.Text)) <= 1024 Or CInt(Trim(txtPort.Text)) > 65535) Then
                MsgBox("Port Number must be between 1025 and 65535")
                Exit Sub
            End If

            ' A second call while already listening does nothing, so at most one listener and one
            ' server exist at a time.
            If MyListener Is Nothing Then
                MyCRServer = New CRKernel.CRServerObjects.CRServer
                Dim listener As New SmartListener(MyCRServer, "PERSONAL")

                port = txtPort.Text
                listener.ListenOn(port)
                MyListener = listener

            End If


        Catch err
            MsgBox(err.Message, MsgBoxStyle.Exclamation, "Error")
        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Closes the listener before dropping it, then releases the server reference. Further calls do
    ''' nothing because both steps check for Nothing.
    ''' </summary>
    Private Sub StopService()
        Dim err As System.Exception

        Try

            If Not (MyListener Is Nothing) Then
                MyListener.Close()
                MyListener = Nothing
            End If

            If Not (MyCRServer Is Nothing) Then
                MyCRServer = Nothing
            End If

        Catch err
            MsgBox(err.Message, MsgBoxStyle.Exclamation, "Error")
        Finally

        End Try

    End Sub



    ''' <summary>
    ''' Each character must pass Char.IsNumber: "8080" gives True, and "-1" or "80a" give False. An
    ''' empty string gives True because the loop never runs. The GoTo leaves the loop with False as
    ''' the result.
    ''' </summary>
    Private Function IsNumericValue(ByVal p As String) As Boolean
        Dim index As Char

        Try
            IsNumericValue = True
            For Each index In p
                If Not Char.IsNumber(index) Then
                    IsNumericValue = False
                    GoTo Error_Handler
                End If
            Next
        Catch
            IsNumericValue = True
        End Try

Error_Handler:

    End Function

    Private Sub lblStop_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblStop.MouseDown
        ' Shows the pressed image only when the server is not already stopped; the click that
        ' follows calls StopServer.
        If lblStop.ImageIndex <> STOPPED Then
            lblStop.ImageIndex = STOPDN
        End If
    End Sub

    Private Sub lblStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblStop.Click
        StopServer()
    End Sub

    ''' <summary>
    ''' Stops the service and sets both labels and the tray menu text to the stopped state; does
    ''' nothing if already stopped.
    ''' </summary>
    Private Sub StopServer()
        If lblStop.ImageIndex = STOPPED Then
            'Application is allready stopped
            Exit Sub
        End If
        StopService()
        lblStop.ImageIndex = STOPPED
        lblRun.ImageIndex = STARTUP
        mnuStartStop.Text = "Start Personal Server"
    End Sub

    Private Sub lblRun_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRun.MouseDown
        If lblRun.ImageIndex <> RUNNING Then
            lblRun.ImageIndex = STARTDN
        End If
    End Sub

    Private Sub lblRun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRun.Click
        StartServer()
    End Sub

    ''' <summary>
    ''' Skips the call if already running. If StartService failed its checks or threw, MyListener
    ''' stays Nothing and lblRun goes back from its pressed image to STARTUP.
    ''' </summary>
    Private Sub StartServer()
        If lblRun.ImageIndex = RUNNING Then
            'Server is allready running.  Don't waste time doing it again
            Exit Sub
        End If
        StartService()
        If MyListener Is Nothing Then
            lblRun.ImageIndex = STARTUP
            Exit Sub
        End If
        lblRun.ImageIndex = RUNNING
        lblStop.ImageIndex = STOPUP
        mnuStartStop.Text = "Stop Personal Server"
    End Sub

    ''' <summary>
    ''' Checks the port and timeout, makes sure the cache path ends in a separator and exists, then
    ''' writes every field to the config file.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim objInit As CRServerInitFile = Nothing
        Dim err As System.Exception
        Dim intCheck As Integer

        Try
            'Check Port Number to be within bounds
            intCheck = txtPort.Text
            If (intCheck <= 1024 Or intCheck > 65535 Or Not IsNumericValue(txtPort.Text)) Then
                MsgBox("Invalid Port Number: Port must be between 1025 and 65535. Data not saved.", _
                    MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End If

            'Check so that timeout is not less than 30 sec. - this might easily cause bad disconnects
            intCheck = txtServerTimeout.Text
            ' "20" is rejected: the box is reset to 30 and nothing is saved, so the user must
            ' press Save again.
            If (intCheck < 30 Or Not IsNumericValue(txtServerTimeout.Text)) Then
                MsgBox("Server timeout cannot be less than 30 seconds. Data not saved.", _
                    MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
                txtServerTimeout.Text = "30"        'Set to drefault 30
                Exit Sub
            End If


            'default to no versioning
            txtKeepXNumberOfVersions.Text = "10"

            'Make sure there is a trailing "\" on the cache path
            If txtCachePath.Text.Chars(txtCachePath.Text.Length - 1) <> "\" Then
                txtCachePath.Text = txtCachePath.Text + "\"
            End If

            'Make sure the cache directory exists
            If System.IO.Directory.Exists(txtCachePath.Text.Trim) = False Then
                ' Answering No skips creating the folder, but the path is still saved below.
                If MsgBox("The specified Cache Path does not exist. Create it?", _
                    MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Create Path?") = MsgBoxResult.Yes Then
                    Try
                        System.IO.Directory.CreateDirectory(txtCachePath.Text.Trim)
                    Catch err
                        MsgBox(err.Message, MsgBoxStyle.Exclamation, "Error")
                        Exit Sub
                    End Try
                End If

            End If


            objInit = New CRServerInitFile()

            objInit.ConfigSettings.CacheDirectory = txtCachePath.Text.Trim
            objInit.ConfigSettings.DefaultPort = txtPort.Text.Trim

            objInit.ConfigSettings.ServerTimeout = txtServerTimeout.Text.Trim

            objInit.ConfigSettings.AutoStart = chkAutoStart.Checked

            objInit.ConfigSettings.UseVersioning = False
            ' Versioning is stored as off, with the fixed count of 10, whatever the form showed.
            objInit.ConfigSettings.KeepXNumberOfVersions = CInt(txtKeepXNumberOfVersions.Text)

            objInit.WriteConfigFile()

        Catch err
            MsgBox(err.Message, MsgBoxStyle.Exclamation, "Error")
        Finally
            If Not objInit Is Nothing Then
                objInit.Cleanup()
                objInit = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The "..." beside the cache path: picks the folder, starting from the one typed. Save stores it.
    ''' </summary>
    Private Sub btnDir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDir.Click
        Using dlg As New FolderBrowserDialog
            dlg.SelectedPath = txtCachePath.Text.Trim
            If dlg.ShowDialog(Me) = DialogResult.OK Then txtCachePath.Text = dlg.SelectedPath
        End Using
    End Sub

    ''' <summary>
    ''' Unless the app is exiting or Windows is shutting down, the close is cancelled and the form
    ''' is only hidden to the tray.
    ''' </summary>
    Private Sub CRServerForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        If Not (ExitApp) Then
            If systemShutdown = False Then
                WindowState = FormWindowState.Minimized
                Me.Hide()
                ' Processes pending messages so the hide takes effect before the close is
                ' cancelled.
                System.Windows.Forms.Application.DoEvents()
                e.Cancel = True
            End If
        Else

            Try
                ' On a real exit the service is stopped; any error is ignored and MyListener is
                ' cleared so shutdown proceeds.
                StopService()
            Catch
            Finally


                If Not (MyListener Is Nothing) Then
                    MyListener = Nothing
                End If
            End Try

        End If




    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Setting ExitApp first makes the Closing handler let the close through instead of hiding
        ' the form.
        ExitApp = True
        Me.Close()


    End Sub

    Private Sub mnuProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProperties.Click
        Me.Show()
        WindowState = FormWindowState.Normal
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The menu text itself records the state. StartServer sets the text on success too, so when
    ''' the start fails the menu keeps offering "Start Personal Server".
    ''' </summary>
    Private Sub mnuStartStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStartStop.Click
        If mnuStartStop.Text = "Start Personal Server" Then
            StartServer()
            If Not MyListener Is Nothing Then mnuStartStop.Text = "Stop Personal Server"
            Exit Sub
        End If
        StopServer()
        mnuStartStop.Text = "Start Personal Server"
    End Sub

    ''' <summary>
    ''' Minimizing hides the window so only the tray icon remains; a double-click on NotifyIcon1 or
    ''' mnuProperties shows it again.
    ''' </summary>
    Private Sub CRServerForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        If WindowState = FormWindowState.Minimized Then
            WindowState = FormWindowState.Minimized
            Me.Hide()
            System.Windows.Forms.Application.DoEvents()
        End If


    End Sub

    ''' <summary>
    ''' Disabled in Finally, so the auto-start is tried once per launch even when it throws.
    ''' </summary>
    Private Sub tmrAutoStart_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrAutoStart.Tick
        Try
            StartServer()
        Catch
        Finally
            tmrAutoStart.Enabled = False
        End Try
    End Sub

    Private Sub NotifyIcon1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.DoubleClick

        Me.Show()
        WindowState = FormWindowState.Normal
        System.Windows.Forms.Application.DoEvents()

    End Sub
End Class
