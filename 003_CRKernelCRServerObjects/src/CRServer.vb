' Sets up one server-side client session. The constructor makes sure a folder layout exists under
' the application base directory and reads the cache, report cache and scheduled OLAP report
' folders from the server config file, writing a fallback back into the file when a setting is
' blank. It also creates default XML files when they are missing. ConnectTo then uses the paths
' and user and role data gathered by the constructor to send the connected client a greeting
' command, followed by a connection object. ServerType and SetServerType share m_ServerType, and
' Close and GetServer let a listener drop a session or create a new one.
#Region " Imports "

Option Strict On
Option Explicit On

Imports System.IO
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports ICSharpCode.SharpZipLib.Zip
Imports PelreTo.PririRia
Imports CRAdmin.CRAdmin
Imports CRServerInit
Imports CRServerInit.CR
Imports CRAdmin
Imports XDoc
Imports CRText
Imports CRText.CRTextFunctions
Imports DrataRa.DrataRa
Imports CRODBC.CRODBCFunctions
Imports CROLEDB.CROLEDBFunctions
Imports CREvaluator.CREvaluator
Imports EvmeLio
Imports CRScheduler.CRScheduleObjects
Imports System.ServiceProcess
Imports System.Net.Mail
Imports CRFUSION.CRFusion
Imports System.Net.Sockets
Imports CRManagement
Imports CREvaluator.SQLTextParser
Imports CRKernel.CRServerObjects.CRServerDatabaseFunctions
Imports CRKernel.CRServerObjects.CRServerDatePeriodFunctions
Imports CRKernel.CRServerObjects.CRServerBuilders
Imports CRKernel.CRServerObjects.EDISchemaFunctions
Imports System.Security.Cryptography.X509Certificates

#End Region

