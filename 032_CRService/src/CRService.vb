' Installs and runs a Windows service that opens a network listener on a configured port.
' ProjectInstaller registers the service to run under LocalSystem, and Main hands a
' VISEnterpriseServer to the service controller, which then calls OnStart and OnStop. OnStart
' prepares Temp and Cache folders beside the executable, reads the port and timeout from the
' configuration file or falls back to defaults, and empties the temp folder. It then validates the
' port and starts a SmartListener, which OnStop closes. Failures in both handlers are turned into
' Application event log entries through ProcessException rather than propagated.
Imports System.ServiceProcess
Imports System.Diagnostics
Imports System.ComponentModel
Imports PelreTo.PririRia
Imports System.Configuration.Install

''' <summary>
''' Installation tools pick this class up because of RunInstaller(True). The two installers added to
''' Installers define the account and the names under which the service is registered.
''' </summary>
<RunInstaller(True)> Public Class ProjectInstaller
    Inherits System.Configuration.Install.Installer

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not during finalization. The base
        ' class is disposed in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ServiceProcessInstaller1 As System.ServiceProcess.ServiceProcessInstaller
    Friend WithEvents ServiceInstaller1 As System.ServiceProcess.ServiceInstaller


    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ServiceProcessInstaller1 = New System.ServiceProcess.ServiceProcessInstaller
        Me.ServiceInstaller1 = New System.ServiceProcess.ServiceInstaller
        '
        'ServiceProcessInstaller1
        '
        Me.ServiceProcessInstaller1.Account = System.ServiceProcess.ServiceAccount.LocalSystem
        Me.ServiceProcessInstaller1.Password = Nothing
        Me.ServiceProcessInstaller1.Username = Nothing
        '
        'ServiceInstaller1
        '
        Me.ServiceInstaller1.DisplayName = "ValtaTec Integration Studio - Server"
        Me.ServiceInstaller1.ServiceName = "ValtaTec Integration Studio - Server"
        '
        'ProjectInstaller
        '
        Me.Installers.AddRange(New System.Configuration.Install.Installer() {Me.ServiceProcessInstaller1, Me.ServiceInstaller1})

    End Sub

End Class

Public Class VISEnterpriseServer
    Inherits System.ServiceProcess.ServiceBase

