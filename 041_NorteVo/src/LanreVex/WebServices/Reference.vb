' Provides a SOAP client for one web service together with the data classes that travel in its
' messages. The client class sends every call through its SoapHttpClientProtocol base: the
' synchronous export method blocks on Invoke and reads the first result, while each asynchronous
' method hands a cached SendOrPostCallback to InvokeAsync. That callback wraps the base's
' InvokeCompletedEventArgs in a typed argument and raises the matching event. The remaining
' classes are field-backed property bags marked for XML serialization in one shared namespace. The
' serializer reads and writes each public property as an element of that name and leaves any
' missing value-type member at its default.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Cached delegate handed to InvokeAsync for SaveQuery calls. It stays Nothing until the
        ''' first asynchronous SaveQuery starts, and later calls reuse that one instance instead of
        ''' creating a new delegate each time.
        ''' </summary>
        Private SaveQueryOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Same role as the SaveQuery delegate above, but for the export call. Both asynchronous
        ''' overloads of the export method read and fill it.
        ''' </summary>
        Private ExportQueryToPerformanceBooksXMLOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Starts a SaveQuery request and returns at once without waiting for the service. The
        ''' eleven values go into the object array in the same order as the service operation's
        ''' parameters, because the base matches them by position. Reordering either the array or
        ''' the parameters sends values into the wrong elements. CreatedDate travels as a String, so
        ''' its format is whatever the caller supplies. userState is passed through untouched to the
        ''' completion event, and CancelAsync uses it to find this call.
        ''' </summary>
        Public Overloads Sub SaveQueryAsync(ByVal QueryId As Integer, ByVal SourceId As Integer, ByVal SourceType As String, ByVal QueryPath As String, ByVal QueryXML As String, ByVal Compressed As Boolean, ByVal QueryName As String, ByVal QueryDescription As String, ByVal UserId As Integer, ByVal CreatedDate As String, ByVal cert As String, ByVal userState As Object)
            ' Lazy creation of the completion callback. The AddressOf assignment runs only on the
            ' first call, so every pending SaveQuery shares one delegate instance.
            If (Me.SaveQueryOperationCompleted Is Nothing) Then
                Me.SaveQueryOperationCompleted = AddressOf Me.OnSaveQueryOperationCompleted
            End If
            ' InvokeAsync captures the caller's synchronization context when the call starts. It
            ' later posts the callback there with an InvokeCompletedEventArgs. In a UI
            ' application, the completion handlers therefore run on the thread that started the
            ' call.
            Me.InvokeAsync("SaveQuery", New Object() {QueryId, SourceId, SourceType, QueryPath, QueryXML, Compressed, QueryName, QueryDescription, UserId, CreatedDate, cert}, Me.SaveQueryOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the base finishes a SaveQuery call, whether the call succeeded, failed or was
        ''' cancelled. The base passes its InvokeCompletedEventArgs as arg, which is why the CType
        ''' below holds.
        ''' </summary>
        Private Sub OnSaveQueryOperationCompleted(ByVal arg As Object)
            ' SaveQueryCompletedEvent is the hidden backing delegate that Visual Basic creates for
            ' the SaveQueryCompleted event. When it is Nothing, no argument object is built and
            ' the outcome of the call, including any error, is dropped.
            If (Not (Me.SaveQueryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied as they stand into the typed
                ' argument. A fault from the service or a transport failure arrives in Error
                ' rather than being thrown here. Handlers should therefore check Error and
                ' Cancelled before reading any result, because Results carries no return values in
                ' those cases.
                RaiseEvent SaveQueryCompleted(Me, New SaveQueryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Document/literal wrapped binding. The three arguments are written as child elements of
        ''' one element named after the operation in the request namespace, and the reply is read
        ''' from the matching response element. The SOAPAction text and the namespaces must match
        ''' what the service publishes, or the server rejects or misreads the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExportQueryToPerformanceBooksXML", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExportQueryToPerformanceBooksXML(ByVal QueryId As Integer, ByVal Timeout As Integer, ByVal cert As String) As String
            ' Invoke returns the return value first, followed by any out values. A SOAP fault is
            ' thrown as a SoapException, so on failure the line below never runs.
            Dim results() As Object = Me.Invoke("ExportQueryToPerformanceBooksXML", New Object() {QueryId, Timeout, cert})
            ' With Option Strict off, CType converts the boxed result to String. A nil or missing
            ' result element yields Nothing, which is returned as is rather than as an empty
            ' string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Convenience overload that starts the export with userState set to Nothing. Its
        ''' completion event then carries Nothing as UserState, so handlers cannot tell such calls
        ''' apart by state.
        ''' </summary>
        Public Overloads Sub ExportQueryToPerformanceBooksXMLAsync(ByVal QueryId As Integer, ByVal Timeout As Integer, ByVal cert As String)
            Me.ExportQueryToPerformanceBooksXMLAsync(QueryId, Timeout, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the export without blocking. The three values are packed in the same order as in
        ''' the synchronous method. The exported string later reaches handlers through the typed
        ''' argument built in the completion method.
        ''' </summary>
        Public Overloads Sub ExportQueryToPerformanceBooksXMLAsync(ByVal QueryId As Integer, ByVal Timeout As Integer, ByVal cert As String, ByVal userState As Object)
            ' Lazy setup of the shared export callback, done once per proxy instance in the same
            ' way as for SaveQuery.
            If (Me.ExportQueryToPerformanceBooksXMLOperationCompleted Is Nothing) Then
                Me.ExportQueryToPerformanceBooksXMLOperationCompleted = AddressOf Me.OnExportQueryToPerformanceBooksXMLOperationCompleted
            End If
            Me.InvokeAsync("ExportQueryToPerformanceBooksXML", New Object() {QueryId, Timeout, cert}, Me.ExportQueryToPerformanceBooksXMLOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Mirrors the SaveQuery completion path for the export call. The base posts here once for
        ''' each started export, and the typed argument built from Results gives handlers the
        ''' returned string.
        ''' </summary>
        Private Sub OnExportQueryToPerformanceBooksXMLOperationCompleted(ByVal arg As Object)
            ' Skips building the argument when no handler is attached to
            ' ExportQueryToPerformanceBooksXMLCompleted, so the result of that call is lost.
            If (Not (Me.ExportQueryToPerformanceBooksXMLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExportQueryToPerformanceBooksXMLCompleted(Me, New ExportQueryToPerformanceBooksXMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base method and forwards to it unchanged, so the behaviour is entirely the
        ''' base's. It cancels the pending call that was started with this same userState, and that
        ''' call's completion event then reports Cancelled. A caller holding the proxy as its base
        ''' type reaches the same base method directly.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing URL returns False here instead of reaching the Uri constructor, which
            ' would throw on it.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The Uri constructor throws UriFormatException for a relative or malformed address,
            ' so only absolute URLs reach the checks below. When no port is written, Port reports
            ' the scheme's default, 80 for http and 443 for https. Both are below 1024, so such
            ' URLs give False.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' OrdinalIgnoreCase compares the host character by character without regard to case
            ' and without culture rules, so LOCALHOST and localhost both match.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
        
        ''' <summary>
        ''' Handlers must be attached before the completion is posted. Nothing keeps the outcome for
        ''' later, so a handler added afterwards never sees that call's result.
        ''' </summary>
        Public Event SaveQueryCompleted As SaveQueryCompletedEventHandler
        
        ''' <summary>
        ''' Carries the export result, error and cancellation flag for each asynchronous export. The
        ''' same timing rule as for SaveQueryCompleted applies.
        ''' </summary>
        Public Event ExportQueryToPerformanceBooksXMLCompleted As ExportQueryToPerformanceBooksXMLCompletedEventHandler
        
    End Class
    
    ''' <summary>
    ''' Every member is a String, including Port, so whoever uses this object must parse the port
    ''' and no value is rejected here. XmlType places the type in the service namespace.
    ''' Serializable also lets the private fields travel through binary or remoting serialization.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class AlertEmailConfiguration
        
        Private sMTPServerField As String
        
        Private userNameField As String
        
        Private passwordField As String
        
        Private portField As String
        
        Private sendFromField As String
        
        Private displayAsField As String
        
        Private subjectLineField As String
        
        ''' <summary>
        ''' Like every property in these data classes, this is a direct read and write of its
        ''' backing field, with no validation, trimming or change notification.
        ''' </summary>
        Public Property SMTPServer() As String
            Get
                Return Me.sMTPServerField
            End Get
            Set
                Me.sMTPServerField = value
            End Set
        End Property
        
        Public Property UserName() As String
            Get
                Return Me.userNameField
            End Get
            Set
                Me.userNameField = value
            End Set
        End Property
        
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Port is text on the wire and in code. A value such as 25 arrives as the string "25", and
        ''' an empty or non-numeric value is carried as is.
        ''' </summary>
        Public Property Port() As String
            Get
                Return Me.portField
            End Get
            Set
                Me.portField = value
            End Set
        End Property
        
        Public Property SendFrom() As String
            Get
                Return Me.sendFromField
            End Get
            Set
                Me.sendFromField = value
            End Set
        End Property
        
        Public Property DisplayAs() As String
            Get
                Return Me.displayAsField
            End Get
            Set
                Me.displayAsField = value
            End Set
        End Property
        
        Public Property SubjectLine() As String
            Get
                Return Me.subjectLineField
            End Get
            Set
                Me.subjectLineField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reports the state of one job. Enum-typed members are written as the names of the enum
    ''' members, and an unknown name in a reply makes deserialization of the whole reply fail. Date
    ''' members that are absent from the XML stay at Date.MinValue, which cannot be told apart from
    ''' a value actually sent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class JobStatus
        
        ''' <summary>
        ''' RequestStatus and RequestMessage form a pair separate from JobStatus1 and
        ''' JobStatusString. Readers see four status members and pick among them themselves.
        ''' </summary>
        Private requestStatusField As JobStatusRequestStatusTypes
        
        Private requestMessageField As String
        
        Private jobNameField As String
        
        Private jobStatus1Field As JobStatusTypes
        
        Private jobStatusStringField As String
        
        Private processIDField As String
        
        Private runFromDateTimeField As Date
        
        Private runToDateTimeField As Date
        
        Private jobPathField As String
        
        Private jobTypeField As JobTypes
        
        Public Property RequestStatus() As JobStatusRequestStatusTypes
            Get
                Return Me.requestStatusField
            End Get
            Set
                Me.requestStatusField = value
            End Set
        End Property
        
        Public Property RequestMessage() As String
            Get
                Return Me.requestMessageField
            End Get
            Set
                Me.requestMessageField = value
            End Set
        End Property
        
        Public Property JobName() As String
            Get
                Return Me.jobNameField
            End Get
            Set
                Me.jobNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The property is JobStatus1 in code, but this attribute makes it read and write the
        ''' element JobStatus. Renaming the property leaves the XML unchanged, whereas changing the
        ''' attribute text changes the wire format.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("JobStatus")>  _
        Public Property JobStatus1() As JobStatusTypes
            Get
                Return Me.jobStatus1Field
            End Get
            Set
                Me.jobStatus1Field = value
            End Set
        End Property
        
        ''' <summary>
        ''' JobStatusString travels alongside the JobStatus1 enum. Nothing here keeps the two in
        ''' agreement.
        ''' </summary>
        Public Property JobStatusString() As String
            Get
                Return Me.jobStatusStringField
            End Get
            Set
                Me.jobStatusStringField = value
            End Set
        End Property
        
        ''' <summary>
        ''' ProcessID is held as a String, so any numeric use requires parsing by the reader.
        ''' </summary>
        Public Property ProcessID() As String
            Get
                Return Me.processIDField
            End Get
            Set
                Me.processIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Date members are written in xs:dateTime form. The Kind of the value decides whether a
        ''' time-zone offset is written, so local and UTC values serialize differently.
        ''' </summary>
        Public Property RunFromDateTime() As Date
            Get
                Return Me.runFromDateTimeField
            End Get
            Set
                Me.runFromDateTimeField = value
            End Set
        End Property
        
        Public Property RunToDateTime() As Date
            Get
                Return Me.runToDateTimeField
            End Get
            Set
                Me.runToDateTimeField = value
            End Set
        End Property
        
        Public Property JobPath() As String
            Get
                Return Me.jobPathField
            End Get
            Set
                Me.jobPathField = value
            End Set
        End Property
        
        ''' <summary>
        ''' JobType here uses the JobTypes enum, whereas Schedule declares its JobType as a String.
        ''' Values moved between the two classes need a conversion.
        ''' </summary>
        Public Property JobType() As JobTypes
            Get
                Return Me.jobTypeField
            End Get
            Set
                Me.jobTypeField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Per-object figures for a run. StartTime is a Date while RunTime is a String, so the run time
    ''' arrives as text in whatever format the service writes. Absent numeric members read as 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class JobStatistics
        
        Private requestStatusField As JobStatisticsRequestStatusTypes
        
        Private requestMessageField As String
        
        Private jobNameField As String
        
        Private objectNameField As String
        
        Private objectTypeField As String
        
        ''' <summary>
        ''' RecordCount, RecordsPerSecond and SecondsDiff are Long. A zero from a missing element
        ''' looks the same as a real zero.
        ''' </summary>
        Private recordCountField As Long
        
        Private recordsPerSecondField As Long
        
        ''' <summary>
        ''' RecordsPerMinute is Integer while its neighbours are Long. Assigning a Long above
        ''' Integer.MaxValue to it, for example 3000000000, throws OverflowException under Visual
        ''' Basic's default checked conversions.
        ''' </summary>
        Private recordsPerMinuteField As Integer
        
        Private secondsDiffField As Long
        
        ''' <summary>
        ''' ObjectStatus reuses the JobStatusTypes enum that JobStatus uses, so one set of names
        ''' covers both members.
        ''' </summary>
        Private objectStatusField As JobStatusTypes
        
        Private startTimeField As Date
        
        Private runTimeField As String
        
        Public Property RequestStatus() As JobStatisticsRequestStatusTypes
            Get
                Return Me.requestStatusField
            End Get
            Set
                Me.requestStatusField = value
            End Set
        End Property
        
        Public Property RequestMessage() As String
            Get
                Return Me.requestMessageField
            End Get
            Set
                Me.requestMessageField = value
            End Set
        End Property
        
        Public Property JobName() As String
            Get
                Return Me.jobNameField
            End Get
            Set
                Me.jobNameField = value
            End Set
        End Property
        
        Public Property ObjectName() As String
            Get
                Return Me.objectNameField
            End Get
            Set
                Me.objectNameField = value
            End Set
        End Property
        
        Public Property ObjectType() As String
            Get
                Return Me.objectTypeField
            End Get
            Set
                Me.objectTypeField = value
            End Set
        End Property
        
        Public Property RecordCount() As Long
            Get
                Return Me.recordCountField
            End Get
            Set
                Me.recordCountField = value
            End Set
        End Property
        
        Public Property RecordsPerSecond() As Long
            Get
                Return Me.recordsPerSecondField
            End Get
            Set
                Me.recordsPerSecondField = value
            End Set
        End Property
        
        Public Property RecordsPerMinute() As Integer
            Get
                Return Me.recordsPerMinuteField
            End Get
            Set
                Me.recordsPerMinuteField = value
            End Set
        End Property
        
        Public Property SecondsDiff() As Long
            Get
                Return Me.secondsDiffField
            End Get
            Set
                Me.secondsDiffField = value
            End Set
        End Property
        
        Public Property ObjectStatus() As JobStatusTypes
            Get
                Return Me.objectStatusField
            End Get
            Set
                Me.objectStatusField = value
            End Set
        End Property
        
        Public Property StartTime() As Date
            Get
                Return Me.startTimeField
            End Get
            Set
                Me.startTimeField = value
            End Set
        End Property
        
        Public Property RunTime() As String
            Get
                Return Me.runTimeField
            End Get
            Set
                Me.runTimeField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One log entry. LogEventDateTime and LogEventDateString are independent members, and the
    ''' serializer does not derive one from the other. A reader that needs both must check that they
    ''' agree.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class LogEvent
        
        Private requestStatusField As LogEventRequestStatusTypes
        
        Private requestMessageField As String
        
        ''' <summary>
        ''' LogEventPID and LogEventID are Long. When their elements are missing they read as 0.
        ''' </summary>
        Private logEventPIDField As Long
        
        Private logEventIDField As Long
        
        Private logEventJobNameField As String
        
        Private logEventDateTimeField As Date
        
        Private logEventDateStringField As String
        
        ''' <summary>
        ''' LogEventType is an enum and follows the same name-based serialization as the other enum
        ''' members in this file.
        ''' </summary>
        Private logEventTypeField As LogEventTypes
        
        Private logEventMessageField As String
        
        Private sequenceField As Integer
        
        Private groupField As Integer
        
        Public Property RequestStatus() As LogEventRequestStatusTypes
            Get
                Return Me.requestStatusField
            End Get
            Set
                Me.requestStatusField = value
            End Set
        End Property
        
        Public Property RequestMessage() As String
            Get
                Return Me.requestMessageField
            End Get
            Set
                Me.requestMessageField = value
            End Set
        End Property
        
        Public Property LogEventPID() As Long
            Get
                Return Me.logEventPIDField
            End Get
            Set
                Me.logEventPIDField = value
            End Set
        End Property
        
        Public Property LogEventID() As Long
            Get
                Return Me.logEventIDField
            End Get
            Set
                Me.logEventIDField = value
            End Set
        End Property
        
        Public Property LogEventJobName() As String
            Get
                Return Me.logEventJobNameField
            End Get
            Set
                Me.logEventJobNameField = value
            End Set
        End Property
        
        Public Property LogEventDateTime() As Date
            Get
                Return Me.logEventDateTimeField
            End Get
            Set
                Me.logEventDateTimeField = value
            End Set
        End Property
        
        Public Property LogEventDateString() As String
            Get
                Return Me.logEventDateStringField
            End Get
            Set
                Me.logEventDateStringField = value
            End Set
        End Property
        
        Public Property LogEventType() As LogEventTypes
            Get
                Return Me.logEventTypeField
            End Get
            Set
                Me.logEventTypeField = value
            End Set
        End Property
        
        Public Property LogEventMessage() As String
            Get
                Return Me.logEventMessageField
            End Get
            Set
                Me.logEventMessageField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Sequence and Group are plain Integers with no ordering or grouping logic in this class.
        ''' A missing element leaves them at 0.
        ''' </summary>
        Public Property Sequence() As Integer
            Get
                Return Me.sequenceField
            End Get
            Set
                Me.sequenceField = value
            End Set
        End Property
        
        Public Property Group() As Integer
            Get
                Return Me.groupField
            End Get
            Set
                Me.groupField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One diagnostic record. IsWarning and IsOtherError are independent Booleans, so both can be
    ''' True at once and readers decide how to treat that. ErrorNumber is text, not a number.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CRCompilerError
        
        Private errorTextField As String
        
        Private isWarningField As Boolean
        
        Private columnField As Integer
        
        Private lineField As Integer
        
        Private fileNameField As String
        
        Private errorNumberField As String
        
        Private isOtherErrorField As Boolean
        
        Public Property ErrorText() As String
            Get
                Return Me.errorTextField
            End Get
            Set
                Me.errorTextField = value
            End Set
        End Property
        
        Public Property IsWarning() As Boolean
            Get
                Return Me.isWarningField
            End Get
            Set
                Me.isWarningField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Column and Line are 0 when their elements are absent, which a reader may need to treat
        ''' as unknown rather than as a real position.
        ''' </summary>
        Public Property Column() As Integer
            Get
                Return Me.columnField
            End Get
            Set
                Me.columnField = value
            End Set
        End Property
        
        Public Property Line() As Integer
            Get
                Return Me.lineField
            End Get
            Set
                Me.lineField = value
            End Set
        End Property
        
        Public Property FileName() As String
            Get
                Return Me.fileNameField
            End Get
            Set
                Me.fileNameField = value
            End Set
        End Property
        
        Public Property ErrorNumber() As String
            Get
                Return Me.errorNumberField
            End Get
            Set
                Me.errorNumberField = value
            End Set
        End Property
        
        Public Property IsOtherError() As Boolean
            Get
                Return Me.isOtherErrorField
            End Get
            Set
                Me.isOtherErrorField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Carries a job name, output text, an array of CRCompilerError records and a set of path
    ''' strings. Status and IsJobRunning are Strings, so callers compare text rather than testing an
    ''' enum or Boolean value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CompilationReturnObject
        
        Private jobNameField As String
        
        Private outputField As String
        
        ''' <summary>
        ''' Serialized as a wrapper element named CompileErrors holding one CRCompilerError element
        ''' per entry. An absent wrapper leaves the property Nothing, while an empty wrapper gives a
        ''' zero-length array, so loops must handle both.
        ''' </summary>
        Private compileErrorsField() As CRCompilerError
        
        Private additionalMessagesField As String
        
        Private statusField As String
        
        ''' <summary>
        ''' TheCode holds an entire text body in one String element. XML-special characters are
        ''' escaped on writing and restored on reading.
        ''' </summary>
        Private theCodeField As String
        
        ''' <summary>
        ''' The file and directory members from here on are independent Strings. This class does not
        ''' combine them with JobBaseDirectory or check that they exist.
        ''' </summary>
        Private jobEXEFileField As String
        
        Private jobVBFileField As String
        
        Private jobControlFileField As String
        
        Private jobStatusFileField As String
        
        Private jobParamFileField As String
        
        Private jobStatisticsFileField As String
        
        Private jobLogFileField As String
        
        Private jobLastLogFileField As String
        
        Private jobBaseDirectoryField As String
        
        Private jobCacheDbFileField As String
        
        ''' <summary>
        ''' IsJobRunning is text, so a reader must compare it against the exact string the service
        ''' writes rather than converting it to a Boolean.
        ''' </summary>
        Private isJobRunningField As String
        
        Public Property JobName() As String
            Get
                Return Me.jobNameField
            End Get
            Set
                Me.jobNameField = value
            End Set
        End Property
        
        Public Property Output() As String
            Get
                Return Me.outputField
            End Get
            Set
                Me.outputField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter returns the stored array itself, so changes a caller makes to its elements
        ''' are visible through this object.
        ''' </summary>
        Public Property CompileErrors() As CRCompilerError()
            Get
                Return Me.compileErrorsField
            End Get
            Set
                Me.compileErrorsField = value
            End Set
        End Property
        
        Public Property AdditionalMessages() As String
            Get
                Return Me.additionalMessagesField
            End Get
            Set
                Me.additionalMessagesField = value
            End Set
        End Property
        
        Public Property Status() As String
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        Public Property TheCode() As String
            Get
                Return Me.theCodeField
            End Get
            Set
                Me.theCodeField = value
            End Set
        End Property
        
        Public Property JobEXEFile() As String
            Get
                Return Me.jobEXEFileField
            End Get
            Set
                Me.jobEXEFileField = value
            End Set
        End Property
        
        Public Property JobVBFile() As String
            Get
                Return Me.jobVBFileField
            End Get
            Set
                Me.jobVBFileField = value
            End Set
        End Property
        
        Public Property JobControlFile() As String
            Get
                Return Me.jobControlFileField
            End Get
            Set
                Me.jobControlFileField = value
            End Set
        End Property
        
        Public Property JobStatusFile() As String
            Get
                Return Me.jobStatusFileField
            End Get
            Set
                Me.jobStatusFileField = value
            End Set
        End Property
        
        Public Property JobParamFile() As String
            Get
                Return Me.jobParamFileField
            End Get
            Set
                Me.jobParamFileField = value
            End Set
        End Property
        
        Public Property JobStatisticsFile() As String
            Get
                Return Me.jobStatisticsFileField
            End Get
            Set
                Me.jobStatisticsFileField = value
            End Set
        End Property
        
        Public Property JobLogFile() As String
            Get
                Return Me.jobLogFileField
            End Get
            Set
                Me.jobLogFileField = value
            End Set
        End Property
        
        Public Property JobLastLogFile() As String
            Get
                Return Me.jobLastLogFileField
            End Get
            Set
                Me.jobLastLogFileField = value
            End Set
        End Property
        
        Public Property JobBaseDirectory() As String
            Get
                Return Me.jobBaseDirectoryField
            End Get
            Set
                Me.jobBaseDirectoryField = value
            End Set
        End Property
        
        Public Property JobCacheDbFile() As String
            Get
                Return Me.jobCacheDbFileField
            End Get
            Set
                Me.jobCacheDbFileField = value
            End Set
        End Property
        
        Public Property IsJobRunning() As String
            Get
                Return Me.isJobRunningField
            End Get
            Set
                Me.isJobRunningField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Flat settings for one scheduled job, with member names kept as they stand. The class
    ''' enforces no rule between them, so pairings such as rdoOn with cboOnDate, rdoEvery with
    ''' lstDays and txtMinutes, or rdoExpireOn with its date and time hold only in the code that
    ''' reads them. Value-type members have no Specified companion, so unset Dates are still
    ''' written, as Date.MinValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class Schedule
        
        Private scheduleIdField As Integer
        
        Private scheduledByField As String
        
        ''' <summary>
        ''' JobName, JobPath, JobParameters and JobType are free-form Strings. JobType differs from
        ''' the enum used in JobStatus.
        ''' </summary>
        Private jobNameField As String
        
        Private jobPathField As String
        
        Private jobParametersField As String
        
        Private jobTypeField As String
        
        ''' <summary>
        ''' IsAlert is a String, not a Boolean, so its accepted values depend on the code that
        ''' writes and reads it.
        ''' </summary>
        Private isAlertField As String
        
        ''' <summary>
        ''' LastRan and NextRun are ordinary Dates. A schedule that has never run still carries
        ''' Date.MinValue in LastRan.
        ''' </summary>
        Private lastRanField As Date
        
        Private nextRunField As Date
        
        Private rdoPublishToZENTAVIOField As Boolean
        
        Private rdoOnField As Boolean
        
        Private cboOnDateField As Date
        
        Private rdoLastDayOfEachMonthField As Boolean
        
        Private rdoEveryField As Boolean
        
        ''' <summary>
        ''' lstDays carries its whole selection in a single String. The format of that string is set
        ''' by the code that fills it.
        ''' </summary>
        Private lstDaysField As String
        
        ''' <summary>
        ''' txtMinutes is an Integer despite its prefix, and a missing element reads as 0.
        ''' </summary>
        Private txtMinutesField As Integer
        
        Private rdoFrequencyField As Boolean
        
        Private rdoBetweenField As Boolean
        
        ''' <summary>
        ''' txtBetweenFrom, txtBetweenTo and txtRunAt are full Dates, so each value serializes with
        ''' both a date and a time part.
        ''' </summary>
        Private txtBetweenFromField As Date
        
        Private txtBetweenToField As Date
        
        Private txtRunAtField As Date
        
        Private rdoExpireOnField As Boolean
        
        ''' <summary>
        ''' rdoExpireOnDate and rdoExpireOnTime are two separate Date members. Nothing here merges
        ''' them into one moment.
        ''' </summary>
        Private rdoExpireOnDateField As Date
        
        Private rdoExpireOnTimeField As Date
        
        ''' <summary>
        ''' rdoHoldFlag is a plain Boolean. Whether it suppresses a run depends entirely on the code
        ''' that reads it.
        ''' </summary>
        Private rdoHoldFlagField As Boolean
        
        Public Property ScheduleId() As Integer
            Get
                Return Me.scheduleIdField
            End Get
            Set
                Me.scheduleIdField = value
            End Set
        End Property
        
        Public Property ScheduledBy() As String
            Get
                Return Me.scheduledByField
            End Get
            Set
                Me.scheduledByField = value
            End Set
        End Property
        
        Public Property JobName() As String
            Get
                Return Me.jobNameField
            End Get
            Set
                Me.jobNameField = value
            End Set
        End Property
        
        Public Property JobPath() As String
            Get
                Return Me.jobPathField
            End Get
            Set
                Me.jobPathField = value
            End Set
        End Property
        
        Public Property JobParameters() As String
            Get
                Return Me.jobParametersField
            End Get
            Set
                Me.jobParametersField = value
            End Set
        End Property
        
        Public Property JobType() As String
            Get
                Return Me.jobTypeField
            End Get
            Set
                Me.jobTypeField = value
            End Set
        End Property
        
        Public Property IsAlert() As String
            Get
                Return Me.isAlertField
            End Get
            Set
                Me.isAlertField = value
            End Set
        End Property
        
        Public Property LastRan() As Date
            Get
                Return Me.lastRanField
            End Get
            Set
                Me.lastRanField = value
            End Set
        End Property
        
        Public Property NextRun() As Date
            Get
                Return Me.nextRunField
            End Get
            Set
                Me.nextRunField = value
            End Set
        End Property
        
        Public Property rdoPublishToZENTAVIO() As Boolean
            Get
                Return Me.rdoPublishToZENTAVIOField
            End Get
            Set
                Me.rdoPublishToZENTAVIOField = value
            End Set
        End Property
        
        Public Property rdoOn() As Boolean
            Get
                Return Me.rdoOnField
            End Get
            Set
                Me.rdoOnField = value
            End Set
        End Property
        
        Public Property cboOnDate() As Date
            Get
                Return Me.cboOnDateField
            End Get
            Set
                Me.cboOnDateField = value
            End Set
        End Property
        
        Public Property rdoLastDayOfEachMonth() As Boolean
            Get
                Return Me.rdoLastDayOfEachMonthField
            End Get
            Set
                Me.rdoLastDayOfEachMonthField = value
            End Set
        End Property
        
        Public Property rdoEvery() As Boolean
            Get
                Return Me.rdoEveryField
            End Get
            Set
                Me.rdoEveryField = value
            End Set
        End Property
        
        Public Property lstDays() As String
            Get
                Return Me.lstDaysField
            End Get
            Set
                Me.lstDaysField = value
            End Set
        End Property
        
        Public Property txtMinutes() As Integer
            Get
                Return Me.txtMinutesField
            End Get
            Set
                Me.txtMinutesField = value
            End Set
        End Property
        
        Public Property rdoFrequency() As Boolean
            Get
                Return Me.rdoFrequencyField
            End Get
            Set
                Me.rdoFrequencyField = value
            End Set
        End Property
        
        Public Property rdoBetween() As Boolean
            Get
                Return Me.rdoBetweenField
            End Get
            Set
                Me.rdoBetweenField = value
            End Set
        End Property
        
        Public Property txtBetweenFrom() As Date
            Get
                Return Me.txtBetweenFromField
            End Get
            Set
                Me.txtBetweenFromField = value
            End Set
        End Property
        
        Public Property txtBetweenTo() As Date
            Get
                Return Me.txtBetweenToField
            End Get
            Set
                Me.txtBetweenToField = value
            End Set
        End Property
        
        Public Property txtRunAt() As Date
            Get
                Return Me.txtRunAtField
            End Get
            Set
                Me.txtRunAtField = value
            End Set
        End Property
        
        Public Property rdoExpireOn() As Boolean
            Get
                Return Me.rdoExpireOnField
            End Get
            Set
                Me.rdoExpireOnField = value
            End Set
        End Property
        
        Public Property rdoExpireOnDate() As Date
            Get
                Return Me.rdoExpireOnDateField
            End Get
            Set
                Me.rdoExpireOnDateField = value
            End Set
        End Property
        
        Public Property rdoExpireOnTime() As Date
            Get
                Return Me.rdoExpireOnTimeField
            End Get
            Set
                Me.rdoExpireOnTimeField = value
            End Set
        End Property
        
        Public Property rdoHoldFlag() As Boolean
            Get
                Return Me.rdoHoldFlagField
            End Get
            Set
                Me.rdoHoldFlagField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Pairs a scheduler path and a job name with one Schedule. The nested Schedule is written as a
    ''' child element containing all of its own members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class SchedulerObject
        
        Private schedulerPathField As String
        
        Private jobNameField As String
        
        Private schedulerObjField As Schedule
        
        Public Property SchedulerPath() As String
            Get
                Return Me.schedulerPathField
            End Get
            Set
                Me.schedulerPathField = value
            End Set
        End Property
        
        Public Property JobName() As String
            Get
                Return Me.jobNameField
            End Get
            Set
                Me.jobNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' SchedulerObj is Nothing when its element is absent from the XML, so readers check it
        ''' before touching its members.
        ''' </summary>
        Public Property SchedulerObj() As Schedule
            Get
                Return Me.schedulerObjField
            End Get
            Set
                Me.schedulerObjField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Despite the plural class name, each instance holds a single QueryId, QueryName and
    ''' QueryDesc, plus IsEmpty and IsError flags and an ErrorMessage. A reader checks the flags
    ''' before using the query members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class PublishedQueries
        
        Private isEmptyField As Boolean
        
        Private isErrorField As Boolean
        
        Private errorMessageField As String
        
        Private queryIdField As Integer
        
        Private queryNameField As String
        
        Private queryDescField As String
        
        Public Property IsEmpty() As Boolean
            Get
                Return Me.isEmptyField
            End Get
            Set
                Me.isEmptyField = value
            End Set
        End Property
        
        Public Property IsError() As Boolean
            Get
                Return Me.isErrorField
            End Get
            Set
                Me.isErrorField = value
            End Set
        End Property
        
        Public Property ErrorMessage() As String
            Get
                Return Me.errorMessageField
            End Get
            Set
                Me.errorMessageField = value
            End Set
        End Property
        
        ''' <summary>
        ''' QueryId here is an Integer, matching SaveQueryAsync and the export method, while
        ''' FileStructure declares its QueryId as a String.
        ''' </summary>
        Public Property QueryId() As Integer
            Get
                Return Me.queryIdField
            End Get
            Set
                Me.queryIdField = value
            End Set
        End Property
        
        Public Property QueryName() As String
            Get
                Return Me.queryNameField
            End Get
            Set
                Me.queryNameField = value
            End Set
        End Property
        
        Public Property QueryDesc() As String
            Get
                Return Me.queryDescField
            End Get
            Set
                Me.queryDescField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Describes one column entry with several name forms, flags, a data type and sizing values.
    ''' All flags are independent Booleans that default to False when absent. Integer members such
    ''' as Ordinal, ColumnSize and NumericPrecision default to 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class FileStructure
        
        Private idField As Integer
        
        Private queryIdField As String
        
        Private isCalcColumnField As Boolean
        
        Private hiddenField As Boolean
        
        Private editableField As Boolean
        
        ''' <summary>
        ''' DefaultAggregation is an enum member and serializes by name like the other enum members
        ''' in this file.
        ''' </summary>
        Private defaultAggregationField As DefaultAggrFunctions
        
        Private calculationField As String
        
        Private aliasColumnNameField As String
        
        Private reportCaptionField As String
        
        Private actualColumnNameField As String
        
        Private simpleColumnNameField As String
        
        Private isKeyField As Boolean
        
        Private isForeignKeyField As Boolean
        
        Private datatypeField As String
        
        Private columnSizeField As Integer
        
        Private numericPrecisionField As Integer
        
        Private documentationField As String
        
        Private tagField As Object
        
        Private descriptiveColumnNameField As String
        
        Private shortDescriptionField As String
        
        Private ordinalField As Integer
        
        Private includeSizingField As Boolean
        
        Private includeDecimalsField As Boolean
        
        Private selectedForQueryField As Boolean
        
        Private isNullableField As Boolean
        
        Private convertFromBinaryField As Boolean
        
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        ''' <summary>
        ''' QueryId is text here, so matching it against the Integer QueryId used elsewhere needs a
        ''' conversion.
        ''' </summary>
        Public Property QueryId() As String
            Get
                Return Me.queryIdField
            End Get
            Set
                Me.queryIdField = value
            End Set
        End Property
        
        Public Property IsCalcColumn() As Boolean
            Get
                Return Me.isCalcColumnField
            End Get
            Set
                Me.isCalcColumnField = value
            End Set
        End Property
        
        Public Property Hidden() As Boolean
            Get
                Return Me.hiddenField
            End Get
            Set
                Me.hiddenField = value
            End Set
        End Property
        
        Public Property Editable() As Boolean
            Get
                Return Me.editableField
            End Get
            Set
                Me.editableField = value
            End Set
        End Property
        
        Public Property DefaultAggregation() As DefaultAggrFunctions
            Get
                Return Me.defaultAggregationField
            End Get
            Set
                Me.defaultAggregationField = value
            End Set
        End Property
        
        Public Property Calculation() As String
            Get
                Return Me.calculationField
            End Get
            Set
                Me.calculationField = value
            End Set
        End Property
        
        Public Property AliasColumnName() As String
            Get
                Return Me.aliasColumnNameField
            End Get
            Set
                Me.aliasColumnNameField = value
            End Set
        End Property
        
        Public Property ReportCaption() As String
            Get
                Return Me.reportCaptionField
            End Get
            Set
                Me.reportCaptionField = value
            End Set
        End Property
        
        Public Property ActualColumnName() As String
            Get
                Return Me.actualColumnNameField
            End Get
            Set
                Me.actualColumnNameField = value
            End Set
        End Property
        
        Public Property SimpleColumnName() As String
            Get
                Return Me.simpleColumnNameField
            End Get
            Set
                Me.simpleColumnNameField = value
            End Set
        End Property
        
        Public Property IsKey() As Boolean
            Get
                Return Me.isKeyField
            End Get
            Set
                Me.isKeyField = value
            End Set
        End Property
        
        Public Property IsForeignKey() As Boolean
            Get
                Return Me.isForeignKeyField
            End Get
            Set
                Me.isForeignKeyField = value
            End Set
        End Property
        
        Public Property Datatype() As String
            Get
                Return Me.datatypeField
            End Get
            Set
                Me.datatypeField = value
            End Set
        End Property
        
        Public Property ColumnSize() As Integer
            Get
                Return Me.columnSizeField
            End Get
            Set
                Me.columnSizeField = value
            End Set
        End Property
        
        Public Property NumericPrecision() As Integer
            Get
                Return Me.numericPrecisionField
            End Get
            Set
                Me.numericPrecisionField = value
            End Set
        End Property
        
        Public Property Documentation() As String
            Get
                Return Me.documentationField
            End Get
            Set
                Me.documentationField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Tag is typed Object. XmlSerializer writes it with an xsi:type naming its runtime type,
        ''' and only types the serializer already knows can be written or read back. An unexpected
        ''' type makes serialization throw InvalidOperationException.
        ''' </summary>
        Public Property Tag() As Object
            Get
                Return Me.tagField
            End Get
            Set
                Me.tagField = value
            End Set
        End Property
        
        Public Property DescriptiveColumnName() As String
            Get
                Return Me.descriptiveColumnNameField
            End Get
            Set
                Me.descriptiveColumnNameField = value
            End Set
        End Property
        
        Public Property ShortDescription() As String
            Get
                Return Me.shortDescriptionField
            End Get
            Set
                Me.shortDescriptionField = value
            End Set
        End Property
        
        Public Property Ordinal() As Integer
            Get
                Return Me.ordinalField
            End Get
            Set
                Me.ordinalField = value
            End Set
        End Property
        
        Public Property IncludeSizing() As Boolean
            Get
                Return Me.includeSizingField
            End Get
            Set
                Me.includeSizingField = value
            End Set
        End Property
        
        Public Property IncludeDecimals() As Boolean
            Get
                Return Me.includeDecimalsField
            End Get
            Set
                Me.includeDecimalsField = value
            End Set
        End Property
        
        Public Property SelectedForQuery() As Boolean
            Get
                Return Me.selectedForQueryField
            End Get
            Set
                Me.selectedForQueryField = value
            End Set
        End Property
        
        Public Property IsNullable() As Boolean
            Get
                Return Me.isNullableField
            End Get
            Set
                Me.isNullableField = value
            End Set
        End Property
        
        Public Property ConvertFromBinary() As Boolean
            Get
                Return Me.convertFromBinaryField
            End Get
            Set
                Me.convertFromBinaryField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Connection settings as independent members. UseAlternateServerForRunDirect and
    ''' ServerForRunDirect are not linked by this class, so setting one does not change or require
    ''' the other. ConnectionType serializes by enum member name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ConnectionObject
        
        Private databaseMatrixMappingField As String
        
        Private descriptiveNameField As String
        
        Private connectionTypeField As ConnectionTypes
        
        Private driverField As String
        
        Private serverField As String
        
        Private useAlternateServerForRunDirectField As Boolean
        
        Private serverForRunDirectField As String
        
        Private catalogField As String
        
        Private userNameField As String
        
        ''' <summary>
        ''' Password is an ordinary String member and is written into the XML as an element like the
        ''' others.
        ''' </summary>
        Private passwordField As String
        
        Private otherParamsField As String
        
        Private defaultDateFormatField As String
        
        Private defaultRowsPerTransactionField As Integer
        
        Public Property DatabaseMatrixMapping() As String
            Get
                Return Me.databaseMatrixMappingField
            End Get
            Set
                Me.databaseMatrixMappingField = value
            End Set
        End Property
        
        Public Property DescriptiveName() As String
            Get
                Return Me.descriptiveNameField
            End Get
            Set
                Me.descriptiveNameField = value
            End Set
        End Property
        
        Public Property ConnectionType() As ConnectionTypes
            Get
                Return Me.connectionTypeField
            End Get
            Set
                Me.connectionTypeField = value
            End Set
        End Property
        
        Public Property Driver() As String
            Get
                Return Me.driverField
            End Get
            Set
                Me.driverField = value
            End Set
        End Property
        
        Public Property Server() As String
            Get
                Return Me.serverField
            End Get
            Set
                Me.serverField = value
            End Set
        End Property
        
        Public Property UseAlternateServerForRunDirect() As Boolean
            Get
                Return Me.useAlternateServerForRunDirectField
            End Get
            Set
                Me.useAlternateServerForRunDirectField = value
            End Set
        End Property
        
        Public Property ServerForRunDirect() As String
            Get
                Return Me.serverForRunDirectField
            End Get
            Set
                Me.serverForRunDirectField = value
            End Set
        End Property
        
        Public Property Catalog() As String
            Get
                Return Me.catalogField
            End Get
            Set
                Me.catalogField = value
            End Set
        End Property
        
        Public Property UserName() As String
            Get
                Return Me.userNameField
            End Get
            Set
                Me.userNameField = value
            End Set
        End Property
        
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
        
        Public Property OtherParams() As String
            Get
                Return Me.otherParamsField
            End Get
            Set
                Me.otherParamsField = value
            End Set
        End Property
        
        Public Property DefaultDateFormat() As String
            Get
                Return Me.defaultDateFormatField
            End Get
            Set
                Me.defaultDateFormatField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DefaultRowsPerTransaction reads as 0 when its element is absent, so code using it as a
        ''' count must decide what 0 means.
        ''' </summary>
        Public Property DefaultRowsPerTransaction() As Integer
            Get
                Return Me.defaultRowsPerTransactionField
            End Get
            Set
                Me.defaultRowsPerTransactionField = value
            End Set
        End Property
    End Class
    
End Namespace
