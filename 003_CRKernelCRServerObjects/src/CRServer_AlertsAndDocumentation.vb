' Handles three server requests that arrive as plain objects: saving alert email settings and HTML
' template code, sending an alert email over SMTP, and building job documentation. Each handler
' first checks the object's type; on a mismatch it reports through CRServer_SendError and returns
' without sending a reply. Otherwise it does the work and sends a CRProcessCommand back through
' Me.Send, named after the request so the caller can match the answer. The two alert handlers
' reply with a CRSimpleMessage holding either the result or "[ERROR]: " plus the exception
' message. The documentation handler loads the application domain list, dispatches on the
' requested method, and sends the request object itself back, with a memory stream attached when
' one was produced.
Imports PelreTo.PririRia
Imports System.Data.Common
Imports CRKernel.DBUtilities

Imports PelreTo
Imports System.DirectoryServices
Imports CRFileUtils.CRFileUtils
Imports CRExceptions
Imports System.ServiceProcess
Imports System.IO
Imports VersionManagerLibrary.VersionManagerLibrary
Imports CRRetrieval
Imports Credentials.Credentials
Imports System.Math
Imports CRCrypto.CRCrypto
Imports CRKernel.CRServerComponents

Partial Public Class CRServer
    Inherits PelreTo.PririRia.SmartConnection
    Implements PelreTo.PririRia.IServer, PelreTo.PririRia.IServerFactory
#Region " Variable Declarations "
#End Region

#Region " ProcessSaveAlertConfigData "
    ''' <summary>
    ''' UDF1, UDF2 and UDF3 carry the subject, body and signature template code; a missing field
    ''' becomes an empty string, so SaveHTMLTemplateCode never receives Nothing.
    ''' </summary>
    Private Sub ProcessSaveAlertConfigData(ByVal obj As Object)
        Dim cei As QueryDesigner.AlertEmailConfigurationFiles
        Dim processCommand As PelreTo.PririRia.CRProcessCommand
        Dim thisMessage As New PelreTo.PririRia.CRSimpleMessage("None")
        Dim returnMessage As PelreTo.PririRia.CRSimpleMessage
        Dim returnString As String = ""
        Dim subjectCode As String = ""
        Dim bodyCode As String = ""
        Dim sigCode As String = ""

        'make sure it is the right object passed to us
        If (TypeOf (obj) Is PelreTo.PririRia.CRSimpleMessage) = False Then
            ' A wrong type gets only this error; no PROCESSSAVEALERTCONFIGDATA reply is sent.
            CRServer_SendError("Expecting CRSimpleMessage Structure", PelreTo.ConnectionProblemCodes.None, "ProcessSaveAlertConfigData", "a. Checking for valid structure in " & _
                               "ProcessSaveAlertConfigData", "")
            Exit Sub
        End If

        Try
            cei = New QueryDesigner.AlertEmailConfigurationFiles()
            thisMessage = CType(obj, PririRia.CRSimpleMessage)
            ' The colon keeps WriteConfigFile inside the single-line If, so the settings file is
            ' written only when Obj is an AlertEmailConfiguration. Otherwise only the template
            ' code below is saved.
            If TypeOf thisMessage.Obj Is QueryDesigner.AlertEmailConfiguration Then cei.ConfigSettings = CType(thisMessage.Obj, QueryDesigner.AlertEmailConfiguration) : cei.WriteConfigFile()

            If Not (thisMessage.UDF1 Is Nothing) Then subjectCode = thisMessage.UDF1
            If Not (thisMessage.UDF2 Is Nothing) Then bodyCode = thisMessage.UDF2
            If Not (thisMessage.UDF3 Is Nothing) Then sigCode = thisMessage.UDF3
            ' Runs whether or not the settings were written above.
            cei.SaveHTMLTemplateCode(subjectCode, bodyCode, sigCode)

            returnMessage = New PelreTo.PririRia.CRSimpleMessage("OK")
            ' Success reply carries the text "OK" under the same command name the error path uses.
            processCommand = New PelreTo.PririRia.CRProcessCommand("PROCESSSAVEALERTCONFIGDATA", CRProcessCommand.CRCommandState.CommandAction)
            processCommand.ObjectToProcess = returnMessage
            Me.Send(processCommand)
        Catch ex As Exception
            processCommand = New PelreTo.PririRia.CRProcessCommand("PROCESSSAVEALERTCONFIGDATA", CRProcessCommand.CRCommandState.CommandAction)
            ' Any exception in the steps above still produces a reply, its text prefixed with
            ' "[ERROR]: ", so the caller gets an answer on both paths.
            returnMessage = New PelreTo.PririRia.CRSimpleMessage("[ERROR]: " & ex.Message)
            processCommand.ObjectToProcess = returnMessage
            Me.Send(processCommand)
        Finally
            ' cei is Nothing here only if its constructor threw; in every other case Cleanup runs
            ' after success or failure.
            If Not (cei Is Nothing) Then cei.Cleanup() : cei = Nothing
        End Try
    End Sub
