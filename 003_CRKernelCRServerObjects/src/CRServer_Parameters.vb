' Handles job parameter requests from a client: reading a parameter file, reading it merged with
' the system application domain's defaults, replacing its whole contents, setting one value and
' clearing it. Each request arrives as a CRSimpleMessage whose Message holds the parameter file
' path and whose UDF fields carry extra values. Each handler reads the server timeout, opens a
' CRParameterFunctions on that path, does its work, replies with a Complete CRProcessCommand and
' cleans up in a Finally block. The save, set and clear handlers first require the path to lie
' under a registered application domain folder through IsInAppDomainFolder. Errors go back to the
' client through CRServer_SendError.
Imports System.IO
Imports System.Threading
Imports PelreTo.PririRia

Imports CRAdmin.CRAdmin

Imports CRKernel.CRServerObjects.DebugServer

Partial Public Class CRServer
    Inherits PelreTo.PririRia.SmartConnection
    Implements PelreTo.PririRia.IServer, PelreTo.PririRia.IServerFactory

#Region " Parameter Support Functions "

    ''' <summary>
    ''' Expects a CRSimpleMessage whose Message is the parameter file path; the loaded collection is
    ''' sent back as PROCESSJOBPARAMETERS.
    ''' </summary>
    Private Sub ProcessRequestJobParameters(ByVal obj As Object)

        Dim pf As CRParameterFunctions = Nothing
        Dim pc As CRProcessCommand
        Dim Parameters As CRParametersCollection
        Dim AppDomainParamsLoc As String = ""
        Dim CRSrv As CRServerInit.CR.CRServerInitFile = Nothing
        Dim TimeOut As Integer = 600
        Dim csm As CRSimpleMessage

        ' The timeout comes from the init file with a floor of 30, and falls back to 600 when the
        ' file cannot be read; 45 stays 45 and 5 becomes 30.
        Try
            CRSrv = New CRServerInit.CR.CRServerInitFile
            TimeOut = CRSrv.ConfigSettings.ServerTimeout
            CRSrv.Cleanup()
            CRSrv = Nothing

            If TimeOut < 30 Then TimeOut = 30

        Catch
            TimeOut = 600

        Finally
            If Not CRSrv Is Nothing Then
                CRSrv.Cleanup()
                CRSrv = Nothing
            End If
        End Try


        Try
            If TypeOf obj Is CRSimpleMessage Then

                csm = CType(obj, CRSimpleMessage)

                AppDomainParamsLoc = csm.Message
                pf = New CRParameterFunctions(AppDomainParamsLoc, TimeOut)
                pf.LoadParameterList()
                Parameters = pf.Parameters

                ' A Nothing collection after loading means the file could not be read; the path
                ' goes back with the error as its last argument.
                If Not Parameters Is Nothing Then
                    'send the commmand to have them push the list 

                    pc = New CRProcessCommand("PROCESSJOBPARAMETERS", CRProcessCommand.CRCommandState.Complete)
                    pc.ObjectToProcess = Parameters
                    Me.Send(pc)

                Else
                    CRServer_SendError("Error reading Parameters File", 0, "ProcessRequestJobParameters", "c. Attempting to Load Job Parameters File", AppDomainParamsLoc)

                End If
            Else
                CRServer_SendError("Expecting CRSimpleMessage", 0, "ProcessRequestJobParameters", "a. Checking for valid CRSimpleMessage in ProcessRequestJobParameters", "")


            End If

        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, "ProcessRequestJobParameters", "c. Attempting to Load Job Parameters File", AppDomainParamsLoc)
        Finally
            If Not pf Is Nothing Then
                pf.Cleanup()
                pf = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Like ProcessRequestJobParameters, but UDF1 names the system application domain whose default
    ''' parameters are merged in before the list is sent as PROCESSALLJOBPARAMETERS.
    ''' </summary>
    Private Sub ProcessRequestAllParameters(ByVal obj As Object)

        Dim pf As CRParameterFunctions = Nothing
        Dim pc As CRProcessCommand
        Dim Parameters As CRParametersCollection
        Dim AppDomainParamsLoc As String = ""
        Dim SystemAppDomain As String = "" 'So we know which list to pass back
        Dim CRSrv As CRServerInit.CR.CRServerInitFile = Nothing
        Dim TimeOut As Integer = 600

        Dim csm As CRSimpleMessage

        Try
            CRSrv = New CRServerInit.CR.CRServerInitFile
            TimeOut = CRSrv.ConfigSettings.ServerTimeout
            CRSrv.Cleanup()
            CRSrv = Nothing

            If TimeOut < 30 Then TimeOut = 30

        Catch
            TimeOut = 600

        Finally
            If Not CRSrv Is Nothing Then
                CRSrv.Cleanup()
                CRSrv = Nothing
            End If
        End Try

        Try

            If TypeOf obj Is CRSimpleMessage Then

                csm = CType(obj, CRSimpleMessage)

                AppDomainParamsLoc = csm.Message

                SystemAppDomain = csm.UDF1

                pf = New CRParameterFunctions(AppDomainParamsLoc, TimeOut)
                pf.LoadParameterList()
                Parameters = pf.Parameters

                ' The merge may put a new collection on pf where there was Nothing, so Parameters
                ' is read again afterwards and the value taken just above is replaced.
                SynchronizeWithAppDomainParameters(pf, SystemAppDomain)
                Parameters = pf.Parameters

                If Not Parameters Is Nothing Then

                    pc = New CRProcessCommand("PROCESSALLJOBPARAMETERS", CRProcessCommand.CRCommandState.Complete)
                    pc.ObjectToProcess = Parameters
                    Me.Send(pc)

                Else
                    CRServer_SendError("Error reading Parameters File", 0, "ProcessRequestAllParameters", "c. Attempting to Load Job Parameters File (both)", AppDomainParamsLoc)

                End If
            Else
                CRServer_SendError("Expecting CRSimpleMessage", 0, "ProcessRequestAllParameters", "a. Checking for valid CRSimpleMessage in ProcessRequestAllParameters", "")

            End If

        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, "ProcessRequestAllParameters", "c. Attempting to Load Job Parameters File (both)", AppDomainParamsLoc)
        Finally
            If Not pf Is Nothing Then
                pf.Cleanup()
                pf = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds to CRParam's list every parameter from Parameters\&lt;SystemAppDomain&gt;.xml under
    ''' StartupPath whose name it does not already hold, leaving existing values untouched. For
    ''' example, a list holding A=1 merged with a defaults file holding A=2 and B=3 ends up as A=1
    ''' and B=3. The defaults file is first copied over &lt;SystemAppDomain&gt;SysParams.crf in the
    ''' application base folder, and the merge reads from that copy. This method itself calls
    ''' nothing to write CRParam back to its file.
    ''' </summary>
    Public Sub SynchronizeWithAppDomainParameters(ByRef CRParam As CRAdmin.CRAdmin.CRParameterFunctions, ByVal SystemAppDomain As String)
        Dim InitFileName As String = ""
        Dim AppDomainPath As String = ""
        Dim AppDomainSysParamFile As String = ""
        Dim CRParamAppDomain As CRParameterFunctions = Nothing
        Dim prmTemp As CRParameter = Nothing
        Dim iLineFeed As String = vbCrLf
        Dim pFolder As String = ""

        Try
            ' StartupPath is used directly as a folder prefix, so it is expected to end with a
            ' separator.
            InitFileName = Me.StartupPath & "Parameters\" & SystemAppDomain & ".xml"

            ' Nothing happens unless IsPathInsideFolder accepts the built file name for the
            ' Parameters folder and the file exists, so an unknown domain leaves CRParam as it
            ' was.
            If IsPathInsideFolder(Me.StartupPath & "Parameters\", InitFileName) AndAlso File.Exists(InitFileName) Then

                AppDomainPath = System.AppDomain.CurrentDomain.BaseDirectory
                If AppDomainPath(AppDomainPath.Length - 1) <> "\" Then
                    AppDomainPath = AppDomainPath & "\"
                End If

                AppDomainSysParamFile = AppDomainPath & SystemAppDomain & "SysParams.crf"
                ' The same containment test guards the copy target; when it fails the method
                ' returns, and the Finally block still runs.
                If Not IsPathInsideFolder(AppDomainPath, AppDomainSysParamFile) Then Return
                ' Overwrites any earlier copy, so each call reads the current defaults.
                File.Copy(InitFileName, AppDomainSysParamFile, True)

                ' This reader uses a fixed timeout of 3 rather than the server setting that the
                ' callers use.
                CRParamAppDomain = New CRParameterFunctions(AppDomainSysParamFile, 3)

                If Not CRParamAppDomain Is Nothing Then
                    CRParamAppDomain.LoadParameterList()

                    'push app values into master list if they dont exist
                    If Not CRParamAppDomain.Parameters Is Nothing Then


                        If Not CRParam Is Nothing Then
                            ' An empty master list is created here so that defaults can still be
                            ' added, which is why the caller rereads pf.Parameters.
                            If CRParam.Parameters Is Nothing Then
                                CRParam.Parameters = New CRParametersCollection
                            End If

                            If Not CRParam.Parameters Is Nothing Then

                                For Each prmTemp In CRParamAppDomain.Parameters
                                    If Not prmTemp Is Nothing Then
                                        ' Matching is by DoesParameterExist on the name, so a
                                        ' default never overwrites a value already in the master
                                        ' list, and only the name and value are copied into a new
                                        ' CRParameter.
                                        If Not CRParam.Parameters.DoesParameterExist(prmTemp.pName) Then
                                            CRParam.Parameters.Add(New CRParameter(prmTemp.pName, prmTemp.pValue))
                                        End If
                                    End If


                                Next
                            End If
                        End If
                    End If
                End If

            End If

        Catch ex As Exception

        Finally
            ' Any exception in the merge is absorbed, so the caller goes on with whatever the
            ' master list held at that point; the defaults reader is cleaned up either way.
            If Not CRParamAppDomain Is Nothing Then
                CRParamAppDomain.Cleanup()
                CRParamAppDomain = Nothing
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Replaces the whole parameter file with the collection carried in csm.Obj and replies OK. It
    ''' first checks that Obj has the right type and that the Message path lies under an application
    ''' domain folder.
    ''' </summary>
    Private Sub ProcessSaveJobParameters(ByVal obj As Object)

        Dim pf As CRParameterFunctions = Nothing
        Dim pc As CRProcessCommand
        Dim Parameters As CRParametersCollection = Nothing
        Dim prmTemp As CRParameter = Nothing
        Dim AppDomainParamsLoc As String
        Dim csm As CRSimpleMessage = New CRSimpleMessage("None")
        Dim CRSrv As CRServerInit.CR.CRServerInitFile = Nothing
        Dim TimeOut As Integer = 600

        Try
            AppDomainParamsLoc = ""

            CRSrv = New CRServerInit.CR.CRServerInitFile
            TimeOut = CRSrv.ConfigSettings.ServerTimeout
            CRSrv.Cleanup()
            CRSrv = Nothing

            If TimeOut < 30 Then TimeOut = 30
        Catch
            TimeOut = 600

        Finally
            If Not CRSrv Is Nothing Then
                CRSrv.Cleanup()
                CRSrv = Nothing
            End If
        End Try

        If TypeOf obj Is CRSimpleMessage Then

            Try

                csm = CType(obj, CRSimpleMessage)


                ' A missing Obj and a wrong type are reported separately through the last argument
                ' of the error, and each Return still runs the Finally below.
                If Not csm.Obj Is Nothing Then
                    If Not (TypeOf csm.Obj Is CRParametersCollection) Then
                        CRServer_SendError("Expecting CRParametersCollection", 0, "ProcessSaveJobParameters", "a. Checking for valid CRParametersCollection in ProcessSaveJobParameters", "Invalid Type")
                        Return

                    End If
                Else
                    CRServer_SendError("Expecting CRParametersCollection", 0, "ProcessSaveJobParameters", "a. Checking for valid CRParametersCollection in ProcessSaveJobParameters", "Value is Nothing")
                    Return
                End If

                Parameters = CType(csm.Obj, CRParametersCollection)
                AppDomainParamsLoc = csm.Message
                If Not IsInAppDomainFolder(AppDomainParamsLoc) Then
                    CRServer_SendError("Invalid Parameters File location", 0, "ProcessSaveJobParameters", "b. Checking Parameters File location in ProcessSaveJobParameters", AppDomainParamsLoc)
                    Return
                End If

                pf = New CRParameterFunctions(AppDomainParamsLoc, TimeOut)

                ' Clearing first makes the file hold exactly the received names and values
                ' afterwards, with nothing left over from before.
                pf.ClearParameters()

                ' Each received parameter is written through AddParameter by name and value only.
                For Each prmTemp In Parameters
                    pf.AddParameter(prmTemp.pName, prmTemp.pValue)
                Next

                pc = New CRProcessCommand("PROCESSSAVEJOBPARAMETERS", CRProcessCommand.CRCommandState.Complete)

                pc.ObjectToProcess = New CRSimpleMessage("OK")
                Me.Send(pc)

            Catch ex As Exception
                CRServer_SendError(FormatEx(ex), 0, "ProcessSaveJobParameters", "c. Attempting to Save Job Parameters", AppDomainParamsLoc)
            Finally
                If Not pf Is Nothing Then
                    pf.Cleanup()
                    pf = Nothing
                End If

                ' Empties the collection taken from csm.Obj on every path once it has been
                ' assigned, including the Return after a failed folder check.
                If Not Parameters Is Nothing Then
                    Parameters.Clear()
                    Parameters = Nothing
                End If

                If Not prmTemp Is Nothing Then
                    prmTemp = Nothing
                End If

                If Not csm Is Nothing Then
                    csm = Nothing
                End If
            End Try
        Else
            CRServer_SendError("Expecting CRSimpleMessage", 0, "ProcessSaveJobParameters", "a. Checking for valid CRSimpleMessage in ProcessSaveJobParameters", "")
        End If

    End Sub

    ''' <summary>
    ''' Sets one parameter: Message is the file path, UDF1 the name and UDF2 the value, and the
    ''' reply is an OK message under PROCESSSETJOBPARAMETER.
    ''' </summary>
    Private Sub ProcessSetJobParameter(ByVal obj As Object)

        Dim pf As CRParameterFunctions = Nothing
        Dim pc As CRProcessCommand
        Dim ParamName, ParamValue, AppDomainParamsLoc As String
        Dim csm As CRSimpleMessage = New CRSimpleMessage("None")
        Dim CRSrv As CRServerInit.CR.CRServerInitFile = Nothing
        Dim TimeOut As Integer = 600

        AppDomainParamsLoc = ""

        Try
            CRSrv = New CRServerInit.CR.CRServerInitFile
            TimeOut = CRSrv.ConfigSettings.ServerTimeout
            CRSrv.Cleanup()
            CRSrv = Nothing

            If TimeOut < 30 Then TimeOut = 30

        Catch
            TimeOut = 600
        Finally
            If Not CRSrv Is Nothing Then
                CRSrv.Cleanup()
                CRSrv = Nothing
            End If
        End Try


        If TypeOf obj Is CRSimpleMessage Then

            Try

                csm = CType(obj, CRSimpleMessage)
                AppDomainParamsLoc = csm.Message
                ' A path outside every application domain folder is refused before any file is
                ' opened.
                If Not IsInAppDomainFolder(AppDomainParamsLoc) Then
                    CRServer_SendError("Invalid Parameters File location", 0, "ProcessSetJobParameter", "b. Checking Parameters File location in ProcessSetJobParameter", AppDomainParamsLoc)
                    Return
                End If
                ParamName = csm.UDF1 'ParamName
                ParamValue = csm.UDF2 'ParamValue

                pf = New CRParameterFunctions(AppDomainParamsLoc, TimeOut)

                pf.AddParameter(ParamName, ParamValue)

                pc = New CRProcessCommand("PROCESSSETJOBPARAMETER", CRProcessCommand.CRCommandState.Complete)
                pc.ObjectToProcess = New CRSimpleMessage("OK")
                Me.Send(pc)

            Catch ex As Exception
                CRServer_SendError(FormatEx(ex), 0, "ProcessSetJobParameter", "c. Attempting to Set Job Parameter", AppDomainParamsLoc)

            Finally
                If Not pf Is Nothing Then
                    pf.Cleanup()
                    pf = Nothing
                End If

                If Not csm Is Nothing Then
                    csm = Nothing
                End If

            End Try
        Else
            CRServer_SendError("Expecting CRSimpleMessage", 0, "ProcessSetJobParameter", "a. Checking for valid CRSimpleMessage in ProcessSetJobParameter", "")
        End If

    End Sub

    ''' <summary>
    ''' Empties the parameter file named in Message after the same folder check, then replies OK
    ''' under PROCESSCLEARPARAMETERS.
    ''' </summary>
    Private Sub ProcessClearParameters(ByVal obj As Object)

        Dim pf As CRParameterFunctions = Nothing
        Dim pc As CRProcessCommand
        Dim AppDomainParamsLoc As String = ""
        Dim csm As CRSimpleMessage = Nothing
        Dim CRSrv As CRServerInit.CR.CRServerInitFile = Nothing
        Dim TimeOut As Integer = 600

        Try
            CRSrv = New CRServerInit.CR.CRServerInitFile
            TimeOut = CRSrv.ConfigSettings.ServerTimeout
            CRSrv.Cleanup()
            CRSrv = Nothing

            If TimeOut < 30 Then TimeOut = 30

        Catch
            TimeOut = 600

        Finally
            If Not CRSrv Is Nothing Then
                CRSrv.Cleanup()
                CRSrv = Nothing
            End If
        End Try

        If TypeOf obj Is CRSimpleMessage Then

            Try

                csm = CType(obj, CRSimpleMessage)
                AppDomainParamsLoc = csm.Message
                If Not IsInAppDomainFolder(AppDomainParamsLoc) Then
                    CRServer_SendError("Invalid Parameters File location", 0, "ProcessClearParameters", "b. Checking Parameters File location in ProcessClearParameters", AppDomainParamsLoc)
                    Return
                End If

                pf = New CRParameterFunctions(AppDomainParamsLoc, TimeOut)

                pf.ClearParameters()

                pc = New CRProcessCommand("PROCESSCLEARPARAMETERS", CRProcessCommand.CRCommandState.Complete)
                pc.ObjectToProcess = New CRSimpleMessage("OK")
                Me.Send(pc)

            Catch ex As Exception
                CRServer_SendError(FormatEx(ex), 0, "ProcessClearParameters", "c. Attempting to Clear Job Parameters", AppDomainParamsLoc)

            Finally
                If Not pf Is Nothing Then
                    pf.Cleanup()
                    pf = Nothing
                End If

                If Not csm Is Nothing Then
                    csm = Nothing
                End If
            End Try

        Else
            CRServer_SendError("Expecting CRSimpleMessage", 0, "ProcessClearParameters", "a. Checking for valid CRSimpleMessage in ProcessClearParameters", "")
        End If

    End Sub

    'A job's parameter file lives under its application domain's folder
    Private Function IsInAppDomainFolder(ByVal FileName As String) As Boolean
        ' The application domain list is read fresh on each call. Each domain's folder is
        ' m_FilePath, a backslash and m_ApplicationDomainName. The first folder that
        ' IsPathUnderFolder accepts for the file returns True, and an empty list gives False.
        Dim adf As New Server_ApplicationDomainFunctions
        adf.ReadAppDomainFile()
        For Each ad As CRApplicationDomain In adf.AppDomains
            If IsPathUnderFolder(FileName, ad.m_FilePath & "\" & ad.m_ApplicationDomainName) Then Return True
        Next
        Return False
    End Function

#End Region
End Class
