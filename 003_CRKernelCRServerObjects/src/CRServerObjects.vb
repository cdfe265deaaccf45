' Server-side handlers for the CRServer partial class: each Process method takes the object a
' client command carries, checks its type where that matters, does one job, and answers through
' Send with a terminal CRProcessCommand whose name tells the client what it holds. Handled
' failures go back to the client as a PROCESSSERVERERROR packet built by CRServer_SendError, so
' the handlers themselves do not rethrow. Application domain add, edit and delete each change the
' domain file, reread it, return the whole list, then tell the scheduler service, if it is
' running, with a custom command that differs per change. ProcessClientInfo stores m_ClientInfo,
' which ProcessPing later reads for its log line. CleanupOldODBCReferences rewrites
' CRAssemblies.xml without its Microsoft.Data.Odbc entry.
Option Explicit On 
Option Strict On

Imports System.IO
Imports System.ServiceProcess
Imports PelreTo.PririRia
Imports CRODBC.CRODBC
Imports CRServerInit.CR
Imports CRUsersRoles.CRAdmin
Imports CRAdmin.CRAdmin
Imports XDoc.CRDocument

Partial Public Class CRServer
    Inherits SmartConnection
    Implements IServer
    Implements IServerFactory

#Region " Routine Server Functions: Deprecate "

    ''' <summary>
    ''' Loads the assembly list from CRAssemblies.xml in the application folder and writes it back
    ''' only when a Microsoft.Data.Odbc entry was found, so an unchanged file is never rewritten.
    ''' Any error is swallowed and the helper is still cleaned up in Finally.
    ''' </summary>
    Private Sub CleanupOldODBCReferences()
        Dim assemblyFuncs As CRAssemblyFunctions = Nothing
        Try
            Dim currAssy As CRAssembly

            Dim basePath As String = AppDomain.CurrentDomain.BaseDirectory
            ' Makes sure the folder ends in a backslash before file names are appended, e.g.
            ' "C:\App" becomes "C:\App\" while "C:\App\" is left alone.
            If Not (basePath.Substring(basePath.Length - 1, 1) = "\") Then
                basePath = basePath & "\"
            End If
            assemblyFuncs = New CRAssemblyFunctions(basePath + "CRAssemblies.xml", 10)
            assemblyFuncs.LoadAssemblies()

            ' then check and see if it includes Microsoft.Data.Odbc
            Dim bMustRemove As Boolean = False
            If Not assemblyFuncs Is Nothing AndAlso _
                    Not assemblyFuncs.AssemblyCollection Is Nothing Then
                For Each currAssy In assemblyFuncs.AssemblyCollection
                    If currAssy.AssemblyName = "Microsoft.Data.Odbc" Then
                        bMustRemove = True
                        Exit For
                    End If
                Next
                If bMustRemove Then
                    ' Removal is by name after the scan, not inside the For Each, so the
                    ' collection is not changed while it is being enumerated.
                    assemblyFuncs.AssemblyCollection.Remove("Microsoft.Data.Odbc")
                    assemblyFuncs.WriteAssemblyFile()
                End If
            End If

        Catch ex As Exception
        Finally
            If Not assemblyFuncs Is Nothing Then assemblyFuncs.Cleanup()
            assemblyFuncs = Nothing
        End Try

    End Sub 'CleanupOldODBCReferences

#End Region

#Region " ProcessCommand_Handler INPUT "

    ''' <summary>
    ''' Keeps the client's identity for the life of this connection; ProcessPing is the reader shown
    ''' here, and it tolerates this never having been called.
    ''' </summary>
    Private Sub ProcessClientInfo(ByVal obj As Object)
        m_ClientInfo = CType(obj, CRClientInfo)
    End Sub

    Private Sub ProcessPing(ByVal obj As Object)

        Dim sRetVal As String = ""

        Try

            ' The OK reply is sent before any logging, so a failure to write the log can never
            ' turn a successful ping into an error.
            Dim responseCmd As New CRProcessCommand("PROCESSPING", CRProcessCommand.CRCommandState.bTerminal)
            responseCmd.ObjectToProcess = "OK"
            Send(responseCmd)

            Try
                Dim basePath As String = AppDomain.CurrentDomain.BaseDirectory
                If Not (basePath.Substring(basePath.Length - 1, 1) = "\") Then
                    basePath = basePath & "\"
                End If
                If Not (m_ClientInfo Is Nothing) Then
                    sRetVal = ""
                    If Not (m_ClientInfo.DNSName Is Nothing) Then sRetVal = sRetVal & m_ClientInfo.DNSName
                    If Not (m_ClientInfo.IPAddress Is Nothing) Then sRetVal = sRetVal & " - " & m_ClientInfo.IPAddress
                End If
                If sRetVal Is Nothing Then sRetVal = ""
                ' The inner Try swallows log failures, because the client has already had its
                ' answer.
                WriteSizedLog(basePath + "PING.LOG", "Ping called   (" & sRetVal & ")", 10240L)
            Catch ex As Exception
            End Try
        Catch ex As Exception

            ' send error packet TO the client
            Dim FormattedError = FormatEx(ex)
            CRServer_SendError(FormattedError, 0, "ProcessPing", "Simple Ping Service", "")
        End Try

    End Sub

    ''' <summary>
    ''' Any object that is not a CRSimpleMessage is not rejected; the path simply stays the empty
    ''' string and CRServerDirectoryInfo is built from that.
    ''' </summary>
    Private Sub ProcessSendDirectoryInfo(ByVal obj As Object)

        Dim VarPathSent As String = ""
        Dim sError As String

        Try
            Dim msg As CRSimpleMessage = Nothing

            If TypeOf obj Is CRSimpleMessage Then
                msg = CType(obj, CRSimpleMessage)
            End If

            If Not (msg Is Nothing) Then VarPathSent = msg.Message
            Dim responseCmd As New CRProcessCommand("PROCESSDIRECTORYINFO", CRProcessCommand.CRCommandState.bTerminal)
            Dim serverDirInfo As New CRServerDirectoryInfo(VarPathSent)
            responseCmd.ObjectToProcess = serverDirInfo
            Send(responseCmd)

        Catch ex As Exception

            ' send error packet TO the client
            sError = FormatEx(ex)
            ' The path the client asked for is put in the error's extra info so the client can see
            ' which folder failed.
            CRServer_SendError(sError, 0, "ProcessSendDirectoryInfo", _
                "Creation and return of Directory Info Structure", "VarPathSent: " & VarPathSent)

        End Try

    End Sub

    Private Sub ProcessSendSampleTextFile(ByVal obj As Object)

        ' The type check sits outside the Try because the Catch reads readSample.sFileName, which
        ' must already be a valid CRSampleTextFile.
        If Not TypeOf (obj) Is CRSampleTextFile Then
            CRServer_SendError("Expecting CRSampleTextFile Struct", 0, "ProcessSendSampleTextFile", _
                "Converting Serialized Packet to CRSampleTextFile", "")
            Exit Sub
        End If

        Dim readSample As CRSampleTextFile = CType(obj, CRSampleTextFile)

        Dim theSample() As String = Nothing
        Dim txthelp As TextHelperFunctions = New TextHelperFunctions()

        Try

            ' Reads up to lNumRecords lines of the named file with the requested encoding; the
            ' resulting string array is sent back as is.
            theSample = txthelp.GetSampleData(readSample.sFileName, _
                                               readSample.eEncoding, _
                                               readSample.lNumRecords)

            Dim responseCmd As New CRProcessCommand("PROCESSSAMPLETEXTFILE", CRProcessCommand.CRCommandState.bTerminal)
            responseCmd.ObjectToProcess = theSample
            Send(responseCmd)

        Catch ex As Exception

            ' send error packet TO the client
            Dim FormattedError = FormatEx(ex)
            CRServer_SendError(FormattedError, 0, "ProcessSendSampleTextFile", _
                "Return of Sample data from Text File", _
                "VarPathFileSent: " & readSample.sFileName)
        Finally
            txthelp = Nothing
        End Try


    End Sub


    ''' <summary>
    ''' The cast throws for any object that is not a CRSimpleMessage; that exception is not caught
    ''' here.
    ''' </summary>
    Private Sub ProcessMessage(ByVal obj As Object)

        Dim msg As CRSimpleMessage = CType(obj, CRSimpleMessage)

    End Sub

    ''' <summary>
    ''' Rereads the domain file on each request, so the list sent reflects the file as it is now
    ''' rather than any cached copy.
    ''' </summary>
    Private Sub ProcessRequestAppDomainList(ByVal obj As Object)

        ' list of app domains

        Dim appDomainFunctions As Server_ApplicationDomainFunctions

        Try

            appDomainFunctions = New Server_ApplicationDomainFunctions()

            appDomainFunctions.ReadAppDomainFile()

            Dim responseCmd As New CRProcessCommand("ADMIN_PROCESSAPPDOMAINLIST", CRProcessCommand.CRCommandState.bTerminal)
            responseCmd.ObjectToProcess = appDomainFunctions.AppDomains
            Send(responseCmd)

        Catch ex As Exception

            ' send error packet TO the client
            Dim FormattedError = FormatEx(ex)
            CRServer_SendError(FormattedError, 0, "ProcessRequestAppDomainList", _
                "Return of AppDomains Array", "")

        Finally
            appDomainFunctions = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Registers the domain, creates its Administer, Design and JobControl roles, gives them to
    ''' "administrator" and to the creator, then returns the refreshed list and notifies the
    ''' scheduler.
    ''' </summary>
    Private Sub ProcessAddAppDomain(ByVal obj As Object)

        Dim appDomainFunctions As Server_ApplicationDomainFunctions
        Dim newAppDomain As CRApplicationDomain = Nothing

        Dim bOk As Boolean = False
        Dim servControll As ServiceController = Nothing

        ' new app domain
        If Not TypeOf (obj) Is CRApplicationDomain Then
            CRServer_SendError("Expecting CRApplicationDomain Struct", 0, "ProcessAddAppDomain", _
                "Converting Serialized Packet to CRApplicationDomain", "")
            Exit Sub
        End If

        Try

            appDomainFunctions = New Server_ApplicationDomainFunctions()

            newAppDomain = CType(obj, CRApplicationDomain)
            ' The domain record is written first; if this throws, no roles are created and the
            ' client gets an error.
            appDomainFunctions.CreateNew(newAppDomain.m_ApplicationDomainName, _
                newAppDomain.m_UserWhoCreated, newAppDomain.m_FilePath)

            ' Now we create the Administer / Design / Job Control Roles for this app domain
            bOk = UserRoleFunctions.AddRole("Administer", newAppDomain.m_ApplicationDomainName)
            bOk = UserRoleFunctions.AddRole("Design", newAppDomain.m_ApplicationDomainName)
            bOk = UserRoleFunctions.AddRole("JobControl", newAppDomain.m_ApplicationDomainName)
            bOk = UserRoleFunctions.AddUserToRole("administrator", "Administer", newAppDomain.m_ApplicationDomainName)
            bOk = UserRoleFunctions.AddUserToRole("administrator", "Design", newAppDomain.m_ApplicationDomainName)
            bOk = UserRoleFunctions.AddUserToRole("administrator", "JobControl", newAppDomain.m_ApplicationDomainName)
            ' then, if it wasn't the administrator who did it, add the user to those three as well.
            If newAppDomain.m_UserWhoCreated.ToUpper <> "ADMINISTRATOR" Then
                bOk = UserRoleFunctions.AddUserToRole(newAppDomain.m_UserWhoCreated, "Administer", newAppDomain.m_ApplicationDomainName)
                bOk = UserRoleFunctions.AddUserToRole(newAppDomain.m_UserWhoCreated, "Design", newAppDomain.m_ApplicationDomainName)
                bOk = UserRoleFunctions.AddUserToRole(newAppDomain.m_UserWhoCreated, "JobControl", newAppDomain.m_ApplicationDomainName)
            End If

            ' Reread after CreateNew so the reply includes the new domain.
            appDomainFunctions.ReadAppDomainFile()

            Dim responseCmd As New CRProcessCommand("ADMIN_PROCESSAPPDOMAINLIST", CRProcessCommand.CRCommandState.bTerminal)
            responseCmd.ObjectToProcess = appDomainFunctions.AppDomains
            Send(responseCmd)

            Try
                ' The scheduler is told after the client already has its reply, and every failure
                ' here is ignored, so a stopped or missing service never affects the result.
                servControll = New ServiceController("PelroDorScheduler")
                If Not servControll Is Nothing Then
                    ' tell our scheduler our apps changed...
                    If servControll.Status = ServiceControllerStatus.Running Then
                        ' Command 201 is sent only after an add; edit sends 202 and delete sends
                        ' 203.
                        servControll.ExecuteCommand(201)
                    End If
                End If
            Catch
                ' ignore errors if the scheduler can't be notified.
            Finally
                If Not servControll Is Nothing Then
                    Try : servControll.Close() : Catch : End Try    ' Close throws where the service cannot be had
                    servControll = Nothing
                End If
            End Try

        Catch ex As Exception

            ' send error packet TO the client
            Dim FormattedError = FormatEx(ex)
            CRServer_SendError(FormattedError, 0, "ProcessAddAppDomain", _
                "Creates new App Domain and returns updated array", _
                "VarAppDomainName: " & newAppDomain.m_ApplicationDomainName & _
                " VarAppDomainPath: " & newAppDomain.m_FilePath)

        Finally
            appDomainFunctions = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Reads the server timeout, finds the domain's scheduler file, removes the domain and its
    ''' three roles, replaces that scheduler file with a fresh one, returns the list and notifies
    ''' the scheduler.
    ''' </summary>
    Private Sub ProcessDeleteAppDomain(ByVal obj As Object)

        Dim currAppDomain As CRApplicationDomain
        Dim appDomainFunctions As Server_ApplicationDomainFunctions
        Dim VarAppDomain As String = ""

        Dim sDestFile As String = ""
        Dim s As ServiceController = Nothing

        ' This block checks the server initialization file and retrieves the 
        ' server timeout value which it uses when it instantiates the 
        ' scheduler software in this method
        Dim serverInitFile As CRServerInitFile = Nothing
        Dim sTimeout As Integer = 600
        Try
            serverInitFile = New CRServerInitFile()
            ' Timeout rules: a setting of 10 is raised to 30, a setting of 900 is kept, and any
            ' failure reading the file gives 600.
            sTimeout = serverInitFile.ConfigSettings.ServerTimeout
            serverInitFile.Cleanup()
            serverInitFile = Nothing
            If sTimeout < 30 Then sTimeout = 30   ' demand at least 30 seconds
        Catch
            ' any error and we switch silently to 10 minutes
            sTimeout = 600
        Finally
            ' Only runs cleanup when an exception struck before the Try block already cleaned up
            ' and cleared the reference.
            If Not serverInitFile Is Nothing Then
                serverInitFile.Cleanup()
                serverInitFile = Nothing
            End If
        End Try

        ' The timeout is read before the type check, so a wrong packet still costs a read of the
        ' init file.
        If Not TypeOf (obj) Is String Then
            CRServer_SendError("Expecting String of Application Domain Name", 0, _
                "ProcessDeleteAppDomain", "Converting Serialized Packet to String", "")
            Exit Sub
        End If

        Dim sched As CRScheduler.CRServerObjects.CRSchedulerFunctions = Nothing

        Try

            appDomainFunctions = New Server_ApplicationDomainFunctions()
            ' The file is read before deletion because the scheduler path can only be found while
            ' the domain entry still exists.
            appDomainFunctions.ReadAppDomainFile()

            VarAppDomain = CType(obj, String)
            Dim bOk As Boolean = False
            If Not appDomainFunctions.AppDomains Is Nothing Then
                For Each currAppDomain In appDomainFunctions.AppDomains
                    ' Names match regardless of case and the loop does not stop early, so if
                    ' several entries match the last one's path wins.
                    If currAppDomain.m_ApplicationDomainName.ToUpper = VarAppDomain.ToUpper Then
                        ' The path is joined directly, so m_FilePath must already end in a
                        ' separator: "D:\Apps\" and "Sales" give "D:\Apps\Sales\CRScheduler.xml".
                        sDestFile = currAppDomain.m_FilePath & currAppDomain.m_ApplicationDomainName & "\CRScheduler.xml"
                        bOk = True
                    End If
                Next currAppDomain
            End If
            appDomainFunctions.DeleteApplicationDomain(VarAppDomain)

            ' Reread after the delete so the list sent back no longer contains the domain.
            appDomainFunctions.ReadAppDomainFile()

            ' Role traces are removed even when no matching domain was found in the file.
            UserRoleFunctions.DeleteAllTracesOfRole("Administer", VarAppDomain)
            UserRoleFunctions.DeleteAllTracesOfRole("Design", VarAppDomain)
            UserRoleFunctions.DeleteAllTracesOfRole("JobControl", VarAppDomain)
            ' Now, the user requested scheduler is also deleted:
            If bOk Then
                If (File.Exists(sDestFile)) Then
                    Try
                        ' The old scheduler file is deleted and a new empty one created with the
                        ' timeout from above; failures here are ignored so the reply is still
                        ' sent.
                        File.Delete(sDestFile)
                        sched = New CRScheduler.CRServerObjects.CRSchedulerFunctions(sDestFile, sTimeout)
                        sched.CreateNew()
                    Catch
                    End Try
                End If
            End If

            Dim responseCmd As New CRProcessCommand("ADMIN_PROCESSAPPDOMAINLIST", CRProcessCommand.CRCommandState.bTerminal)
            responseCmd.ObjectToProcess = appDomainFunctions.AppDomains
            Send(responseCmd)

            Try
                s = New ServiceController("PelroDorScheduler")
                If Not s Is Nothing Then
                    ' tell our scheduler our apps changed...
                    If s.Status = ServiceControllerStatus.Running Then
                        s.ExecuteCommand(203)
                    End If
                End If
            Catch
                ' ignore errors if the scheduler can't be notified.
            Finally
                If Not s Is Nothing Then
                    Try : s.Close() : Catch : End Try    ' Close throws where the service cannot be had
                    s = Nothing
                End If
            End Try

        Catch ex As Exception

            ' send error packet TO the client
            Dim FormattedError = FormatEx(ex)
            CRServer_SendError(FormattedError, 0, "ProcessDeleteAppDomain", "Deletes an App Domain and returns updated array", _
                "VarAppDomain: " & VarAppDomain)

        Finally
            appDomainFunctions = Nothing
            currAppDomain = Nothing
            ' The scheduler helper exists only when a file was recreated, hence the Nothing check
            ' before Cleanup.
            If Not sched Is Nothing Then sched.Cleanup()
            sched = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' An edit is carried out as delete then recreate with the submitted name, creator and path, so
    ''' if CreateNew fails after the delete the entry is gone from the file and the client gets an
    ''' error.
    ''' </summary>
    Private Sub ProcessEditAppDomain(ByVal obj As Object)

        Dim appDomainFunctions As Server_ApplicationDomainFunctions
        Dim editAppDomain As CRApplicationDomain

        Dim VarAppDomainName = ""
        Dim VarAppDomainPath = ""

        Dim s As ServiceController = Nothing

        If Not TypeOf (obj) Is CRApplicationDomain Then
            CRServer_SendError("Expecting CRApplicationDomain Struct", 0, "ProcessEditAppDomain", _
                "Converting Serialized Packet to CRApplicationDomain", "")
            Exit Sub
        End If

        Try

            appDomainFunctions = New Server_ApplicationDomainFunctions()

            editAppDomain = CType(obj, CRApplicationDomain)
            VarAppDomainName = editAppDomain.m_ApplicationDomainName
            VarAppDomainPath = editAppDomain.m_FilePath
            Dim sCreator As String = editAppDomain.m_UserWhoCreated

            ' Roles are not touched here; they are keyed by domain name, which the delete and
            ' recreate keep the same.
            appDomainFunctions.DeleteApplicationDomain(VarAppDomainName)
            appDomainFunctions.CreateNew(VarAppDomainName, sCreator, VarAppDomainPath)
            appDomainFunctions.ReadAppDomainFile()

            Dim responseCmd As New CRProcessCommand("ADMIN_PROCESSAPPDOMAINLIST", CRProcessCommand.CRCommandState.bTerminal)
            responseCmd.ObjectToProcess = appDomainFunctions.AppDomains
            Send(responseCmd)

            Try
                s = New ServiceController("PelroDorScheduler")
                If Not s Is Nothing Then
                    ' tell our scheduler our apps changed...
                    If s.Status = ServiceControllerStatus.Running Then
                        s.ExecuteCommand(202)
                    End If
                End If
            Catch
                ' ignore errors if the scheduler can't be notified.
            Finally
                If Not s Is Nothing Then
                    Try : s.Close() : Catch : End Try    ' Close throws where the service cannot be had
                    s = Nothing
                End If
            End Try

        Catch ex As Exception

            ' send error packet TO the client
            Dim FormattedError = FormatEx(ex)
            CRServer_SendError(FormattedError, 0, "ProcessEditAppDomain", "Updates the App Domain Information and returns array", _
                "VarAppDomainName: " & VarAppDomainName & " VarAppDomainPath: " & VarAppDomainPath)

        Finally
            appDomainFunctions = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Replies "YES" or "NO"; File.Exists returns False instead of throwing for empty, invalid or
    ''' unreadable paths, so only a packet that is not a String reaches the Catch.
    ''' </summary>
    Private Sub ProcessDoesFileExist(ByVal obj As Object)

        Dim VarFilePath As String = ""

        Try

            Dim responseCmd As New CRProcessCommand("SERVER_DOESFILEEXIST", CRProcessCommand.CRCommandState.bTerminal)

            ' A non-String object makes this cast throw, which is reported to the client as an
            ' error packet.
            VarFilePath = CType(obj, String)
            Dim sReply As String = "NO"
            If File.Exists(VarFilePath) = False Then
                sReply = "NO"
            Else
                sReply = "YES"
            End If

            responseCmd.ObjectToProcess = sReply
            Send(responseCmd)

        Catch ex As Exception

            ' send error packet TO the client
            Dim FormattedError = FormatEx(ex)
            CRServer_SendError(FormattedError, 0, "ProcessDoesFileExist", _
                "Checks for the existence of a file", "VarFilePath: " & VarFilePath)

        End Try

    End Sub