#Region "Public Methods and Properties"

    '<summary>
    ' The main entry point for the process
    ' </summary>
    <MTAThread()> _
    Shared Sub Main()
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase

        ' More than one user Service may run within the same process. To add
        ' another service to this process, change the following line to
        ' create a second service object. For example,
        '
        '   ServicesToRun = New System.ServiceProcess.ServiceBase () {New Service1, New MySecondUserService}
        '
        ServicesToRun = New System.ServiceProcess.ServiceBase() {New VISEnterpriseServer}

        ' Blocks while the service controller drives the service, and returns only after every
        ' service in the array has stopped.
        System.ServiceProcess.ServiceBase.Run(ServicesToRun)
    End Sub

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region "Private Properties and Methods"

    Private WithEvents MyCRServer As CRKernel.CRServerObjects.CRServer

    ''' <summary>
    ''' Set by OnStart once the port is validated and cleared by OnStop. Nothing means no listener
    ''' is open.
    ''' </summary>
    Private MyListener As SmartListener

    Private m_ActiveConnections As Integer
    Private m_HostDNS As String
    Private m_HostIP As String
    ''' <summary>
    ''' Kept as text, from either the configuration file or the default "7570". It is trimmed and
    ''' converted with CInt only when it is validated and opened.
    ''' </summary>
    Private m_Port As String
    Private m_ServerWaitTime As Integer

    '<summary>
    ' Clean up any resources being used.
    ' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents EventLog1 As System.Diagnostics.EventLog

    '<summary>
    ' Required method for Designer support - do not modify
    ' the contents of this method with the code editor.
    ' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.EventLog1 = New System.Diagnostics.EventLog
        CType(Me.EventLog1, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'EventLog1
        '
        Me.EventLog1.Log = "Application"
        Me.EventLog1.Source = "VISEnterpriseServer"
        '
        'VISEnterpriseServer
        '
        Me.ServiceName = "VISEnterpriseServer"
        CType(Me.EventLog1, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    ''' <summary>
    ''' Runs once per service start. The outer Catch only logs and does not rethrow, so a bad port
    ''' or an I/O error leaves the service reported as started but without a listener.
    ''' </summary>
    Protected Overrides Sub OnStart(ByVal args() As String)

        Dim s As String
        Dim sVCacheDir As String
        Dim sDir As String
        Dim sTempPath As String
        Dim MyServerConfigs As CRServerInit.CR.CRServerInitFile = Nothing
        Dim myConfigsettings As CRServerInit.CR.CRInit = Nothing
        Dim MyTempServerDirs As PelreTo.PririRia.CRServerDirectoryInfo

        Try

            Try
                ' A logging failure is swallowed here and at each later WriteEntry, so writing to
                ' the log can never abort startup.
                EventLog1.WriteEntry("Starting VISEnterpriseServer Service on " & Now.ToString)

            Catch ex As Exception

                s = ""
            End Try

            sDir = System.AppDomain.CurrentDomain.BaseDirectory
            ' Guarantees a trailing backslash so folder names can be appended directly. For
            ' example, C:\Svc becomes C:\Svc\, which gives the temp path C:\Svc\Temp\.
            If sDir.Chars(sDir.Length - 1) <> "\" Then
                sDir &= "\"
            End If

            sTempPath = sDir & "Temp\"
            sVCacheDir = sDir & "Cache\"

            If IO.Directory.Exists(sTempPath) = False Then
                IO.Directory.CreateDirectory(sTempPath)
            End If
            If IO.Directory.Exists(sVCacheDir) = False Then
                IO.Directory.CreateDirectory(sVCacheDir)
            End If

            MyServerConfigs = New CRServerInit.CR.CRServerInitFile
            ' When ReadConfigfile returns False, control goes to the defaults branch below.
            If MyServerConfigs.ReadConfigfile Then
                myConfigsettings = MyServerConfigs.ConfigSettings
                sVCacheDir = myConfigsettings.CacheDirectory
                m_Port = myConfigsettings.DefaultPort
                m_ServerWaitTime = myConfigsettings.ServerTimeout
                s = "VISEnterpriseServer found BlueSkyConfig.xml file: " & vbCrLf
                s &= "Port: " & Me.m_Port & vbCrLf
                s &= "CachePath: " & sVCacheDir & vbCrLf
                s &= "Server Timeout: " & m_ServerWaitTime
                Try
                    EventLog1.WriteEntry(s)
                Catch ex As Exception
                    s = ""
                End Try
                s = ""
                Try
                    ' The raw file text is read separately so the code can tell whether the
                    ' versioning keys already exist on disk.
                    s = VISEnterpriseServer.ReadTextFile(sDir & "BlueSkyConfig.xml")
                Catch ex As Exception
                End Try

                If s Is Nothing Then s = ""
                ' InStr returns 0 when the key is absent. A read failure leaves s empty and a
                ' missing file yields "No output found", so in both cases the defaults are set and
                ' written back.
                If InStr(s, "UseVersioning") = 0 Then
                    'ver 3.5+ adds new settings to BlueSkyConfig.xml file
                    'make sure those settings are set to default and save them back
                    'to BlueSkyConfig.xml if the settings are new
                    'keep x number of versions - default 10
                    MyServerConfigs.ConfigSettings.UseVersioning = True
                    MyServerConfigs.ConfigSettings.KeepXNumberOfVersions = 10
                    MyServerConfigs.WriteConfigFile()
                End If
            Else
                'Should never happen unless file was deleted, move, no read access, etc.
                If myConfigsettings IsNot Nothing Then
                    sVCacheDir = myConfigsettings.GetDefaultCacheDirectory
                End If
                ' These defaults apply when the configuration cannot be read: port 7570 and a
                ' server timeout of 600.
                m_Port = "7570"
                m_ServerWaitTime = 600
                Try
                    EventLog1.WriteEntry("Unable to access BlueSkyConfig.xml file, using defaults (port 7570)")
                Catch ex As Exception
                    s = ""
                End Try

            End If

            If MyServerConfigs IsNot Nothing Then
                ' Cleanup runs on both branches once the settings have been copied into fields,
                ' and then the reference is dropped.
                MyServerConfigs.Cleanup()
                MyServerConfigs = Nothing
            End If

            MyTempServerDirs = New CRServerDirectoryInfo(sTempPath)
            If MyTempServerDirs IsNot Nothing Then
                Dim f As IO.FileInfo
                If MyTempServerDirs.ServerFiles IsNot Nothing Then
                    'CLEAN EXISTING FILES.
                    For Each f In MyTempServerDirs.ServerFiles
                        ' Each delete is tried on its own, so one locked file does not stop the
                        ' remaining files from being removed.
                        Try
                            If f IsNot Nothing Then IO.File.Delete(f.FullName)
                        Catch  'cannot delete try again later
                        End Try
                    Next
                End If
            End If

            m_HostDNS = UCase(Net.Dns.GetHostName)
            ' Takes the first entry of the address list resolved for the host name, whichever
            ' address family it belongs to.
            m_HostIP = Net.Dns.GetHostEntry(Net.Dns.GetHostName).AddressList(0).ToString
            m_ActiveConnections = 0

            ' Cleared here so the check below creates a fresh listener on every start.
            MyListener = Nothing

            ' A port made only of spaces is rejected here, before CInt sees it.
            If Trim(Me.m_Port) = "" Then
                s = "Port is null or empty. VISEnterpriseServer requires a port to run on."
                Try
                    EventLog1.WriteEntry(s)
                Catch ex As Exception

                End Try
                Throw New System.Exception(s)
            End If
            ' Accepts only ports 1025 to 65535. A port that is not numeric makes CInt throw,
            ' and the outer Catch logs that failure.
            If (CInt(Trim(Me.m_Port)) <= 1024) Or (CInt(Trim(Me.m_Port)) > 65535) Then
                s = "VISEnterpriseServer: Port Number must be between 1025 and 65535"
                Try
                    EventLog1.WriteEntry(s)

                Catch ex As Exception

                End Try
                Throw New System.Exception(s)
            End If

            If MyListener Is Nothing Then
                MyCRServer = New CRKernel.CRServerObjects.CRServer
                MyListener = New SmartListener(New CRKernel.CRServerObjects.CRServer, "ENTERPRISE")
                ' The listener is opened only after the range check, so CInt cannot fail here.
                MyListener.ListenOn(CInt(Me.m_Port))
                Try
                    EventLog1.WriteEntry("VISEnterpriseServer now listening on Port: " & Me.m_Port & " - " & Now.ToString)

                Catch ex As Exception

                End Try
            End If

        Catch ex As Exception
            s = "VISEnterpriseServer Exception" & vbCrLf

            s = s & ProcessException(ex, "VISEnterpriseServer On Startup")
            Try
                EventLog1.WriteEntry(s)
            Catch

            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Finally clears the field even when Close throws, so a later start builds a new listener.
    ''' </summary>
    Protected Overrides Sub OnStop()
        Try
            If MyListener IsNot Nothing Then
                MyListener.Close()
                MyListener = Nothing
            End If

        Catch ex As Exception
            Dim s As String
            s = "VISEnterpriseServer Exception" & vbCrLf
            s = s & ProcessException(ex, "VISEnterpriseServer On Stop")
            Try
                EventLog1.WriteEntry(s)

            Catch b As Exception

            End Try
        Finally
            MyListener = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Builds the log text from the message, the inner exception's message in brackets, the
    ''' caller's label and the stack trace, each on its own line. For example, a message "Bad port"
    ''' with the label "VISEnterpriseServer On Startup" and no inner exception gives "Bad port", a
    ''' line break, the label, a blank line and then the trace. A Nothing exception gives an empty
    ''' string.
    ''' </summary>
    Private Function ProcessException(ByVal Ex As Exception, ByVal udf As String) As String
        Dim sA As String
        Dim CrLf As String

        sA = ""
        CrLf = vbCrLf

        If Ex IsNot Nothing Then
            sA = Ex.Message
            If Ex.InnerException IsNot Nothing Then
                sA = sA & CrLf & " [" & Ex.InnerException.Message & "]"
            End If
            If udf IsNot Nothing Then
                sA = sA & CrLf & udf
            End If
            If Ex.StackTrace IsNot Nothing Then
                sA = sA & CrLf & CrLf & Ex.StackTrace
            End If

        End If
        ProcessException = sA
    End Function

    ''' <summary>
    ''' Returns the whole file as text, or the literal "No output found" when the file does not
    ''' exist. Opening with FileShare.Read lets other readers open the file at the same time. Open
    ''' and read errors are rethrown after both streams are closed.
    ''' </summary>
    Public Shared Function ReadTextFile(ByVal sFile As String) As String
        Dim fsSRC As IO.FileStream = Nothing
        Dim srSRC As IO.StreamReader = Nothing
        ReadTextFile = ""
        If IO.File.Exists(sFile) = False Then
            ReadTextFile = "No output found"
            Exit Function
        End If

        Try
            fsSRC = New IO.FileStream(sFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            srSRC = New IO.StreamReader(fsSRC)

            ReadTextFile = srSRC.ReadToEnd
        Catch ex As Exception
            Throw ex
        Finally
            ' The reader is closed first, then the stream it wraps.
            If srSRC IsNot Nothing Then
                srSRC.Close()
                srSRC = Nothing
            End If
            If fsSRC IsNot Nothing Then
                fsSRC.Close()
                fsSRC = Nothing
            End If
        End Try

    End Function

#End Region

End Class