Partial Public Class CRServer
	Inherits SmartConnection
    Implements IServer
    Implements IServerFactory

	Private m_ClientInfo As CRClientInfo
	''' <summary>
	''' Built by the constructor from the Users.dat, Roles.dat and UserRoles.dat files in the conf
	''' folder. If the constructor's outer Try fails before that point, this stays Nothing, and
	''' ConnectTo ends in its Catch at step 7.
	''' </summary>
	Private UserRoleFunctions As CRUsersRoles.CRAdmin.CRUserRoleFunctions
	''' <summary>
	''' Always ends in a backslash, because every other folder and file path is built from it by
	''' plain concatenation.
	''' </summary>
	Private StartupPath As String
	Private ConfFilesPath As String
    Private ParametersFilesPath As String
    Private CacheFilesPath As String
    Private ReportCacheFilesPath As String
    Private ScheduledOlapReportsPath As String
    Private SharedScheduledOlapReportsPath As String
    Private TempFilesPath As String
    Private EDISchemasPath As String
    ''' <summary>
    ''' DBBuilderLocation and DBWatermarkLocation are copied from the config settings once, at
    ''' construction, and passed unchanged to each connecting client.
    ''' </summary>
    Private DBBuilderLocation As String
    Private DBWatermarkLocation As String
    ''' <summary>
    ''' Starts as "" so that a client connecting before any SetServerType call receives an empty
    ''' string rather than Nothing.
    ''' </summary>
    Private m_ServerType As String = ""
    Private ClientDOCXTemplateDirectory As String
    ''' <summary>
    ''' Updated only by ConnectTo, and only when the license file exists and its read succeeds.
    ''' </summary>
    Private m_SAPLicense As String
    ''' <summary>
    ''' Each setup step has its own Try with an empty Catch, and failed directory creation is
    ''' ignored, so one failing step never stops the later ones or the construction itself.
    ''' </summary>
    Public Sub New()
        Dim oServerInitFile As CRServerInitFile = Nothing
        Try

            ' For example, a base directory of C:\App becomes C:\App\, while C:\App\ is left as it
            ' is.
            StartupPath = AppDomain.CurrentDomain.BaseDirectory
            If StartupPath.Chars(StartupPath.Length - 1) <> "\" Then
                'Add a "\" to the end
                StartupPath &= "\"
            End If

            ConfFilesPath = StartupPath & "conf\"
            If Directory.Exists(ConfFilesPath) = False Then
                Try
                    Directory.CreateDirectory(ConfFilesPath)
                Catch
                End Try
            End If

            ParametersFilesPath = StartupPath & "Parameters\"
            If Directory.Exists(ParametersFilesPath) = False Then
                Try
                    Directory.CreateDirectory(ParametersFilesPath)
                Catch
                End Try
            End If

            EDISchemasPath = StartupPath & "EDI\"
            If Directory.Exists(EDISchemasPath) = False Then
                Try
                    Directory.CreateDirectory(EDISchemasPath)
                Catch
                End Try
            End If

            ClientDOCXTemplateDirectory = StartupPath & "DocTemplate\"
            If Directory.Exists(ClientDOCXTemplateDirectory) = False Then
                Try
                    Directory.CreateDirectory(ClientDOCXTemplateDirectory)
                Catch
                End Try
            End If

            '=========================================================================
            Try
                ' Each of the three config blocks creates, reads and cleans up its own init file,
                ' so an error in one block leaves the paths set by the other blocks intact.
                oServerInitFile = New CRServerInitFile
                oServerInitFile.ReadConfigfile()
                ' A null setting first takes the config default. If that is still null or blank,
                ' Cache\ under the startup path is used and saved to the config file, so later
                ' starts read it from there.
                If oServerInitFile.ConfigSettings.CacheDirectory Is Nothing Then
                    oServerInitFile.ConfigSettings.CacheDirectory = oServerInitFile.ConfigSettings.GetDefaultCacheDirectory
                End If
                CacheFilesPath = oServerInitFile.ConfigSettings.CacheDirectory
                If CacheFilesPath Is Nothing Then CacheFilesPath = ""
                If CacheFilesPath.Trim = "" Then
                    CacheFilesPath = StartupPath & "Cache\"
                    oServerInitFile.ConfigSettings.CacheDirectory = CacheFilesPath
                    oServerInitFile.WriteConfigFile()
                End If
                If Directory.Exists(CacheFilesPath) = False Then
                    Try
                        Directory.CreateDirectory(CacheFilesPath)
                    Catch
                    End Try
                End If
            Catch ex As Exception
                'Do noting
            Finally
                If oServerInitFile IsNot Nothing Then
                    oServerInitFile.Cleanup()
                End If
                oServerInitFile = Nothing
            End Try
            '=========================================================================

            Try
                oServerInitFile = New CRServerInitFile
                oServerInitFile.ReadConfigfile()
                If oServerInitFile.ConfigSettings.ScheduledOlapReportsPath Is Nothing Then
                    oServerInitFile.ConfigSettings.ScheduledOlapReportsPath = oServerInitFile.ConfigSettings.GetDefaultScheduledOlapReportsDirectory
                End If
                ScheduledOlapReportsPath = oServerInitFile.ConfigSettings.ScheduledOlapReportsPath
                If ScheduledOlapReportsPath Is Nothing Then ScheduledOlapReportsPath = ""
                If ScheduledOlapReportsPath.Trim = "" Then
                    ScheduledOlapReportsPath = StartupPath & "ScheduledOlapReports\"
                    oServerInitFile.ConfigSettings.ScheduledOlapReportsPath = ScheduledOlapReportsPath
                    oServerInitFile.WriteConfigFile()
                End If
                ' Built by concatenation alone, so it depends on the folder path ending in a
                ' separator. A configured D:\Olap would give D:\OlapSharedOlapReports\ rather than
                ' a subfolder.
                SharedScheduledOlapReportsPath = ScheduledOlapReportsPath & "SharedOlapReports\"
                ' The parent folder is created before the shared subfolder beneath it.
                If Directory.Exists(ScheduledOlapReportsPath) = False Then
                    Try
                        Directory.CreateDirectory(ScheduledOlapReportsPath)
                    Catch
                    End Try
                End If
                If Directory.Exists(SharedScheduledOlapReportsPath) = False Then
                    Try
                        Directory.CreateDirectory(SharedScheduledOlapReportsPath)
                    Catch
                    End Try
                End If
            Catch ex As Exception
                'Do noting
            Finally
                If oServerInitFile IsNot Nothing Then
                    oServerInitFile.Cleanup()
                End If
                oServerInitFile = Nothing
            End Try
            '==========================================================================

            Try
                oServerInitFile = New CRServerInitFile
                oServerInitFile.ReadConfigfile()
                If oServerInitFile.ConfigSettings.ReportCacheDirectory Is Nothing Then
                    oServerInitFile.ConfigSettings.ReportCacheDirectory = oServerInitFile.ConfigSettings.GetDefaultReportCacheDirectory
                End If
                ReportCacheFilesPath = oServerInitFile.ConfigSettings.ReportCacheDirectory
                If ReportCacheFilesPath Is Nothing Then ReportCacheFilesPath = ""
                If ReportCacheFilesPath.Trim = "" Then
                    ReportCacheFilesPath = StartupPath & "ReportCache\"
                    oServerInitFile.ConfigSettings.ReportCacheDirectory = ReportCacheFilesPath
                    oServerInitFile.WriteConfigFile()
                End If
                If Directory.Exists(ReportCacheFilesPath) = False Then
                    Try
                        Directory.CreateDirectory(ReportCacheFilesPath)
                    Catch
                    End Try
                End If
            Catch ex As Exception
                'Do noting
            Finally
                If oServerInitFile IsNot Nothing Then
                    oServerInitFile.Cleanup()
                End If
                oServerInitFile = Nothing
            End Try
            Dim ExecLocations As CRAdmin.CRAdmin.JobExecutionLocationFunctions = Nothing
            Try
                'Try to pick up existing file - create default file if does not exist
                If System.IO.File.Exists(StartupPath & "ExecLocations.xml") = False Then
                    ExecLocations = New CRAdmin.CRAdmin.JobExecutionLocationFunctions()
                    ExecLocations.CreateNew()
                End If
            Catch ex As Exception
                'Do nothing
            Finally
                If ExecLocations IsNot Nothing Then
                    ExecLocations.Cleanup()
                End If
                ExecLocations = Nothing
            End Try

            TempFilesPath = StartupPath & "Temp\"
            If Directory.Exists(TempFilesPath) = False Then
                Try
                    Directory.CreateDirectory(TempFilesPath)
                Catch
                End Try
            End If
            ' This instance is not read explicitly before its settings are used. It is kept until
            ' the outer Finally cleans it up.
            oServerInitFile = New CRServerInitFile
            If oServerInitFile IsNot Nothing Then
                If oServerInitFile.ConfigSettings IsNot Nothing Then
                    Me.DBBuilderLocation = oServerInitFile.ConfigSettings.DBBuilderLocation
                    Me.DBWatermarkLocation = oServerInitFile.ConfigSettings.DBWatermarkLocation
                End If
            End If
            UserRoleFunctions = New CRUsersRoles.CRAdmin.CRUserRoleFunctions(ConfFilesPath & "Users.dat", ConfFilesPath & "Roles.dat", ConfFilesPath & "UserRoles.dat")


            ' The assemblies file is created only when it is missing. Any failure is ignored, and
            ' the helper is always cleaned up in Finally.
            If System.IO.File.Exists(StartupPath & "CRAssemblies.xml") = False Then
                'Create Assemblies.xml file
                Dim TheAssemblyClass As CRAdmin.CRAdmin.CRAssemblyFunctions = Nothing
                Try
                    TheAssemblyClass = New CRAdmin.CRAdmin.CRAssemblyFunctions(StartupPath & "CRAssemblies.xml", 30)
                    TheAssemblyClass.CreateNew(StartupPath)

                Catch
                    'Do nothing
                Finally
                    If TheAssemblyClass IsNot Nothing Then
                        TheAssemblyClass.Cleanup()
                        TheAssemblyClass = Nothing
                    End If
                End Try
            End If


            Dim oImportFunctions As CRAdmin.CRAdmin.CRImportFunctions
            Try
                ' Loads the imports list and cleans up only on success; an exception skips the
                ' Cleanup call and is swallowed.
                oImportFunctions = New CRAdmin.CRAdmin.CRImportFunctions(StartupPath & "CRImports.xml", 3)
                oImportFunctions.LoadImports()
                oImportFunctions.Cleanup()
            Catch ex As Exception
                'Do nothing
            Finally
                oImportFunctions = Nothing
            End Try

            ' Errors from the ODBC reference cleanup are swallowed, so they never abort
            ' construction.
            Try
                'clean up the old ODBC references in the system
                CleanupOldODBCReferences()
            Catch ex As Exception
                'do nothing
            End Try


            Dim o As CRAdmin.CRAdmin.Server_ApplicationDomainFunctions
            ' The object is created and released at once; any exception its constructor throws is
            ' ignored.
            Try
                o = New CRAdmin.CRAdmin.Server_ApplicationDomainFunctions

            Catch ex As Exception
                'Troubles Initializing
            Finally
                o = Nothing
            End Try

        Catch ex As Exception

        Finally
            ' Releases the init file opened for the builder and watermark locations, including
            ' when an earlier step threw.
            If oServerInitFile IsNot Nothing Then
                oServerInitFile.Cleanup()
                oServerInitFile = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Joins the message, then the inner exception's message in brackets on a new line, then a
    ''' blank line and the stack trace. For example, "Timeout" with inner "Socket closed" gives
    ''' "Timeout", a new line, " [Socket closed]", a blank line, then the trace.
    ''' </summary>
    Public Function FormatEx(ByVal Ex As Exception) As String
        Dim Result As String
        Try
            Dim NewLine As String = vbCrLf
            Result = ""
            If Ex IsNot Nothing Then
                If Ex.Message IsNot Nothing Then
                    Result = Ex.Message
                End If
                If Ex.InnerException IsNot Nothing Then
                    Result = Result & NewLine & " [" & Ex.InnerException.Message & "]"
                End If
                If Ex.StackTrace IsNot Nothing Then
                    Result = Result & NewLine & NewLine & Ex.StackTrace
                End If
            End If
        Catch
            ' Fallback if building the text throws: only the message, or a fixed text saying that
            ' the exception or its message is null.
            If Ex IsNot Nothing Then
                If Ex.Message IsNot Nothing Then
                    Result = Ex.Message
                Else
                    Result = "Exception.Message Is Null"
                End If
            Else
                Result = "Exception Is Null"
            End If
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Shares m_ServerType with SetServerType; ConnectTo copies the value into the connection
    ''' object.
    ''' </summary>
    Public Property ServerType() As String
        Get
            Return m_ServerType
        End Get
        Set(ByVal value As String)
            m_ServerType = value
        End Set
    End Property

    Private Sub SetServerType(ByVal TheServerType As String) Implements PelreTo.PririRia.IServer.SetServerType
        m_ServerType = TheServerType
    End Sub

    '''<summary>A method to handle a connection to a new client.</summary>
    Private Sub ConnectTo(ByVal client As System.Net.Sockets.TcpClient) Implements PelreTo.PririRia.IServer.ConnectTo

        Dim AppDomains As CRAdmin.CRAdmin.Server_ApplicationDomainFunctions
        Dim VISAssemblies As CRAdmin.CRAdmin.CRAssemblyFunctions = Nothing
        Dim Cmd As New CRProcessCommand("MESSAGE", CRProcessCommand.CRCommandState.REQUEST)
        Dim Cmd2 As New CRProcessCommand("SENDCLIENTINFO", CRProcessCommand.CRCommandState.REQUEST)
        Dim ResponseMessage As New CRSimpleMessage("Client Connected")
        Dim ConnectionObject As CRAdmin.CRAdmin.CRConnObject
        Dim strItem As String = "1"
        Try
            strItem = "1"
            Cmd.ObjectToProcess = ResponseMessage

            strItem = "2"

            ' Step 2 also records whether client was Nothing, so that a failure inside
            ' MyBase.ConnectTo reports this in its error text.
            If client Is Nothing = False Then
                strItem &= " TcpClient [client] object OK"
            Else
                strItem &= " TcpClient [client] object is Nothing"
            End If
            MyBase.ConnectTo(client)

            strItem = "3"

            Send(Cmd)

            strItem = "4"

            ' Recomputed from the base directory in the same way as StartupPath, and used as the
            ' server path and to find the license and assemblies files.
            Dim AppDomainTmp As String = AppDomain.CurrentDomain.BaseDirectory
            If AppDomainTmp.Chars(AppDomainTmp.Length - 1) <> "\" Then
                'Add a "\" to the end
                AppDomainTmp &= "\"
            End If

            strItem = "5"

            AppDomains = New CRAdmin.CRAdmin.Server_ApplicationDomainFunctions

            strItem = "6"
            AppDomains.ReadAppDomainFile()

            strItem = "7"
            'Send the AppDomain Structure<AppDomain> info to the client
            ConnectionObject = New CRAdmin.CRAdmin.CRConnObject
            ConnectionObject.ServerPath = AppDomainTmp
            ConnectionObject.ServerTempPath = TempFilesPath
            ConnectionObject.ServerCachePath = CacheFilesPath
            ConnectionObject.AppDomains = AppDomains.AppDomains

            ConnectionObject.UserRoles = Me.UserRoleFunctions.GetAllUserAndRoleData
            ConnectionObject.ServerType = Me.m_ServerType

            ConnectionObject.DBBuilderLocation = Me.DBBuilderLocation
            ConnectionObject.DBWatermarkLocation = Me.DBWatermarkLocation

            ' Starts as "", so the client receives an empty license when the file is missing or
            ' cannot be read. Text that is read is trimmed before it is sent and stored.
            ConnectionObject.SAPLicense = ""
            Try
                If System.IO.File.Exists(AppDomainTmp & "ZENTAVIO_SAP.LIC") Then
                    ConnectionObject.SAPLicense = ReadTextFile(AppDomainTmp & "ZENTAVIO_SAP.LIC")
                    If ConnectionObject.SAPLicense Is Nothing Then ConnectionObject.SAPLicense = ""
                    ConnectionObject.SAPLicense = ConnectionObject.SAPLicense.Trim
                    Me.m_SAPLicense = ConnectionObject.SAPLicense
                End If
            Catch ex As Exception
                'Do nothing
            End Try


            strItem = "8"
            Try
                'Read the loaded assemblies in the xml file
                VISAssemblies = New CRAdmin.CRAdmin.CRAssemblyFunctions(AppDomainTmp & "CRAssemblies.xml", 5)
                VISAssemblies.LoadAssemblies()
                ' The list is assigned only when loading produced one; otherwise the connection
                ' object's value is left as it was.
                If VISAssemblies.AssemblyCollection Is Nothing = False Then
                    ConnectionObject.VISAssemblies = VISAssemblies.AssemblyCollection
                End If
                strItem = "9"
            Catch ex As Exception
                If ConnectionObject Is Nothing = False Then
                    ConnectionObject.VISAssemblies = Nothing
                End If

            Finally
                If VISAssemblies Is Nothing = False Then
                    VISAssemblies.Cleanup()
                    VISAssemblies = Nothing
                End If

            End Try

            strItem = "10"
            Cmd2.ObjectToProcess = ConnectionObject
            strItem = "11"
            Send(Cmd2)
            strItem = "12"
        Catch ex As Exception
            ' Any failure is reported through CRServer_SendError with the formatted exception and
            ' the last step reached, and the exception is not rethrown.
            CRServer_SendError(FormatEx(ex), 0, "Server Connect", "Returning Connection Object at Line: " & strItem, "")
        Finally
            AppDomains = Nothing
            ConnectionObject = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Disconnects the session before removing it from SmartListener.
    ''' </summary>
    Private Sub Close() Implements PelreTo.PririRia.IServer.Close
        Disconnect()
        SmartListener.Remove(Me)
    End Sub

#Region " IServerFactory "

    ''' <summary>
    ''' Every call builds a new CRServer, so the whole constructor runs again. This includes the
    ''' config reads, possible config writes and directory checks.
    ''' </summary>
    Private Function GetServer() As PelreTo.PririRia.IServer Implements PelreTo.PririRia.IServerFactory.GetServer
        Return New CRServer()
    End Function

#End Region

End Class
