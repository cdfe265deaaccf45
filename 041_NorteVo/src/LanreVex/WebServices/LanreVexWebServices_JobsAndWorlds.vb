' Wraps a remote SOAP service as a client proxy. Each operation gets a blocking method that calls
' Invoke, plus two Async overloads that call InvokeAsync and report back through a Completed
' event. For the blocking form, Invoke returns an object array: slot 0 is the return value, and
' the later slots hold the ByRef parameters in declared order, which the method copies back to its
' caller. For the async form, a per-operation delegate field is created on first use and handed to
' InvokeAsync; when the reply arrives, the matching private handler repackages the
' InvokeCompletedEventArgs into operation-specific event arguments and raises the event. Each
' request array shown ends with cert, which is sent to the server like any other parameter.
Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Starts the job log events request and returns at once; the reply arrives later through
        ''' zentavioGetJobLogEventsInFileCompleted. ErrString is ByVal here, so any error text the
        ''' server sends back can only be read from the event arguments, not from the variable
        ''' passed in.
        ''' </summary>
        Public Overloads Sub zentavioGetJobLogEventsInFileAsync(ByVal JobLogFilePath As String, ByVal JobName As String, ByVal ErrString As String, ByVal cert As String, ByVal userState As Object)
            ' The completion delegate is built only on the first async call for this operation and
            ' is then reused by later calls on the same proxy instance, so repeated calls do not
            ' allocate a new delegate each time.
            If (Me.zentavioGetJobLogEventsInFileOperationCompleted Is Nothing) Then
                Me.zentavioGetJobLogEventsInFileOperationCompleted = AddressOf Me.OnbisGetJobLogEventsInFileOperationCompleted
            End If
            ' The object array must list the values in the same order as the proxy's declared
            ' parameters for this operation, because they are serialised by position. The
            ' operation name string selects which SOAP metadata is used. userState travels with
            ' the call and comes back unchanged in the event arguments, letting a caller tell
            ' overlapping requests apart.
            Me.InvokeAsync("zentavioGetJobLogEventsInFile", New Object() {JobLogFilePath, JobName, ErrString, cert}, Me.zentavioGetJobLogEventsInFileOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Runs when InvokeAsync finishes, whether the call succeeded, failed or was cancelled.
        ''' Under the event-based async pattern it is dispatched on the context captured when the
        ''' call started, such as a UI thread.
        ''' </summary>
        Private Sub OnbisGetJobLogEventsInFileOperationCompleted(ByVal arg As Object)
            ' zentavioGetJobLogEventsInFileCompletedEvent is the backing field Visual Basic
            ' creates for the event. Testing it skips building the event arguments when no handler
            ' is attached; in that case the reply is simply dropped.
            If (Not (Me.zentavioGetJobLogEventsInFileCompletedEvent) Is Nothing) Then
                ' The callback receives its argument as Object; the library supplies an
                ' InvokeCompletedEventArgs, and this cast recovers it.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results has the same slot layout as the synchronous Invoke array. On failure,
                ' Error carries the exception instead of it being thrown here, and Cancelled
                ' reports a CancelAsync made with this call's userState.
                RaiseEvent zentavioGetJobLogEventsInFileCompleted(Me, New zentavioGetJobLogEventsInFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The attribute supplies the SOAPAction header and the request and response namespaces.
        ''' With Literal use and Wrapped style, the parameters are sent as child elements of a
        ''' single element named after the operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/zentavioGetJobStatisticsInFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function zentavioGetJobStatisticsInFile(ByVal JobStatsFilePath As String, ByVal JobName As String, ByRef ErrString As String, ByVal cert As String) As JobStatistics()
            ' Blocks until the server replies. A SOAP fault or transport failure surfaces as an
            ' exception from Invoke, and in that case ErrString keeps the value the caller passed.
            ' Because ByRef parameters travel both ways, the current ErrString is also sent to the
            ' server as input.
            Dim results() As Object = Me.Invoke("zentavioGetJobStatisticsInFile", New Object() {JobStatsFilePath, JobName, ErrString, cert})
            ' ErrString is the only ByRef parameter, so it occupies slot 1, right after the return
            ' value, and overwrites the caller's variable.
            ErrString = CType(results(1), String)
            ' If slot 0 holds Nothing, CType to an array type yields Nothing rather than throwing,
            ' so callers should check the result before indexing it.
            Return CType(results(0), JobStatistics())
        End Function

        ''' <summary>
        ''' Passes Nothing as userState, so the Completed event's UserState is Nothing and cannot
        ''' tell this call apart from others started the same way.
        ''' </summary>
        Public Overloads Sub zentavioGetJobStatisticsInFileAsync(ByVal JobStatsFilePath As String, ByVal JobName As String, ByVal ErrString As String, ByVal cert As String)
            Me.zentavioGetJobStatisticsInFileAsync(JobStatsFilePath, JobName, ErrString, cert, Nothing)
        End Sub

        ''' <summary>
        ''' The ErrString passed here is only an input. The value the server sends back is available
        ''' only through the zentavioGetJobStatisticsInFileCompleted event arguments.
        ''' </summary>
        Public Overloads Sub zentavioGetJobStatisticsInFileAsync(ByVal JobStatsFilePath As String, ByVal JobName As String, ByVal ErrString As String, ByVal cert As String, ByVal userState As Object)
            If (Me.zentavioGetJobStatisticsInFileOperationCompleted Is Nothing) Then
                Me.zentavioGetJobStatisticsInFileOperationCompleted = AddressOf Me.OnbisGetJobStatisticsInFileOperationCompleted
            End If
            ' ErrString goes out with its current value. A non-Nothing userState must be unique
            ' among calls still pending on this proxy instance, or InvokeAsync rejects the new
            ' call.
            Me.InvokeAsync("zentavioGetJobStatisticsInFile", New Object() {JobStatsFilePath, JobName, ErrString, cert}, Me.zentavioGetJobStatisticsInFileOperationCompleted, userState)
        End Sub

        Private Sub OnbisGetJobStatisticsInFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.zentavioGetJobStatisticsInFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw Results array is handed over as is; the statistics array and the
                ' returned ErrString sit in slots 0 and 1, mirroring the synchronous method.
                RaiseEvent zentavioGetJobStatisticsInFileCompleted(Me, New zentavioGetJobStatisticsInFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The parameter order differs from the statistics call: JobName comes before the file
        ''' path. Both the signature and the object array below must keep that order so the server
        ''' receives each value under the right element name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/zentavioGetJobStatusInFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function zentavioGetJobStatusInFile(ByVal JobName As String, ByVal JobStatusFilePath As String, ByRef ErrString As String, ByVal cert As String) As JobStatus
            Dim results() As Object = Me.Invoke("zentavioGetJobStatusInFile", New Object() {JobName, JobStatusFilePath, ErrString, cert})
            ' As in the statistics call, the server's ErrString returns in slot 1 and replaces
            ' whatever the caller passed in.
            ErrString = CType(results(1), String)
            ' JobStatus is a single object rather than an array; if slot 0 is Nothing, the result
            ' is Nothing.
            Return CType(results(0), JobStatus)
        End Function

        ''' <summary>
        ''' Convenience overload that forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub zentavioGetJobStatusInFileAsync(ByVal JobName As String, ByVal JobStatusFilePath As String, ByVal ErrString As String, ByVal cert As String)
            Me.zentavioGetJobStatusInFileAsync(JobName, JobStatusFilePath, ErrString, cert, Nothing)
        End Sub

        Public Overloads Sub zentavioGetJobStatusInFileAsync(ByVal JobName As String, ByVal JobStatusFilePath As String, ByVal ErrString As String, ByVal cert As String, ByVal userState As Object)
            If (Me.zentavioGetJobStatusInFileOperationCompleted Is Nothing) Then
                Me.zentavioGetJobStatusInFileOperationCompleted = AddressOf Me.OnbisGetJobStatusInFileOperationCompleted
            End If
            ' The array repeats the JobName-then-path order of the synchronous call; swapping the
            ' two would send each value under the other's element name.
            Me.InvokeAsync("zentavioGetJobStatusInFile", New Object() {JobName, JobStatusFilePath, ErrString, cert}, Me.zentavioGetJobStatusInFileOperationCompleted, userState)
        End Sub

        Private Sub OnbisGetJobStatusInFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.zentavioGetJobStatusInFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The JobStatus result and the returned ErrString reach handlers in slots 0 and 1
                ' of Results.
                RaiseEvent zentavioGetJobStatusInFileCompleted(Me, New zentavioGetJobStatusInFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes a base directory plus control and status file names. There are no ByRef
        ''' parameters, so the string return is the only value read back from the reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/zentavioCleanupReportCache", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function zentavioCleanupReportCache(ByVal JobBaseDirectory As String, ByVal JobControlFile As String, ByVal JobStatusFile As String, ByVal cert As String) As String
            Dim results() As Object = Me.Invoke("zentavioCleanupReportCache", New Object() {JobBaseDirectory, JobControlFile, JobStatusFile, cert})
            ' Only slot 0 is read, because the operation has no ByRef parameters.
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' Forwards with Nothing as userState, like the other short overloads.
        ''' </summary>
        Public Overloads Sub zentavioCleanupReportCacheAsync(ByVal JobBaseDirectory As String, ByVal JobControlFile As String, ByVal JobStatusFile As String, ByVal cert As String)
            Me.zentavioCleanupReportCacheAsync(JobBaseDirectory, JobControlFile, JobStatusFile, cert, Nothing)
        End Sub

        Public Overloads Sub zentavioCleanupReportCacheAsync(ByVal JobBaseDirectory As String, ByVal JobControlFile As String, ByVal JobStatusFile As String, ByVal cert As String, ByVal userState As Object)
            If (Me.zentavioCleanupReportCacheOperationCompleted Is Nothing) Then
                Me.zentavioCleanupReportCacheOperationCompleted = AddressOf Me.OnbisCleanupReportCacheOperationCompleted
            End If
            ' Sends four values, cert last; the string reply will be in slot 0 of the event's
            ' Results.
            Me.InvokeAsync("zentavioCleanupReportCache", New Object() {JobBaseDirectory, JobControlFile, JobStatusFile, cert}, Me.zentavioCleanupReportCacheOperationCompleted, userState)
        End Sub

        Private Sub OnbisCleanupReportCacheOperationCompleted(ByVal arg As Object)
            If (Not (Me.zentavioCleanupReportCacheCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent zentavioCleanupReportCacheCompleted(Me, New zentavioCleanupReportCacheCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends an executable path and a command-line string and returns the server's string
        ''' reply. On the client side, Invoke still blocks until that reply arrives, so this method
        ''' waits for the SOAP response like every other synchronous call here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/zentavioRunProgramAndNoWait", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function zentavioRunProgramAndNoWait(ByVal EXEFilePath As String, ByVal CmdLineParameters As String, ByVal cert As String) As String
            ' The three values follow the declared parameter order; CmdLineParameters is passed as
            ' one string and is not split or quoted here.
            Dim results() As Object = Me.Invoke("zentavioRunProgramAndNoWait", New Object() {EXEFilePath, CmdLineParameters, cert})
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub zentavioRunProgramAndNoWaitAsync(ByVal EXEFilePath As String, ByVal CmdLineParameters As String, ByVal cert As String)
            Me.zentavioRunProgramAndNoWaitAsync(EXEFilePath, CmdLineParameters, cert, Nothing)
        End Sub

        ''' <summary>
        ''' The fire-and-return call also has an async form. Its result string arrives through
        ''' zentavioRunProgramAndNoWaitCompleted.
        ''' </summary>
        Public Overloads Sub zentavioRunProgramAndNoWaitAsync(ByVal EXEFilePath As String, ByVal CmdLineParameters As String, ByVal cert As String, ByVal userState As Object)
            If (Me.zentavioRunProgramAndNoWaitOperationCompleted Is Nothing) Then
                Me.zentavioRunProgramAndNoWaitOperationCompleted = AddressOf Me.OnbisRunProgramAndNoWaitOperationCompleted
            End If
            ' The three-element array matches the synchronous call, so handlers find the reply
            ' string in slot 0 of Results.
            Me.InvokeAsync("zentavioRunProgramAndNoWait", New Object() {EXEFilePath, CmdLineParameters, cert}, Me.zentavioRunProgramAndNoWaitOperationCompleted, userState)
        End Sub

        Private Sub OnbisRunProgramAndNoWaitOperationCompleted(ByVal arg As Object)
            If (Not (Me.zentavioRunProgramAndNoWaitCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent zentavioRunProgramAndNoWaitCompleted(Me, New zentavioRunProgramAndNoWaitCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Four ByRef strings make this the largest reply in the proxy. The header, body and footer
        ''' HTML and the error text are all sent with their current values and then replaced from
        ''' the response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/zentavioGetBlueSkyEmailAlertConfigData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function zentavioGetBlueSkyEmailAlertConfigData(ByRef HeaderHTML As String, ByRef BodyHTML As String, ByRef FooterHTML As String, ByRef ErrString As String, ByVal cert As String) As AlertEmailConfiguration
            ' The request carries the current values of all four ByRef strings, even though their
            ' main purpose is to receive data.
            Dim results() As Object = Me.Invoke("zentavioGetBlueSkyEmailAlertConfigData", New Object() {HeaderHTML, BodyHTML, FooterHTML, ErrString, cert})
            ' Worked layout: results(0) is the configuration, and results(1) to results(4) follow
            ' the ByRef parameters in declared order: Header, Body, Footer, ErrString. cert is
            ' ByVal and gets no slot. Reordering the ByRef parameters in the signature would shift
            ' these indexes.
            HeaderHTML = CType(results(1), String)
            BodyHTML = CType(results(2), String)
            FooterHTML = CType(results(3), String)
            ' ErrString is the fourth ByRef parameter, hence slot 4.
            ErrString = CType(results(4), String)
            ' The configuration object comes from slot 0; a Nothing there comes back as Nothing.
            Return CType(results(0), AlertEmailConfiguration)
        End Function

        ''' <summary>
        ''' These are ByVal copies, so the HTML strings and ErrString go out as inputs only. The
        ''' server's versions come back only through
        ''' zentavioGetBlueSkyEmailAlertConfigDataCompleted.
        ''' </summary>
        Public Overloads Sub zentavioGetBlueSkyEmailAlertConfigDataAsync(ByVal HeaderHTML As String, ByVal BodyHTML As String, ByVal FooterHTML As String, ByVal ErrString As String, ByVal cert As String)
            Me.zentavioGetBlueSkyEmailAlertConfigDataAsync(HeaderHTML, BodyHTML, FooterHTML, ErrString, cert, Nothing)
        End Sub

        Public Overloads Sub zentavioGetBlueSkyEmailAlertConfigDataAsync(ByVal HeaderHTML As String, ByVal BodyHTML As String, ByVal FooterHTML As String, ByVal ErrString As String, ByVal cert As String, ByVal userState As Object)
            If (Me.zentavioGetBlueSkyEmailAlertConfigDataOperationCompleted Is Nothing) Then
                Me.zentavioGetBlueSkyEmailAlertConfigDataOperationCompleted = AddressOf Me.OnbisGetBlueSkyEmailAlertConfigDataOperationCompleted
            End If
            ' The five-element request follows the synchronous method's order, and the event's
            ' Results uses the same five-slot reply layout, configuration first.
            Me.InvokeAsync("zentavioGetBlueSkyEmailAlertConfigData", New Object() {HeaderHTML, BodyHTML, FooterHTML, ErrString, cert}, Me.zentavioGetBlueSkyEmailAlertConfigDataOperationCompleted, userState)
        End Sub

        Private Sub OnbisGetBlueSkyEmailAlertConfigDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.zentavioGetBlueSkyEmailAlertConfigDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent zentavioGetBlueSkyEmailAlertConfigDataCompleted(Me, New zentavioGetBlueSkyEmailAlertConfigDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Saving takes the configuration object together with the three HTML parts. Unlike the get
        ''' call, all of them are ByVal, so nothing is copied back and only the string reply is
        ''' returned.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/zentavioSaveBlueSkyEmailAlertConfigData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function zentavioSaveBlueSkyEmailAlertConfigData(ByVal ac As AlertEmailConfiguration, ByVal HeaderHTML As String, ByVal BodyHTML As String, ByVal FooterHTML As String, ByVal cert As String) As String
            ' The AlertEmailConfiguration instance is serialised into the request by XmlSerializer
            ' along with the strings.
            Dim results() As Object = Me.Invoke("zentavioSaveBlueSkyEmailAlertConfigData", New Object() {ac, HeaderHTML, BodyHTML, FooterHTML, cert})
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub zentavioSaveBlueSkyEmailAlertConfigDataAsync(ByVal ac As AlertEmailConfiguration, ByVal HeaderHTML As String, ByVal BodyHTML As String, ByVal FooterHTML As String, ByVal cert As String)
            Me.zentavioSaveBlueSkyEmailAlertConfigDataAsync(ac, HeaderHTML, BodyHTML, FooterHTML, cert, Nothing)
        End Sub

        Public Overloads Sub zentavioSaveBlueSkyEmailAlertConfigDataAsync(ByVal ac As AlertEmailConfiguration, ByVal HeaderHTML As String, ByVal BodyHTML As String, ByVal FooterHTML As String, ByVal cert As String, ByVal userState As Object)
            If (Me.zentavioSaveBlueSkyEmailAlertConfigDataOperationCompleted Is Nothing) Then
                Me.zentavioSaveBlueSkyEmailAlertConfigDataOperationCompleted = AddressOf Me.OnbisSaveBlueSkyEmailAlertConfigDataOperationCompleted
            End If
            ' The request holds the same five values in the same order as the synchronous save.
            Me.InvokeAsync("zentavioSaveBlueSkyEmailAlertConfigData", New Object() {ac, HeaderHTML, BodyHTML, FooterHTML, cert}, Me.zentavioSaveBlueSkyEmailAlertConfigDataOperationCompleted, userState)
        End Sub

        Private Sub OnbisSaveBlueSkyEmailAlertConfigDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.zentavioSaveBlueSkyEmailAlertConfigDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent zentavioSaveBlueSkyEmailAlertConfigDataCompleted(Me, New zentavioSaveBlueSkyEmailAlertConfigDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends the configuration object, a recipient string, a subject and an HTML body in one
        ''' request and returns the server's string reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/zentavioSendAlertEmail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function zentavioSendAlertEmail(ByVal ac As AlertEmailConfiguration, ByVal Email As String, ByVal Subject As String, ByVal HTML As String, ByVal cert As String) As String
            ' No ByRef parameters, so slot 0 holds the only value read back.
            Dim results() As Object = Me.Invoke("zentavioSendAlertEmail", New Object() {ac, Email, Subject, HTML, cert})
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub zentavioSendAlertEmailAsync(ByVal ac As AlertEmailConfiguration, ByVal Email As String, ByVal Subject As String, ByVal HTML As String, ByVal cert As String)
            Me.zentavioSendAlertEmailAsync(ac, Email, Subject, HTML, cert, Nothing)
        End Sub

        ''' <summary>
        ''' The send result string comes back only through zentavioSendAlertEmailCompleted.
        ''' </summary>
        Public Overloads Sub zentavioSendAlertEmailAsync(ByVal ac As AlertEmailConfiguration, ByVal Email As String, ByVal Subject As String, ByVal HTML As String, ByVal cert As String, ByVal userState As Object)
            If (Me.zentavioSendAlertEmailOperationCompleted Is Nothing) Then
                Me.zentavioSendAlertEmailOperationCompleted = AddressOf Me.OnbisSendAlertEmailOperationCompleted
            End If
            ' The request array mirrors the synchronous call, configuration first and cert last.
            Me.InvokeAsync("zentavioSendAlertEmail", New Object() {ac, Email, Subject, HTML, cert}, Me.zentavioSendAlertEmailOperationCompleted, userState)
        End Sub

        Private Sub OnbisSendAlertEmailOperationCompleted(ByVal arg As Object)
            If (Not (Me.zentavioSendAlertEmailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers read the send result from slot 0 of Results, or Error if the call
                ' failed.
                RaiseEvent zentavioSendAlertEmailCompleted(Me, New zentavioSendAlertEmailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends a file path and returns the server's string reply. The path is passed through
        ''' unchanged, with no client-side checks.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/zentavioReadTextFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function zentavioReadTextFile(ByVal FilePath As String, ByVal cert As String) As String
            Dim results() As Object = Me.Invoke("zentavioReadTextFile", New Object() {FilePath, cert})
            ' If slot 0 is Nothing, the caller receives Nothing rather than an empty string.
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub zentavioReadTextFileAsync(ByVal FilePath As String, ByVal cert As String)
            Me.zentavioReadTextFileAsync(FilePath, cert, Nothing)
        End Sub

        Public Overloads Sub zentavioReadTextFileAsync(ByVal FilePath As String, ByVal cert As String, ByVal userState As Object)
            If (Me.zentavioReadTextFileOperationCompleted Is Nothing) Then
                Me.zentavioReadTextFileOperationCompleted = AddressOf Me.OnbisReadTextFileOperationCompleted
            End If
            ' Two values, path then cert; the reply string lands in slot 0 of the event's Results.
            Me.InvokeAsync("zentavioReadTextFile", New Object() {FilePath, cert}, Me.zentavioReadTextFileOperationCompleted, userState)
        End Sub

        Private Sub OnbisReadTextFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.zentavioReadTextFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent zentavioReadTextFileCompleted(Me, New zentavioReadTextFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends a URL string to the server. This proxy's own Url property, which decides where its
        ''' requests go, is not touched by this call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetZENTAVIOBlueSkyWebServiceURL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SetZENTAVIOBlueSkyWebServiceURL(ByVal sURL As String, ByVal cert As String) As String
            Dim results() As Object = Me.Invoke("SetZENTAVIOBlueSkyWebServiceURL", New Object() {sURL, cert})
            ' The server's string reply is returned as is.
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub SetZENTAVIOBlueSkyWebServiceURLAsync(ByVal sURL As String, ByVal cert As String)
            Me.SetZENTAVIOBlueSkyWebServiceURLAsync(sURL, cert, Nothing)
        End Sub

        Public Overloads Sub SetZENTAVIOBlueSkyWebServiceURLAsync(ByVal sURL As String, ByVal cert As String, ByVal userState As Object)
            If (Me.SetZENTAVIOBlueSkyWebServiceURLOperationCompleted Is Nothing) Then
                Me.SetZENTAVIOBlueSkyWebServiceURLOperationCompleted = AddressOf Me.OnSetZENTAVIOBlueSkyWebServiceURLOperationCompleted
            End If
            ' Same two-value request as the synchronous form, URL first.
            Me.InvokeAsync("SetZENTAVIOBlueSkyWebServiceURL", New Object() {sURL, cert}, Me.SetZENTAVIOBlueSkyWebServiceURLOperationCompleted, userState)
        End Sub

        Private Sub OnSetZENTAVIOBlueSkyWebServiceURLOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetZENTAVIOBlueSkyWebServiceURLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetZENTAVIOBlueSkyWebServiceURLCompleted(Me, New SetZENTAVIOBlueSkyWebServiceURLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Asks the server for its URL value; cert is the only argument, so the request is a
        ''' one-element array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetZENTAVIOBlueSkyWebServiceURL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetZENTAVIOBlueSkyWebServiceURL(ByVal cert As String) As String
            Dim results() As Object = Me.Invoke("GetZENTAVIOBlueSkyWebServiceURL", New Object() {cert})
            ' The returned string is unrelated to this proxy's Url property unless the caller
            ' assigns it there.
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetZENTAVIOBlueSkyWebServiceURLAsync(ByVal cert As String)
            Me.GetZENTAVIOBlueSkyWebServiceURLAsync(cert, Nothing)
        End Sub

        Public Overloads Sub GetZENTAVIOBlueSkyWebServiceURLAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetZENTAVIOBlueSkyWebServiceURLOperationCompleted Is Nothing) Then
                Me.GetZENTAVIOBlueSkyWebServiceURLOperationCompleted = AddressOf Me.OnGetZENTAVIOBlueSkyWebServiceURLOperationCompleted
            End If
            ' The single-element array still has to match the declared parameter list exactly.
            Me.InvokeAsync("GetZENTAVIOBlueSkyWebServiceURL", New Object() {cert}, Me.GetZENTAVIOBlueSkyWebServiceURLOperationCompleted, userState)
        End Sub

        Private Sub OnGetZENTAVIOBlueSkyWebServiceURLOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetZENTAVIOBlueSkyWebServiceURLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetZENTAVIOBlueSkyWebServiceURLCompleted(Me, New GetZENTAVIOBlueSkyWebServiceURLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The largest request in the proxy: nine values mixing Integer, Boolean and String are
        ''' sent in the order shown, and only a string comes back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveWorld", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SaveWorld(ByVal WorldId As Integer, ByVal WorldPath As String, ByVal WorldXML As String, ByVal Compressed As Boolean, ByVal WorldName As String, ByVal WorldDescription As String, ByVal UserId As Integer, ByVal CreatedDate As String, ByVal cert As String) As String
            ' WorldId, Compressed and UserId are value types and are boxed into the object array.
            ' CreatedDate is sent as a plain string, so its format is whatever the caller
            ' supplies. Compressed is only a flag here; this method does not compress WorldXML
            ' itself.
            Dim results() As Object = Me.Invoke("SaveWorld", New Object() {WorldId, WorldPath, WorldXML, Compressed, WorldName, WorldDescription, UserId, CreatedDate, cert})
            ' All parameters are ByVal, so slot 0 is the only value read back.
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub SaveWorldAsync(ByVal WorldId As Integer, ByVal WorldPath As String, ByVal WorldXML As String, ByVal Compressed As Boolean, ByVal WorldName As String, ByVal WorldDescription As String, ByVal UserId As Integer, ByVal CreatedDate As String, ByVal cert As String)
            Me.SaveWorldAsync(WorldId, WorldPath, WorldXML, Compressed, WorldName, WorldDescription, UserId, CreatedDate, cert, Nothing)
        End Sub

        Public Overloads Sub SaveWorldAsync(ByVal WorldId As Integer, ByVal WorldPath As String, ByVal WorldXML As String, ByVal Compressed As Boolean, ByVal WorldName As String, ByVal WorldDescription As String, ByVal UserId As Integer, ByVal CreatedDate As String, ByVal cert As String, ByVal userState As Object)
            If (Me.SaveWorldOperationCompleted Is Nothing) Then
                Me.SaveWorldOperationCompleted = AddressOf Me.OnSaveWorldOperationCompleted
            End If
            ' The nine values must stay in the synchronous method's order. A mismatch between
            ' position and the declared parameters would put values under the wrong element names.
            Me.InvokeAsync("SaveWorld", New Object() {WorldId, WorldPath, WorldXML, Compressed, WorldName, WorldDescription, UserId, CreatedDate, cert}, Me.SaveWorldOperationCompleted, userState)
        End Sub

        Private Sub OnSaveWorldOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveWorldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers find the string reply in slot 0 of Results.
                RaiseEvent SaveWorldCompleted(Me, New SaveWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Looks up a world by its integer id and returns the string the server sends back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWorldPath", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetWorldPath(ByVal WorldId As Integer, ByVal cert As String) As String
            ' WorldId is boxed into the two-element request ahead of cert.
            Dim results() As Object = Me.Invoke("GetWorldPath", New Object() {WorldId, cert})
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' Forwards with Nothing as userState to the overload that takes a state; the result
        ''' arrives through the matching Completed event rather than as a return value.
        ''' </summary>
        Public Overloads Sub GetWorldPathAsync(ByVal WorldId As Integer, ByVal cert As String)
            Me.GetWorldPathAsync(WorldId, cert, Nothing)
        End Sub

    End Class

End Namespace