#End Region


#Region " Other ProcessCommand Events INPUT "

    ''' <summary>
    ''' When the base connection reports that it closed, this server object closes itself too.
    ''' </summary>
    Private Sub CRServer_ConnectionClosed() Handles MyBase.ConnectionClosed

        Me.Close()

    End Sub

    ''' <summary>
    ''' Wraps the error details in a CRServerError and sends it as a terminal PROCESSSERVERERROR
    ''' command; every caller here passes 0 as the code, so clients tell errors apart by message and
    ''' function name.
    ''' </summary>
    Private Sub CRServer_SendError(ByVal sErrMsg As String, ByVal sErrCode As Short, _
        ByVal sFromFunction As String, ByVal sAttempting As String, Optional ByVal sOther As String = "")

        Dim newError As New CRServerError()

        Dim sendError As New CRProcessCommand("PROCESSSERVERERROR", CRProcessCommand.CRCommandState.bTerminal)
        newError.ErrorMessage = sErrMsg
        newError.ErrorCode = sErrCode
        newError.FromServerFunction = sFromFunction
        newError.AttemptingWhat = sAttempting
        newError.OtherInfo = sOther
        sendError.ObjectToProcess = newError
        Send(sendError)

    End Sub

    Private Sub ProcessRequestDSNList(ByVal obj As Object)

        Dim odbcData As CRODBCHelper
        Dim dtDSNList As DataTable

        Try

            odbcData = New CRODBCHelper()
            ' On a False result the helper's own code and message are sent; Str puts a leading
            ' space before a non-negative number, so code 5 and message "x" give "( 5)x".
            If odbcData.BuildDSNDataTable() Then
                dtDSNList = odbcData.DSNDataTable
                Dim responseCmd As New CRProcessCommand("PROCESSDSNLIST", CRProcessCommand.CRCommandState.bTerminal)
                responseCmd.ObjectToProcess = dtDSNList
                Send(responseCmd)
            Else
                CRServer_SendError("(" & Str(odbcData.ErrorCode) & ")" & odbcData.ErrorMessage, 0, _
                    "ProcessRequestDSNList", "Extracts a list of available ODBC DSNs", "")
            End If

        Catch ex As Exception

            ' send error packet TO the client
            Dim FormattedError = FormatEx(ex)
            CRServer_SendError(FormattedError, 0, "ProcessRequestDSNList", "Extracts a list of available ODBC DSNs", "")

        Finally
            ' The table and helper are simply dropped; nothing is disposed.
            dtDSNList = Nothing
            odbcData = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Expects a connection string, opens it as an Oledb connection, and returns the table list as
    ''' a DataTable.
    ''' </summary>
    Private Sub ProcessRequestODBCTables(ByVal obj As Object)

        Dim sConnectionString As String = ""
        Dim dtTableList As DataTable
        Dim tableName As String = ""

        If Not TypeOf (obj) Is String Then
            CRServer_SendError("Expecting Connect String", 0, "ProcessRequestODBCTables", _
                "a. Obtaining a list of tables from a ODBC Data Source", "")
            Return
        End If

        Dim dbInst As DBInstance.DatabaseClasses.DBInstance = Nothing

        Try

            sConnectionString = CType(obj, String)
            dbInst = New DBInstance.DatabaseClasses.DBInstance( _
               sConnectionString, DBInstance.DatabaseClasses.ConnectionTypes.Oledb)
            ' Connect happens inside the Try so a bad connection string is reported with that
            ' string in the error's extra info.
            dbInst.Connect()
            dtTableList = dbInst.GetTables("*").AsDataTable()
            Dim responseCmd As New CRProcessCommand("PROCESSODBCTABLES", CRProcessCommand.CRCommandState.bTerminal)
            responseCmd.ObjectToProcess = dtTableList
            Send(responseCmd)

        Catch ex As Exception

            ' send error packet TO the client
            Dim FormattedError = FormatEx(ex)
            CRServer_SendError(FormattedError, 0, "ProcessRequestOdbcTables", _
                "c. Obtaining a list of tables from a Odbc Data Source", _
                "Connect String: " & sConnectionString)

        Finally
            dtTableList = Nothing
            ' Close is called whenever the instance was constructed, even when Connect or
            ' GetTables failed.
            If Not dbInst Is Nothing Then dbInst.Close()
            dbInst = Nothing
        End Try

    End Sub

#End Region


End Class
