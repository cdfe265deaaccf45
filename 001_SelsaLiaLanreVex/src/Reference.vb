' Defines plain data classes that XmlSerializer turns into XML elements and back, all under one
' XML namespace, and that the runtime can also serialize field by field because each is marked
' Serializable. Each class keeps its state in private fields and exposes it only through
' read/write properties whose getters return the field and whose setters store the incoming value
' unchanged, with no validation, conversion or side effects. CompilationReturnObject holds an
' array of CRCompilerError and SchedulerObject holds one Schedule, so those inner types are
' written as child elements of their parents. No member calls another, so no call order is
' required: a caller creates an instance, sets the properties it needs and passes it to whatever
' performs the serialization, or receives one filled in by deserialization.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


''' <summary>
''' These attributes recur on every class in this file. XmlType places the type in the namespace
''' that the XML on the other side must use, Serializable allows field-based runtime serialization,
''' DebuggerStepThrough makes the debugger step over these accessors, and DesignerCategory opens the
''' file as code rather than as a design surface. No constructor is declared, so the implicit public
''' parameterless one exists. XmlSerializer needs that constructor to build instances, so adding a
''' constructor with parameters without also keeping a parameterless one would stop deserialization.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class AlertEmailConfiguration
    
    ''' <summary>
    ''' Each backing field is what Serializable-based runtime serialization stores, by field name.
    ''' XmlSerializer ignores private fields and uses the public property names as element names.
    ''' Renaming a field therefore changes the runtime-serialized form, and renaming a property
    ''' changes the XML element, for example SMTPServer becomes &lt;SMTPServer&gt;.
    ''' </summary>
    Private sMTPServerField As String
    
    Private userNameField As String
    
    Private passwordField As String
    
    ''' <summary>
    ''' Port is carried as text, not a number. Nothing in this class parses or range-checks it, so a
    ''' value such as "25" or an empty string passes through unchanged, and any numeric conversion
    ''' must happen in the code that reads it.
    ''' </summary>
    Private portField As String
    
    Private sendFromField As String
    
    Private displayAsField As String
    
    Private subjectLineField As String
    
    '''<remarks/>
    Public Property SMTPServer() As String
        Get
            ' Like every getter in this file, this returns the stored reference as is. An unset
            ' string property yields Nothing, and XmlSerializer leaves out the element for a
            ' Nothing string rather than writing an empty one.
            Return Me.sMTPServerField
        End Get
        Set
            ' Like every setter in this file, this accepts any value, including Nothing or an
            ' empty string, and stores it without checks. Any rule about required or well-formed
            ' values has to be enforced by the caller.
            Me.sMTPServerField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property UserName() As String
        Get
            Return Me.userNameField
        End Get
        Set
            Me.userNameField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Password() As String
        Get
            Return Me.passwordField
        End Get
        Set
            Me.passwordField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Port() As String
        Get
            Return Me.portField
        End Get
        Set
            Me.portField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property SendFrom() As String
        Get
            Return Me.sendFromField
        End Get
        Set
            Me.sendFromField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property DisplayAs() As String
        Get
            Return Me.displayAsField
        End Get
        Set
            Me.displayAsField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property SubjectLine() As String
        Get
            Return Me.subjectLineField
        End Get
        Set
            Me.subjectLineField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class JobStatus
    
    ''' <summary>
    ''' RequestStatus and the other enum-typed properties are written by XmlSerializer as the enum
    ''' member's name. Incoming XML whose text matches no member of the enum makes deserialization
    ''' fail instead of falling back to a default.
    ''' </summary>
    Private requestStatusField As JobStatusRequestStatusTypes
    
    Private requestMessageField As String
    
    Private jobNameField As String
    
    ''' <summary>
    ''' The field and property are named JobStatus1, but the XmlElement attribute on the property
    ''' reads and writes the element as "JobStatus". The property can therefore be renamed without
    ''' changing the XML. Removing that attribute would change the element name to JobStatus1, and
    ''' documents from the other side would no longer fill this value.
    ''' </summary>
    Private jobStatus1Field As JobStatusTypes
    
    Private jobStatusStringField As String
    
    Private processIDField As String
    
    ''' <summary>
    ''' Date is a value type, so RunFromDateTime and RunToDateTime are always serialized, even when
    ''' never set. An unset value is Date.MinValue and is written as 0001-01-01T00:00:00. Nothing
    ''' here checks that the "from" value comes before the "to" value.
    ''' </summary>
    Private runFromDateTimeField As Date
    
    Private runToDateTimeField As Date
    
    Private jobPathField As String
    
    ''' <summary>
    ''' JobType uses the JobTypes enum, whereas Schedule.JobType is a String. Moving a job type
    ''' between the two classes needs an explicit conversion, and under Option Strict Off an
    ''' implicit one may compile and then fail at run time if the text does not match an enum
    ''' member.
    ''' </summary>
    Private jobTypeField As JobTypes
    
    '''<remarks/>
    Public Property RequestStatus() As JobStatusRequestStatusTypes
        Get
            Return Me.requestStatusField
        End Get
        Set
            Me.requestStatusField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property RequestMessage() As String
        Get
            Return Me.requestMessageField
        End Get
        Set
            Me.requestMessageField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property JobName() As String
        Get
            Return Me.jobNameField
        End Get
        Set
            Me.jobNameField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("JobStatus")>  _
    Public Property JobStatus1() As JobStatusTypes
        Get
            ' The element name comes from the XmlElement attribute above this property, not from
            ' the property name.
            Return Me.jobStatus1Field
        End Get
        Set
            Me.jobStatus1Field = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property JobStatusString() As String
        Get
            Return Me.jobStatusStringField
        End Get
        Set
            Me.jobStatusStringField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ProcessID() As String
        Get
            Return Me.processIDField
        End Get
        Set
            Me.processIDField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property RunFromDateTime() As Date
        Get
            Return Me.runFromDateTimeField
        End Get
        Set
            Me.runFromDateTimeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property RunToDateTime() As Date
        Get
            Return Me.runToDateTimeField
        End Get
        Set
            Me.runToDateTimeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property JobPath() As String
        Get
            Return Me.jobPathField
        End Get
        Set
            Me.jobPathField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property JobType() As JobTypes
        Get
            Return Me.jobTypeField
        End Get
        Set
            Me.jobTypeField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Public Class JobStatistics
    
    ''' <summary>
    ''' JobStatistics has its own request-status enum, separate from the one in JobStatus. Values of
    ''' the two types cannot be assigned to each other without conversion, even if their members
    ''' look alike.
    ''' </summary>
    Private requestStatusField As JobStatisticsRequestStatusTypes
    
    Private requestMessageField As String
    
    Private jobNameField As String
    
    Private objectNameField As String
    
    Private objectTypeField As String
    
    ''' <summary>
    ''' RecordCount, RecordsPerSecond and SecondsDiff are 64-bit Long values. A number in incoming
    ''' XML outside the Long range makes deserialization fail rather than being clipped.
    ''' </summary>
    Private recordCountField As Long
    
    Private recordsPerSecondField As Long
    
    ''' <summary>
    ''' RecordsPerMinute is a 32-bit Integer while RecordsPerSecond is a Long. An incoming value
    ''' above 2,147,483,647 fits the per-second property but makes deserialization of this one fail.
    ''' Nothing here derives either rate from RecordCount or SecondsDiff; each is stored exactly as
    ''' set.
    ''' </summary>
    Private recordsPerMinuteField As Integer
    
    Private secondsDiffField As Long
    
    Private objectStatusField As JobStatusTypes
    
    ''' <summary>
    ''' StartTime is a Date and is always written, so an unset value appears as 0001-01-01T00:00:00.
    ''' RunTime, by contrast, is free text that is left out of the XML when it is Nothing. The two
    ''' are not linked here, and RunTime is never computed from StartTime.
    ''' </summary>
    Private startTimeField As Date
    
    Private runTimeField As String
    
    '''<remarks/>
    Public Property RequestStatus() As JobStatisticsRequestStatusTypes
        Get
            Return Me.requestStatusField
        End Get
        Set
            Me.requestStatusField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property RequestMessage() As String
        Get
            Return Me.requestMessageField
        End Get
        Set
            Me.requestMessageField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property JobName() As String
        Get
            Return Me.jobNameField
        End Get
        Set
            Me.jobNameField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ObjectName() As String
        Get
            Return Me.objectNameField
        End Get
        Set
            Me.objectNameField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ObjectType() As String
        Get
            Return Me.objectTypeField
        End Get
        Set
            Me.objectTypeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property RecordCount() As Long
        Get
            Return Me.recordCountField
        End Get
        Set
            Me.recordCountField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property RecordsPerSecond() As Long
        Get
            Return Me.recordsPerSecondField
        End Get
        Set
            Me.recordsPerSecondField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property RecordsPerMinute() As Integer
        Get
            Return Me.recordsPerMinuteField
        End Get
        Set
            Me.recordsPerMinuteField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property SecondsDiff() As Long
        Get
            Return Me.secondsDiffField
        End Get
        Set
            Me.secondsDiffField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ObjectStatus() As JobStatusTypes
        Get
            Return Me.objectStatusField
        End Get
        Set
            Me.objectStatusField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property StartTime() As Date
        Get
            Return Me.startTimeField
        End Get
        Set
            Me.startTimeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property RunTime() As String
        Get
            Return Me.runTimeField
        End Get
        Set
            Me.runTimeField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Public Class LogEvent
    
    ''' <summary>
    ''' LogEvent mirrors the request-status and message pair used by JobStatus and JobStatistics,
    ''' but with its own enum type. As everywhere in this file, the enum must match member names
    ''' exactly when XML is read.
    ''' </summary>
    Private requestStatusField As LogEventRequestStatusTypes
    
    Private requestMessageField As String
    
    ''' <summary>
    ''' LogEventPID and LogEventID are Long values that default to 0 when absent from the XML.
    ''' Because 0 is also a legal number, a reader cannot tell from this class alone whether the
    ''' value was sent or omitted.
    ''' </summary>
    Private logEventPIDField As Long
    
    Private logEventIDField As Long
    
    Private logEventJobNameField As String
    
    ''' <summary>
    ''' LogEventDateTime and LogEventDateString are stored independently. Setting one does not
    ''' update the other, so a caller that wants them to agree has to set both.
    ''' </summary>
    Private logEventDateTimeField As Date
    
    Private logEventDateStringField As String
    
    Private logEventTypeField As LogEventTypes
    
    Private logEventMessageField As String
    
    ''' <summary>
    ''' Sequence and Group are plain Integer values defaulting to 0. Nothing here orders, groups or
    ''' checks them for duplicates; any grouping or ordering that uses them happens in the code that
    ''' consumes these objects.
    ''' </summary>
    Private sequenceField As Integer
    
    Private groupField As Integer
    
    '''<remarks/>
    Public Property RequestStatus() As LogEventRequestStatusTypes
        Get
            Return Me.requestStatusField
        End Get
        Set
            Me.requestStatusField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property RequestMessage() As String
        Get
            Return Me.requestMessageField
        End Get
        Set
            Me.requestMessageField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property LogEventPID() As Long
        Get
            Return Me.logEventPIDField
        End Get
        Set
            Me.logEventPIDField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property LogEventID() As Long
        Get
            Return Me.logEventIDField
        End Get
        Set
            Me.logEventIDField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property LogEventJobName() As String
        Get
            Return Me.logEventJobNameField
        End Get
        Set
            Me.logEventJobNameField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property LogEventDateTime() As Date
        Get
            Return Me.logEventDateTimeField
        End Get
        Set
            Me.logEventDateTimeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property LogEventDateString() As String
        Get
            Return Me.logEventDateStringField
        End Get
        Set
            Me.logEventDateStringField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property LogEventType() As LogEventTypes
        Get
            Return Me.logEventTypeField
        End Get
        Set
            Me.logEventTypeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property LogEventMessage() As String
        Get
            Return Me.logEventMessageField
        End Get
        Set
            Me.logEventMessageField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Sequence() As Integer
        Get
            Return Me.sequenceField
        End Get
        Set
            Me.sequenceField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Group() As Integer
        Get
            Return Me.groupField
        End Get
        Set
            Me.groupField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Public Class CRCompilerError
    
    ''' <summary>
    ''' CRCompilerError is the element type of CompilationReturnObject.CompileErrors. When
    ''' serialized inside that array, each instance appears as a child element named
    ''' CRCompilerError.
    ''' </summary>
    Private errorTextField As String
    
    ''' <summary>
    ''' IsWarning and IsOtherError are independent Boolean values that both default to False, and
    ''' both are always written. Nothing here prevents both from being True at once, so readers must
    ''' decide how to treat that combination.
    ''' </summary>
    Private isWarningField As Boolean
    
    ''' <summary>
    ''' Column and Line default to 0 when unset or missing from the XML. A reader therefore cannot
    ''' distinguish "position 0" from "no position given" using these values alone.
    ''' </summary>
    Private columnField As Integer
    
    Private lineField As Integer
    
    Private fileNameField As String
    
    ''' <summary>
    ''' ErrorNumber is text rather than a number, so values are compared as strings. Leading zeros
    ''' or letters are kept exactly as set.
    ''' </summary>
    Private errorNumberField As String
    
    Private isOtherErrorField As Boolean
    
    '''<remarks/>
    Public Property ErrorText() As String
        Get
            Return Me.errorTextField
        End Get
        Set
            Me.errorTextField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property IsWarning() As Boolean
        Get
            Return Me.isWarningField
        End Get
        Set
            Me.isWarningField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Column() As Integer
        Get
            Return Me.columnField
        End Get
        Set
            Me.columnField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Line() As Integer
        Get
            Return Me.lineField
        End Get
        Set
            Me.lineField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property FileName() As String
        Get
            Return Me.fileNameField
        End Get
        Set
            Me.fileNameField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ErrorNumber() As String
        Get
            Return Me.errorNumberField
        End Get
        Set
            Me.errorNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property IsOtherError() As Boolean
        Get
            Return Me.isOtherErrorField
        End Get
        Set
            Me.isOtherErrorField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Public Class CompilationReturnObject
    
    ''' <summary>
    ''' Every member except CompileErrors is a String, including IsJobRunning. Each is written only
    ''' when it is not Nothing, so an absent element after deserialization means the property stays
    ''' Nothing.
    ''' </summary>
    Private jobNameField As String
    
    Private outputField As String
    
    ''' <summary>
    ''' XmlSerializer writes this array as a &lt;CompileErrors&gt; element holding one
    ''' &lt;CRCompilerError&gt; child per item. A Nothing array writes no element, while an empty
    ''' array writes an empty wrapper. After deserialization, a missing element leaves the property
    ''' Nothing, so readers should check for Nothing before taking Length.
    ''' </summary>
    Private compileErrorsField() As CRCompilerError
    
    Private additionalMessagesField As String
    
    Private statusField As String
    
    Private theCodeField As String
    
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
    ''' IsJobRunning is a String, not a Boolean. Whatever text is set, for example "True", "Yes" or
    ''' "1", travels unchanged, and any conversion to a flag is up to the reader.
    ''' </summary>
    Private isJobRunningField As String
    
    '''<remarks/>
    Public Property JobName() As String
        Get
            Return Me.jobNameField
        End Get
        Set
            Me.jobNameField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Output() As String
        Get
            Return Me.outputField
        End Get
        Set
            Me.outputField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property CompileErrors() As CRCompilerError()
        Get
            ' The getter hands back the same array object this instance holds, not a copy.
            ' Replacing or editing an element through the returned reference therefore changes
            ' this object too.
            Return Me.compileErrorsField
        End Get
        Set
            ' The setter keeps the caller's array reference. Later changes the caller makes to
            ' that array remain visible through CompileErrors.
            Me.compileErrorsField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property AdditionalMessages() As String
        Get
            Return Me.additionalMessagesField
        End Get
        Set
            Me.additionalMessagesField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Status() As String
        Get
            Return Me.statusField
        End Get
        Set
            Me.statusField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property TheCode() As String
        Get
            Return Me.theCodeField
        End Get
        Set
            Me.theCodeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property JobEXEFile() As String
        Get
            Return Me.jobEXEFileField
        End Get
        Set
            Me.jobEXEFileField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property JobVBFile() As String
        Get
            Return Me.jobVBFileField
        End Get
        Set
            Me.jobVBFileField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property JobControlFile() As String
        Get
            Return Me.jobControlFileField
        End Get
        Set
            Me.jobControlFileField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property JobStatusFile() As String
        Get
            Return Me.jobStatusFileField
        End Get
        Set
            Me.jobStatusFileField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property JobParamFile() As String
        Get
            Return Me.jobParamFileField
        End Get
        Set
            Me.jobParamFileField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property JobStatisticsFile() As String
        Get
            Return Me.jobStatisticsFileField
        End Get
        Set
            Me.jobStatisticsFileField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property JobLogFile() As String
        Get
            Return Me.jobLogFileField
        End Get
        Set
            Me.jobLogFileField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property JobLastLogFile() As String
        Get
            Return Me.jobLastLogFileField
        End Get
        Set
            Me.jobLastLogFileField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property JobBaseDirectory() As String
        Get
            Return Me.jobBaseDirectoryField
        End Get
        Set
            Me.jobBaseDirectoryField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property JobCacheDbFile() As String
        Get
            Return Me.jobCacheDbFileField
        End Get
        Set
            Me.jobCacheDbFileField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property IsJobRunning() As String
        Get
            Return Me.isJobRunningField
        End Get
        Set
            Me.isJobRunningField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class Schedule
    
    ''' <summary>
    ''' Schedule combines identity fields, run times and many independent Boolean and Date options.
    ''' Every value-type member is always serialized, so the XML for a Schedule always includes the
    ''' Date and Boolean elements, with defaults such as False and 0001-01-01T00:00:00 for any that
    ''' were not set.
    ''' </summary>
    Private scheduleIdField As Integer
    
    Private scheduledByField As String
    
    Private jobNameField As String
    
    Private jobPathField As String
    
    Private jobParametersField As String
    
    ''' <summary>
    ''' JobType is text here, unlike the JobTypes enum used by JobStatus.JobType, so no enum check
    ''' happens when XML is read. IsAlert is text as well, so whatever string is set is carried as
    ''' is rather than as a flag.
    ''' </summary>
    Private jobTypeField As String
    
    Private isAlertField As String
    
    ''' <summary>
    ''' LastRan and NextRun are plain stored dates. Nothing in this class computes NextRun from the
    ''' other scheduling options; it holds whatever value the caller or the incoming XML supplied.
    ''' </summary>
    Private lastRanField As Date
    
    Private nextRunField As Date
    
    ''' <summary>
    ''' The Boolean properties that follow are separate values, each written as true or false.
    ''' Nothing here makes them mutually exclusive, so a caller can set several at once, and any
    ''' rule about which combinations are valid lives in the code that reads a Schedule.
    ''' </summary>
    Private rdoPublishToZENTAVIOField As Boolean
    
    Private rdoOnField As Boolean
    
    ''' <summary>
    ''' cboOnDate defaults to Date.MinValue and is serialized even when the related flag is False. A
    ''' reader should consult rdoOn before treating this date as meaningful.
    ''' </summary>
    Private cboOnDateField As Date
    
    Private rdoLastDayOfEachMonthField As Boolean
    
    Private rdoEveryField As Boolean
    
    ''' <summary>
    ''' lstDays is a single String. Any list it holds is packed into that text by the caller, and
    ''' this class neither splits nor validates it.
    ''' </summary>
    Private lstDaysField As String
    
    ''' <summary>
    ''' txtMinutes is an Integer stored as given. Zero, negative or very large values are accepted
    ''' and serialized without checks.
    ''' </summary>
    Private txtMinutesField As Integer
    
    Private rdoFrequencyField As Boolean
    
    Private rdoBetweenField As Boolean
    
    ''' <summary>
    ''' txtBetweenFrom, txtBetweenTo and txtRunAt are full Date values even where only a time of day
    ''' may matter. Their date parts are serialized too, so a caller that sets only times still
    ''' sends whatever date part the value holds, for example 0001-01-01 for a value built from
    ''' Date.MinValue.
    ''' </summary>
    Private txtBetweenFromField As Date
    
    Private txtBetweenToField As Date
    
    Private txtRunAtField As Date
    
    Private rdoExpireOnField As Boolean
    
    ''' <summary>
    ''' The expiry date and expiry time are kept as two separate Date properties. Nothing here
    ''' combines them, so a reader has to merge the date part of one with the time part of the other
    ''' if it needs a single moment.
    ''' </summary>
    Private rdoExpireOnDateField As Date
    
    Private rdoExpireOnTimeField As Date
    
    ''' <summary>
    ''' rdoHoldFlag, like the other Booleans, defaults to False and is always present in the
    ''' serialized XML.
    ''' </summary>
    Private rdoHoldFlagField As Boolean
    
    '''<remarks/>
    Public Property ScheduleId() As Integer
        Get
            Return Me.scheduleIdField
        End Get
        Set
            Me.scheduleIdField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ScheduledBy() As String
        Get
            Return Me.scheduledByField
        End Get
        Set
            Me.scheduledByField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property JobName() As String
        Get
            Return Me.jobNameField
        End Get
        Set
            Me.jobNameField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property JobPath() As String
        Get
            Return Me.jobPathField
        End Get
        Set
            Me.jobPathField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property JobParameters() As String
        Get
            Return Me.jobParametersField
        End Get
        Set
            Me.jobParametersField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property JobType() As String
        Get
            Return Me.jobTypeField
        End Get
        Set
            Me.jobTypeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property IsAlert() As String
        Get
            Return Me.isAlertField
        End Get
        Set
            Me.isAlertField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property LastRan() As Date
        Get
            Return Me.lastRanField
        End Get
        Set
            Me.lastRanField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property NextRun() As Date
        Get
            Return Me.nextRunField
        End Get
        Set
            Me.nextRunField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property rdoPublishToZENTAVIO() As Boolean
        Get
            Return Me.rdoPublishToZENTAVIOField
        End Get
        Set
            Me.rdoPublishToZENTAVIOField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property rdoOn() As Boolean
        Get
            Return Me.rdoOnField
        End Get
        Set
            Me.rdoOnField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property cboOnDate() As Date
        Get
            Return Me.cboOnDateField
        End Get
        Set
            Me.cboOnDateField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property rdoLastDayOfEachMonth() As Boolean
        Get
            Return Me.rdoLastDayOfEachMonthField
        End Get
        Set
            Me.rdoLastDayOfEachMonthField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property rdoEvery() As Boolean
        Get
            Return Me.rdoEveryField
        End Get
        Set
            Me.rdoEveryField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property lstDays() As String
        Get
            Return Me.lstDaysField
        End Get
        Set
            Me.lstDaysField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property txtMinutes() As Integer
        Get
            Return Me.txtMinutesField
        End Get
        Set
            Me.txtMinutesField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property rdoFrequency() As Boolean
        Get
            Return Me.rdoFrequencyField
        End Get
        Set
            Me.rdoFrequencyField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property rdoBetween() As Boolean
        Get
            Return Me.rdoBetweenField
        End Get
        Set
            Me.rdoBetweenField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property txtBetweenFrom() As Date
        Get
            Return Me.txtBetweenFromField
        End Get
        Set
            Me.txtBetweenFromField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property txtBetweenTo() As Date
        Get
            Return Me.txtBetweenToField
        End Get
        Set
            Me.txtBetweenToField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property txtRunAt() As Date
        Get
            Return Me.txtRunAtField
        End Get
        Set
            Me.txtRunAtField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property rdoExpireOn() As Boolean
        Get
            Return Me.rdoExpireOnField
        End Get
        Set
            Me.rdoExpireOnField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property rdoExpireOnDate() As Date
        Get
            Return Me.rdoExpireOnDateField
        End Get
        Set
            Me.rdoExpireOnDateField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property rdoExpireOnTime() As Date
        Get
            Return Me.rdoExpireOnTimeField
        End Get
        Set
            Me.rdoExpireOnTimeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property rdoHoldFlag() As Boolean
        Get
            Return Me.rdoHoldFlagField
        End Get
        Set
            Me.rdoHoldFlagField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Public Class SchedulerObject
    
    ''' <summary>
    ''' SchedulerObject pairs a path and a job name with one nested Schedule. The two JobName
    ''' values, this one and SchedulerObj.JobName, are stored separately and not kept in step by
    ''' this class.
    ''' </summary>
    Private schedulerPathField As String
    
    Private jobNameField As String
    
    ''' <summary>
    ''' When SchedulerObj is Nothing, XmlSerializer leaves out its element. When set, the Schedule's
    ''' own properties are written as children of &lt;SchedulerObj&gt;, so every serialization rule
    ''' for Schedule also applies inside this object.
    ''' </summary>
    Private schedulerObjField As Schedule
    
    '''<remarks/>
    Public Property SchedulerPath() As String
        Get
            Return Me.schedulerPathField
        End Get
        Set
            Me.schedulerPathField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property JobName() As String
        Get
            Return Me.jobNameField
        End Get
        Set
            Me.jobNameField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property SchedulerObj() As Schedule
        Get
            ' The getter returns the same Schedule instance that is stored, so changes made
            ' through it affect this SchedulerObject directly.
            Return Me.schedulerObjField
        End Get
        Set
            Me.schedulerObjField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Public Class PublishedQueries
    
    ''' <summary>
    ''' IsEmpty and IsError are independent Booleans defaulting to False. Nothing here clears
    ''' QueryId, QueryName or QueryDesc when either flag is set, so readers should check the flags
    ''' before using the query fields.
    ''' </summary>
    Private isEmptyField As Boolean
    
    Private isErrorField As Boolean
    
    Private errorMessageField As String
    
    ''' <summary>
    ''' QueryId is an Integer here but a String in FileStructure.QueryId. Matching the two requires
    ''' a conversion, and text that is not a whole number will not convert.
    ''' </summary>
    Private queryIdField As Integer
    
    Private queryNameField As String
    
    Private queryDescField As String
    
    '''<remarks/>
    Public Property IsEmpty() As Boolean
        Get
            Return Me.isEmptyField
        End Get
        Set
            Me.isEmptyField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property IsError() As Boolean
        Get
            Return Me.isErrorField
        End Get
        Set
            Me.isErrorField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ErrorMessage() As String
        Get
            Return Me.errorMessageField
        End Get
        Set
            Me.errorMessageField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property QueryId() As Integer
        Get
            Return Me.queryIdField
        End Get
        Set
            Me.queryIdField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property QueryName() As String
        Get
            Return Me.queryNameField
        End Get
        Set
            Me.queryNameField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property QueryDesc() As String
        Get
            Return Me.queryDescField
        End Get
        Set
            Me.queryDescField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class FileStructure
    
    ''' <summary>
    ''' FileStructure has an Integer Id and a String QueryId. The numeric Id defaults to 0, while
    ''' QueryId is Nothing when unset and is then left out of the XML.
    ''' </summary>
    Private idField As Integer
    
    Private queryIdField As String
    
    Private isCalcColumnField As Boolean
    
    Private hiddenField As Boolean
    
    ''' <summary>
    ''' DefaultAggregation is an enum, so incoming XML must name one of its members exactly. The
    ''' value is only stored here and is not applied to Calculation or any other member.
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
    
    ''' <summary>
    ''' ColumnSize and NumericPrecision are Integers defaulting to 0. IncludeSizing and
    ''' IncludeDecimals are separate Booleans, and nothing here ties them to these sizes, so a size
    ''' may be set while its include flag stays False, or the reverse.
    ''' </summary>
    Private columnSizeField As Integer
    
    Private numericPrecisionField As Integer
    
    Private documentationField As String
    
    ''' <summary>
    ''' Tag is typed As Object, so XmlSerializer writes it with an xsi:type that records the runtime
    ''' type. Only types the serializer knows, such as primitives or types declared to it, can be
    ''' written. Any other type stored here makes serialization throw.
    ''' </summary>
    Private tagField As Object
    
    Private descriptiveColumnNameField As String
    
    Private shortDescriptionField As String
    
    ''' <summary>
    ''' Ordinal is stored as given. Nothing here keeps ordinals unique or contiguous across a set of
    ''' FileStructure objects, so any ordering the caller needs must be enforced where the list is
    ''' built.
    ''' </summary>
    Private ordinalField As Integer
    
    Private includeSizingField As Boolean
    
    Private includeDecimalsField As Boolean
    
    Private selectedForQueryField As Boolean
    
    Private isNullableField As Boolean
    
    Private convertFromBinaryField As Boolean
    
    '''<remarks/>
    Public Property Id() As Integer
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property QueryId() As String
        Get
            Return Me.queryIdField
        End Get
        Set
            Me.queryIdField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property IsCalcColumn() As Boolean
        Get
            Return Me.isCalcColumnField
        End Get
        Set
            Me.isCalcColumnField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Hidden() As Boolean
        Get
            Return Me.hiddenField
        End Get
        Set
            Me.hiddenField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property DefaultAggregation() As DefaultAggrFunctions
        Get
            Return Me.defaultAggregationField
        End Get
        Set
            Me.defaultAggregationField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Calculation() As String
        Get
            Return Me.calculationField
        End Get
        Set
            Me.calculationField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property AliasColumnName() As String
        Get
            Return Me.aliasColumnNameField
        End Get
        Set
            Me.aliasColumnNameField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ReportCaption() As String
        Get
            Return Me.reportCaptionField
        End Get
        Set
            Me.reportCaptionField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ActualColumnName() As String
        Get
            Return Me.actualColumnNameField
        End Get
        Set
            Me.actualColumnNameField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property SimpleColumnName() As String
        Get
            Return Me.simpleColumnNameField
        End Get
        Set
            Me.simpleColumnNameField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property IsKey() As Boolean
        Get
            Return Me.isKeyField
        End Get
        Set
            Me.isKeyField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property IsForeignKey() As Boolean
        Get
            Return Me.isForeignKeyField
        End Get
        Set
            Me.isForeignKeyField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Datatype() As String
        Get
            Return Me.datatypeField
        End Get
        Set
            Me.datatypeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ColumnSize() As Integer
        Get
            Return Me.columnSizeField
        End Get
        Set
            Me.columnSizeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property NumericPrecision() As Integer
        Get
            Return Me.numericPrecisionField
        End Get
        Set
            Me.numericPrecisionField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Documentation() As String
        Get
            Return Me.documentationField
        End Get
        Set
            Me.documentationField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Tag() As Object
        Get
            Return Me.tagField
        End Get
        Set
            Me.tagField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property DescriptiveColumnName() As String
        Get
            Return Me.descriptiveColumnNameField
        End Get
        Set
            Me.descriptiveColumnNameField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ShortDescription() As String
        Get
            Return Me.shortDescriptionField
        End Get
        Set
            Me.shortDescriptionField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Ordinal() As Integer
        Get
            Return Me.ordinalField
        End Get
        Set
            Me.ordinalField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property IncludeSizing() As Boolean
        Get
            Return Me.includeSizingField
        End Get
        Set
            Me.includeSizingField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property IncludeDecimals() As Boolean
        Get
            Return Me.includeDecimalsField
        End Get
        Set
            Me.includeDecimalsField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property SelectedForQuery() As Boolean
        Get
            Return Me.selectedForQueryField
        End Get
        Set
            Me.selectedForQueryField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property IsNullable() As Boolean
        Get
            Return Me.isNullableField
        End Get
        Set
            Me.isNullableField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ConvertFromBinary() As Boolean
        Get
            Return Me.convertFromBinaryField
        End Get
        Set
            Me.convertFromBinaryField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class ConnectionObject
    
    ''' <summary>
    ''' ConnectionObject holds connection settings as separate values. Nothing here builds a
    ''' connection string from them, so the code that connects decides how Server, Catalog,
    ''' UserName, Password and OtherParams combine.
    ''' </summary>
    Private databaseMatrixMappingField As String
    
    Private descriptiveNameField As String
    
    ''' <summary>
    ''' ConnectionType is an enum. A ConnectionObject read from XML therefore fails to deserialize
    ''' if the text does not match one of its members.
    ''' </summary>
    Private connectionTypeField As ConnectionTypes
    
    Private driverField As String
    
    Private serverField As String
    
    ''' <summary>
    ''' UseAlternateServerForRunDirect and ServerForRunDirect are stored independently. The flag can
    ''' be True while the server name is Nothing or empty, and this class does not choose between
    ''' Server and ServerForRunDirect; that choice belongs to the reader.
    ''' </summary>
    Private useAlternateServerForRunDirectField As Boolean
    
    Private serverForRunDirectField As String
    
    Private catalogField As String
    
    Private userNameField As String
    
    Private passwordField As String
    
    Private otherParamsField As String
    
    ''' <summary>
    ''' DefaultDateFormat is plain text that is carried but never applied here. No date in this file
    ''' is formatted with it during serialization.
    ''' </summary>
    Private defaultDateFormatField As String
    
    ''' <summary>
    ''' DefaultRowsPerTransaction defaults to 0 when not set. Whether 0 has a special meaning is
    ''' decided by the code that uses it, not here.
    ''' </summary>
    Private defaultRowsPerTransactionField As Integer
    
    '''<remarks/>
    Public Property DatabaseMatrixMapping() As String
        Get
            Return Me.databaseMatrixMappingField
        End Get
        Set
            Me.databaseMatrixMappingField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property DescriptiveName() As String
        Get
            Return Me.descriptiveNameField
        End Get
        Set
            Me.descriptiveNameField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ConnectionType() As ConnectionTypes
        Get
            Return Me.connectionTypeField
        End Get
        Set
            Me.connectionTypeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Driver() As String
        Get
            Return Me.driverField
        End Get
        Set
            Me.driverField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Server() As String
        Get
            Return Me.serverField
        End Get
        Set
            Me.serverField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property UseAlternateServerForRunDirect() As Boolean
        Get
            Return Me.useAlternateServerForRunDirectField
        End Get
        Set
            Me.useAlternateServerForRunDirectField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ServerForRunDirect() As String
        Get
            Return Me.serverForRunDirectField
        End Get
        Set
            Me.serverForRunDirectField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Catalog() As String
        Get
            Return Me.catalogField
        End Get
        Set
            Me.catalogField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property UserName() As String
        Get
            Return Me.userNameField
        End Get
        Set
            Me.userNameField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Password() As String
        Get
            Return Me.passwordField
        End Get
        Set
            Me.passwordField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property OtherParams() As String
        Get
            Return Me.otherParamsField
        End Get
        Set
            Me.otherParamsField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property DefaultDateFormat() As String
        Get
            Return Me.defaultDateFormatField
        End Get
        Set
            Me.defaultDateFormatField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property DefaultRowsPerTransaction() As Integer
        Get
            Return Me.defaultRowsPerTransactionField
        End Get
        Set
            Me.defaultRowsPerTransactionField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class SignonReturnObject
    
    ''' <summary>
    ''' SignonReturnObject returns the outcome of a sign-on together with per-user flags and display
    ''' settings. Every Boolean defaults to False and is always serialized, so a freshly created
    ''' instance reports ValidateUserSignon as False and grants none of the flags until they are
    ''' set.
    ''' </summary>
    Private validateUserSignonField As Boolean
    
    Private cleanUserNameField As String
    
    ''' <summary>
    ''' UserId defaults to 0 when not set or missing from the XML.
    ''' </summary>
    Private userIdField As Integer
    
    Private isUserASysAdminField As Boolean
    
    Private userTypeField As String
    
    Private userCanScheduleField As Boolean
    
    Private userHasControlCenterField As Boolean
    
    Private userHasVMIField As Boolean
    
    ''' <summary>
    ''' WorldsUserCanAccess is an Object array, so each item is written with its runtime type
    ''' recorded. Items must be types the serializer can handle, and a Nothing array writes no
    ''' element at all.
    ''' </summary>
    Private worldsUserCanAccessField() As Object
    
    Private errorMessageField As String
    
    Private valtaTecHomeField As String
    
    Private smartClientURLField As String
    
    ''' <summary>
    ''' Encrypted is carried as opaque text. This class neither encrypts nor decrypts it and stores
    ''' the exact string it is given.
    ''' </summary>
    Private encryptedField As String
    
    Private helpURLField As String
    
    Private hideRSILinksField As Boolean
    
    ''' <summary>
    ''' KPIShow, KPITitle and KPIURL are independent. KPIShow can be True while the title or URL is
    ''' Nothing, so readers should check the strings before using them.
    ''' </summary>
    Private kPIShowField As Boolean
    
    Private kPITitleField As String
    
    Private kPIURLField As String
    
    '''<remarks/>
    Public Property ValidateUserSignon() As Boolean
        Get
            Return Me.validateUserSignonField
        End Get
        Set
            Me.validateUserSignonField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property CleanUserName() As String
        Get
            Return Me.cleanUserNameField
        End Get
        Set
            Me.cleanUserNameField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property UserId() As Integer
        Get
            Return Me.userIdField
        End Get
        Set
            Me.userIdField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property IsUserASysAdmin() As Boolean
        Get
            Return Me.isUserASysAdminField
        End Get
        Set
            Me.isUserASysAdminField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property UserType() As String
        Get
            Return Me.userTypeField
        End Get
        Set
            Me.userTypeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property UserCanSchedule() As Boolean
        Get
            Return Me.userCanScheduleField
        End Get
        Set
            Me.userCanScheduleField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property UserHasControlCenter() As Boolean
        Get
            Return Me.userHasControlCenterField
        End Get
        Set
            Me.userHasControlCenterField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property UserHasVMI() As Boolean
        Get
            Return Me.userHasVMIField
        End Get
        Set
            Me.userHasVMIField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property WorldsUserCanAccess() As Object()
        Get
            ' Returns the stored array itself, so callers share it with this object rather than
            ' receiving a copy.
            Return Me.worldsUserCanAccessField
        End Get
        Set
            Me.worldsUserCanAccessField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ErrorMessage() As String
        Get
            Return Me.errorMessageField
        End Get
        Set
            Me.errorMessageField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ValtaTecHome() As String
        Get
            Return Me.valtaTecHomeField
        End Get
        Set
            Me.valtaTecHomeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property SmartClientURL() As String
        Get
            Return Me.smartClientURLField
        End Get
        Set
            Me.smartClientURLField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Encrypted() As String
        Get
            Return Me.encryptedField
        End Get
        Set
            Me.encryptedField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property HelpURL() As String
        Get
            Return Me.helpURLField
        End Get
        Set
            Me.helpURLField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property HideRSILinks() As Boolean
        Get
            Return Me.hideRSILinksField
        End Get
        Set
            Me.hideRSILinksField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property KPIShow() As Boolean
        Get
            Return Me.kPIShowField
        End Get
        Set
            Me.kPIShowField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property KPITitle() As String
        Get
            Return Me.kPITitleField
        End Get
        Set
            Me.kPITitleField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property KPIURL() As String
        Get
            Return Me.kPIURLField
        End Get
        Set
            ' As in every setter here, the value is stored without trimming or checks, so a reader
            ' receives exactly the text that was set.
            Me.kPIURLField = value
        End Set
    End Property
End Class