#End Region

#Region " ProcessSendAlertSMTPEmail "
    ''' <summary>
    ''' The UDF fields are read in a different order from the save handler: UDF1 is the HTML body,
    ''' UDF2 the plain body and UDF3 the subject.
    ''' </summary>
    Private Sub ProcessSendAlertSMTPEmail(ByVal obj As Object)
        Dim cei As QueryDesigner.AlertEmailConfiguration
        Dim processCommand As PelreTo.PririRia.CRProcessCommand
        Dim thisMessage As New PelreTo.PririRia.CRSimpleMessage("None")
        Dim returnMessage As PelreTo.PririRia.CRSimpleMessage
        Dim returnString As String = ""
        Dim subjectCode As String = ""
        Dim bodyCode As String = ""
        Dim plainBody As String = ""
        Dim newEmailBuilder As QueryDesigner.AlertEmailBuilder
        Dim emailReturn As String = ""

        'make sure it is the right object passed to us
        If (TypeOf (obj) Is PelreTo.PririRia.CRSimpleMessage) = False Then
            CRServer_SendError("Expecting CRSimpleMessage Structure", PelreTo.ConnectionProblemCodes.None, "ProcessSendAlertSMTPEmail", "a. Checking for valid structure in " & _
                               "ProcessSendAlertSMTPEmail", "")
            Exit Sub
        End If

        Try
            thisMessage = CType(obj, PririRia.CRSimpleMessage)
            ' If Obj is not an AlertEmailConfiguration, cei stays Nothing, reading its properties
            ' below raises an exception, and the Catch block turns that into an "[ERROR]: " reply.
            If TypeOf thisMessage.Obj Is QueryDesigner.AlertEmailConfiguration Then
                cei = CType(thisMessage.Obj, QueryDesigner.AlertEmailConfiguration)
            End If

            If Not (thisMessage.UDF1 Is Nothing) Then bodyCode = thisMessage.UDF1
            If Not (thisMessage.UDF2 Is Nothing) Then plainBody = thisMessage.UDF2
            If Not (thisMessage.UDF3 Is Nothing) Then subjectCode = thisMessage.UDF3

            newEmailBuilder = New QueryDesigner.AlertEmailBuilder(Nothing)
            ' Every SMTP setting comes from the configuration object sent with the request, not
            ' from a stored file.
            newEmailBuilder.SetSMTPConnectionInfo(cei.SMTPServer, cei.UserName, cei.Password, cei.Port, cei.SendFrom, cei.DisplayAs, cei.SubjectLine)

            ' The string SendAlertEmail returns is passed back to the caller unchanged as the
            ' message text.
            emailReturn = newEmailBuilder.SendAlertEmail(bodyCode, plainBody, subjectCode)
            returnMessage = New PelreTo.PririRia.CRSimpleMessage(emailReturn)

            processCommand = New PelreTo.PririRia.CRProcessCommand("PROCESSSENDALERTSMTPEMAIL", CRProcessCommand.CRCommandState.CommandAction)
            processCommand.ObjectToProcess = returnMessage
            Me.Send(processCommand)
        Catch ex As Exception
            processCommand = New PelreTo.PririRia.CRProcessCommand("PROCESSSENDALERTSMTPEMAIL", CRProcessCommand.CRCommandState.CommandAction)
            returnMessage = New PelreTo.PririRia.CRSimpleMessage("[ERROR]: " & ex.Message)
            processCommand.ObjectToProcess = returnMessage
            Me.Send(processCommand)
        Finally

        End Try

    End Sub
#End Region

#Region " BuildDocumentation "
    ''' <summary>
    ''' The DocumentationRequestReturn is both the request and the reply; the generated document
    ''' travels back in its ReturnMemoryStream.
    ''' </summary>
    Private Sub BuildDocumentation(ByVal obj As Object)
        Dim sfunc As CRAdmin.CRAdmin.Server_ApplicationDomainFunctions
        Dim ads As CRAdmin.CRAdmin.CRApplicationDomain()
        Dim processCommand As PririRia.CRProcessCommand
        Dim i As Integer = 0
        Dim mDocumentationBuilder As XDoc.DocumentationBuilder
        Dim thisList As ArrayList
        Dim thisReturnObj As PelreTo.PririRia.DocumentationRequestReturn
        Dim thisMemoryStream As MemoryStream = Nothing
        Dim errorMessage As String = ""

        ' The builder is created before the type check, so it exists even when the method exits
        ' early.
        mDocumentationBuilder = New XDoc.DocumentationBuilder()

        'make sure it is the right object passed to us
        If (TypeOf (obj) Is PelreTo.PririRia.DocumentationRequestReturn) = False Then
            CRServer_SendError("Expecting DocumentationRequestReturn Object", PelreTo.ConnectionProblemCodes.None, "BuildDocumentation", "a. Checking for valid DocumentationRequestReturn Object in " & _
                               "BuildDocumentation", "")
            Exit Sub
        End If
        Try
            thisReturnObj = CType(obj, PelreTo.PririRia.DocumentationRequestReturn)
            sfunc = New CRAdmin.CRAdmin.Server_ApplicationDomainFunctions()
            ' The application domain list is read from file on every call and passed to whichever
            ' documentation method runs.
            sfunc.ReadAppDomainFile()
            ads = sfunc.AppDomains
            sfunc = Nothing

            ' DocumentationMethod must match one of three exact strings. Any other value builds
            ' nothing, and the object is sent back without a stream.
            Select Case thisReturnObj.DocumentationMethod
                Case "LISTOFJOBS"
                    If Not thisReturnObj.ListOfJobs Is Nothing Then
                        thisList = New ArrayList()
                        ' Copies the job array into an ArrayList for the builder. For an empty
                        ' array, GetUpperBound(0) is -1, so the loop runs zero times and an empty
                        ' list is passed.
                        For i = 0 To thisReturnObj.ListOfJobs.GetUpperBound(0)
                            thisList.Add(thisReturnObj.ListOfJobs(i))
                        Next
                        ' A non-blank errorMessage after the call is reported as a fatal error.
                        ' The reply below is still sent, carrying whatever stream was returned.
                        thisMemoryStream = mDocumentationBuilder.DoListOfJobsDocumentation(thisList, thisReturnObj.AppDomainName, ads, thisReturnObj.CurrentUserName, TempFilesPath, ClientDOCXTemplateDirectory, errorMessage)
                        If errorMessage.Trim <> "" Then CRServer_SendError(errorMessage, PelreTo.ConnectionProblemCodes.FatalError, "BuildDocumentation", "Error building job documentation", "[LISTOFJOBS]")
                        If Not thisMemoryStream Is Nothing Then thisReturnObj.ReturnMemoryStream = thisMemoryStream
                    Else
                        ' With no job list, the error is reported, and the reply at the end still
                        ' goes out without a stream.
                        CRServer_SendError("No list of jobs to document has been specified", PelreTo.ConnectionProblemCodes.FatalError, "BuildDocumentation", "Error building job documentation", "[LISTOFJOBS]")

                    End If

                Case "ALLJOBS"
                    thisMemoryStream = mDocumentationBuilder.DoAllJobsDocumentation(thisReturnObj.AppDomainName, ads, thisReturnObj.CurrentUserName, TempFilesPath, ClientDOCXTemplateDirectory, errorMessage)
                    If errorMessage.Trim <> "" Then CRServer_SendError(errorMessage, PelreTo.ConnectionProblemCodes.FatalError, "BuildDocumentation", "Error building job documentation", "[ALLJOBS]")
                    If Not thisMemoryStream Is Nothing Then thisReturnObj.ReturnMemoryStream = thisMemoryStream
                Case "FROMSEQUENCE"
                    thisMemoryStream = mDocumentationBuilder.DoFromSequenceJobDocumentation(thisReturnObj.FromSequenceJobName, thisReturnObj.AppDomainName, ads, thisReturnObj.CurrentUserName, TempFilesPath, ClientDOCXTemplateDirectory, errorMessage)
                    If errorMessage.Trim <> "" Then CRServer_SendError(errorMessage, PelreTo.ConnectionProblemCodes.FatalError, "BuildDocumentation", "Error building job documentation", "[FROMSEQUENCE]")
                    If Not thisMemoryStream Is Nothing Then thisReturnObj.ReturnMemoryStream = thisMemoryStream
            End Select

            ' Reached on every path without an exception, including the error cases above, so the
            ' caller always gets the object back on those paths.
            processCommand = New PelreTo.PririRia.CRProcessCommand("PROCESSBUILDDOCUMENTATION", CRProcessCommand.CRCommandState.CommandAction)
            processCommand.ObjectToProcess = thisReturnObj
            Me.Send(processCommand)
        Catch ex As Exception
            ' On an exception only this error is sent; no PROCESSBUILDDOCUMENTATION reply follows.
            CRServer_SendError(FormatEx(ex), ConnectionProblemCodes.None, "BuildDocumentation", "c. Attempting to build job documentation", ex.Message)
        Finally
            ' Only references are cleared here. The memory stream is not touched, since it leaves
            ' attached to the reply object.
            If Not sfunc Is Nothing Then sfunc = Nothing
            If Not mDocumentationBuilder Is Nothing Then mDocumentationBuilder = Nothing
            ads = Nothing
            thisReturnObj = Nothing
        End Try

    End Sub
#End Region

End Class
