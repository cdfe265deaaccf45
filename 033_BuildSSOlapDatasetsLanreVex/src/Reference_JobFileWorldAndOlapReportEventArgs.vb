' Packages the outcome of each asynchronous web service call so that a completion handler can read
' it. Each class takes four things through its Friend constructor: the raw object array of return
' values, the error, the cancel flag and the user state. It passes the last three to
' AsyncCompletedEventArgs and keeps the array. Every property first calls
' RaiseExceptionIfNecessary, so a failed or cancelled call throws instead of handing back a
' default or leftover value. Only after that check does the property cast one fixed slot to its
' declared type. The code that fills the array must put the main return value in slot 0 and any
' further values, such as ErrString, in the slot each property expects.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


''' <summary>
''' Holds the completion of zentavioGetFileLastWriteDateAsDate: a Date in slot 0 and ErrString in
''' slot 1. DebuggerStepThrough makes the debugger step over these members. DesignerCategory
''' "code" opens the file in the code editor rather than a designer.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class zentavioGetFileLastWriteDateAsDateCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Raw return values in slot order. They are held by reference exactly as passed, and nothing
    ''' checks the length or the element types until a property reads them.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Friend, so only code in the same assembly can build one. The base class exposes exception,
    ''' cancelled and userState as Error, Cancelled and UserState.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        ' The field points at the array that was passed in, so any later change to that array
        ' shows through Result and ErrString.
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As Date
        Get
            ' If Error is set, this throws TargetInvocationException with Error as its
            ' InnerException. Otherwise, if Cancelled is True, it throws
            ' InvalidOperationException. The slot below is reached only for a finished, successful
            ' call.
            Me.RaiseExceptionIfNecessary
            ' CType from Object to Date uses Visual Basic conversion rules. A Nothing slot gives
            ' Date.MinValue rather than an exception, and a String slot is parsed as a date. A
            ' MinValue result can therefore mean "no value" as well as a real date.
            Return CType(Me.results(0),Date)
        End Get
    End Property
    
    '''<remarks/>
    Public ReadOnly Property ErrString() As String
        Get
            ' ErrString sits behind the same check, so it cannot be read on a failed call. In that
            ' case the thrown exception, not this text, carries the failure.
            Me.RaiseExceptionIfNecessary
            ' A Nothing slot comes back as Nothing rather than "", so test it with
            ' String.IsNullOrEmpty before treating it as a message.
            Return CType(Me.results(1),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of zentavioDoesFileExist: a Boolean in slot 0 and ErrString in slot 1.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class zentavioDoesFileExistCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Two slots are expected: index 0 for the answer and index 1 for the message. An array with
    ''' only one element makes ErrString throw IndexOutOfRangeException.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' The constructor stores the arguments and does nothing else; no slot is checked or converted
    ''' until a property is read.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As Boolean
        Get
            ' A cancelled call throws here even when the array already holds an answer, because
            ' the base check runs before the slot is touched.
            Me.RaiseExceptionIfNecessary
            ' Conversion of a Nothing slot yields False, so False on its own does not separate
            ' "does not exist" from "no answer supplied". Reading ErrString as well tells the two
            ' apart.
            Return CType(Me.results(0),Boolean)
        End Get
    End Property
    
    '''<remarks/>
    Public ReadOnly Property ErrString() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' This is the same slot 1 message pattern as the Date class above, so handlers can
            ' share one way of reporting ErrString.
            Return CType(Me.results(1),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of zentavioDownloadCompressedFile: a Byte array in slot 0 and ErrString in
''' slot 1.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class zentavioDownloadCompressedFileCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' The byte payload is stored with the rest of the slots, and the array object itself is never
    ''' duplicated.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Because the constructor only stores references, building the object costs the same whatever
    ''' the size of the byte array in slot 0.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As Byte()
        Get
            ' On failure no partial bytes are returned; the exception is the only result a handler
            ' receives.
            Me.RaiseExceptionIfNecessary
            ' Converting to Byte() is a reference conversion. A Nothing slot gives Nothing, and
            ' any other type in the slot throws InvalidCastException, so check for Nothing before
            ' reading Length.
            Return CType(Me.results(0),Byte())
        End Get
    End Property
    
    '''<remarks/>
    Public ReadOnly Property ErrString() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' ErrString can be read alongside a non-empty byte array, so a handler should check
            ' both values rather than one.
            Return CType(Me.results(1),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of zentavioGetJobLogEventsInFile: a LogEvent array in slot 0 and ErrString
''' in slot 1.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class zentavioGetJobLogEventsInFileCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Slot 0 is expected to hold a LogEvent array, and slot 1 the message text.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        ' A handler and this object share the stored array, so sorting or changing the returned
        ' LogEvent array changes what later reads of Result see.
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As LogEvent()
        Get
            ' With Error set, this throws before the cast, so an empty log list is never mistaken
            ' for a failed request.
            Me.RaiseExceptionIfNecessary
            ' An empty array and Nothing are different results here. Nothing passes through the
            ' cast unchanged, so code that loops over Result must test for it first.
            Return CType(Me.results(0),LogEvent())
        End Get
    End Property
    
    '''<remarks/>
    Public ReadOnly Property ErrString() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' The message slot sits at index 1 whatever the length of the LogEvent array in slot
            ' 0.
            Return CType(Me.results(1),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of zentavioGetJobStatisticsInFile: a JobStatistics array in slot 0 and
''' ErrString in slot 1.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class zentavioGetJobStatisticsInFileCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' The field holds the same two-slot layout as the log-event class: the statistics array first,
    ''' then the message.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        ' No copy of the array is taken, so the JobStatistics array handed out later is the exact
        ' instance placed in slot 0.
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As JobStatistics()
        Get
            ' Reading Result after a cancelled call throws InvalidOperationException, which a
            ' handler should check for through Cancelled before touching Result.
            Me.RaiseExceptionIfNecessary
            ' A slot holding anything other than a JobStatistics array throws
            ' InvalidCastException, and Nothing comes back as Nothing.
            Return CType(Me.results(0),JobStatistics())
        End Get
    End Property
    
    '''<remarks/>
    Public ReadOnly Property ErrString() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' The message is read from index 1, next to the statistics array in index 0.
            Return CType(Me.results(1),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of zentavioGetJobStatusInFile: a single JobStatus in slot 0 and ErrString in
''' slot 1.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class zentavioGetJobStatusInFileCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Slot 0 holds one JobStatus value rather than an array, and slot 1 holds the message.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As JobStatus
        Get
            ' The same guard applies, so a JobStatus is returned only after a successful,
            ' uncancelled call.
            Me.RaiseExceptionIfNecessary
            ' The single status is taken straight from slot 0, and a slot of the wrong type throws
            ' InvalidCastException.
            Return CType(Me.results(0),JobStatus)
        End Get
    End Property
    
    '''<remarks/>
    Public ReadOnly Property ErrString() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' ErrString is still at index 1 here, even though the result in slot 0 is a single
            ' value.
            Return CType(Me.results(1),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of zentavioCleanupReportCache. Only slot 0 is read, and there is no
''' ErrString property.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class zentavioCleanupReportCacheCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Only the first element is ever read, so an array longer than one element is accepted and its
    ''' extra slots are ignored.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' Reading the result of a failed call rethrows that failure wrapped in
            ' TargetInvocationException.
            Me.RaiseExceptionIfNecessary
            ' Any text the call reports, whether success or problem, reaches the handler only
            ' through this one value.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of zentavioRunProgramAndNoWait, read from slot 0 only.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class zentavioRunProgramAndNoWaitCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Only index 0 is read from this array.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' A caller cannot use Result to detect cancellation; checking Cancelled first avoids
            ' the InvalidOperationException thrown here.
            Me.RaiseExceptionIfNecessary
            ' CType to String also turns a non-string slot into text. For example, an Integer 5 in
            ' slot 0 comes back as "5".
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of zentavioGetValtaTecEmailAlertConfigData. It is the only class here with
''' five slots, and every property repeats the error check.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class zentavioGetValtaTecEmailAlertConfigDataCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' The array must hold at least five elements, in this order: configuration, header, body,
    ''' footer, message. Reading ErrString from an array of four throws IndexOutOfRangeException.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' The five values are not checked here; each property converts its own slot only when read, so
    ''' a bad slot fails late, at the property that reads it.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As AlertEmailConfiguration
        Get
            ' Every one of the five getters repeats this check, so none of the HTML parts can be
            ' read from a failed or cancelled call.
            Me.RaiseExceptionIfNecessary
            ' If slot 0 holds a different type, this throws InvalidCastException without affecting
            ' the four string properties.
            Return CType(Me.results(0),AlertEmailConfiguration)
        End Get
    End Property
    
    '''<remarks/>
    Public ReadOnly Property HeaderHTML() As String
        Get
            ' For example, with results = {cfg, "h", "b", "f", ""}, HeaderHTML returns "h".
            Me.RaiseExceptionIfNecessary
            ' The header is in slot 1.
            Return CType(Me.results(1),String)
        End Get
    End Property
    
    '''<remarks/>
    Public ReadOnly Property BodyHTML() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' The body is in slot 2; with the example array above, BodyHTML returns "b".
            Return CType(Me.results(2),String)
        End Get
    End Property
    
    '''<remarks/>
    Public ReadOnly Property FooterHTML() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' The footer is in slot 3, the last of the three HTML parts, before the message.
            Return CType(Me.results(3),String)
        End Get
    End Property
    
    '''<remarks/>
    Public ReadOnly Property ErrString() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' The message comes last, in slot 4. This is different from the two-slot classes,
            ' where ErrString is in slot 1.
            Return CType(Me.results(4),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of zentavioSaveValtaTecEmailAlertConfigData: one String from slot 0.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class zentavioSaveValtaTecEmailAlertConfigDataCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' This save outcome has a single-slot layout; slot 0 carries the whole answer.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' The String in slot 0 is returned as is; Nothing in that slot returns Nothing.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of zentavioSendAlertEmail: one String from slot 0.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class zentavioSendAlertEmailCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Only slot 0 is used.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' A failed send surfaces as an exception here rather than as text in Result.
            Me.RaiseExceptionIfNecessary
            ' The returned text is the only outcome of the send that the handler sees.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of zentavioReadTextFile. The String from slot 0 can be Nothing.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class zentavioReadTextFileCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' The file contents or status text are held as the single element at index 0.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' The check runs before the cast, so a cancelled read never returns partial text.
            Me.RaiseExceptionIfNecessary
            ' Converting a Nothing slot returns Nothing rather than "", so string methods called
            ' on Result need a guard.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of SetZENTAVIOValtaTecWebServiceURL: one String from slot 0.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class SetZENTAVIOValtaTecWebServiceURLCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Only slot 0 is read.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' Cancellation and errors raise exceptions here in the same way as for every other
            ' property in this file.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of GetZENTAVIOValtaTecWebServiceURL: one String from slot 0.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class GetZENTAVIOValtaTecWebServiceURLCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Only slot 0 is read.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' The text in slot 0 is returned without trimming or validation.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of SaveWorld as a single String from slot 0, behind the same error and
''' cancel check.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class SaveWorldCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Extra elements in the array are never read.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' A non-string value in slot 0 is turned into text by the conversion rather than
            ' rejected.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of GetWorldPath, read from slot 0 as a String.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class GetWorldPathCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' On failure this throws instead of returning an empty path, so a returned path always
            ' comes from a successful call.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of GetWorldRecord, which answers with a DataSet rather than text.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class GetWorldRecordCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        ' The DataSet in slot 0 is shared, not cloned, so changes a handler makes to its tables
        ' are visible to later reads of Result.
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            Me.RaiseExceptionIfNecessary
            ' A slot that is not a DataSet throws InvalidCastException, and a Nothing slot returns
            ' Nothing, which must be checked before reading Tables.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of GetWorldIdFromPath; the id arrives as a String, not a number.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class GetWorldIdFromPathCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' The id stays text, so code that needs a number must parse it and handle text that
            ' does not parse.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of GetWorld as one String from slot 0.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class GetWorldCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' The check here is the same as in every class in this file: error first, then
            ' cancellation.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of DoesWorldExist. The answer is a String here, not a Boolean as in
''' zentavioDoesFileExist, so compare it as text.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class DoesWorldExistCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Only slot 0 is read.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' CType turns a Boolean in slot 0 into "True" or "False", so a text comparison still
            ' works if the slot holds a Boolean.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of DeleteWorld, whose whole outcome is the String in slot 0.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class DeleteWorldCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' A delete that failed on the wire throws here and never reports a result string.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of MoveWorld, read from slot 0.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class MoveWorldCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' The returned text is the only sign of how the move went, because this class has no
            ' separate message slot.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of SaveOlapReport as a single String.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class SaveOlapReportCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' A Nothing slot returns Nothing.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of GetOlapReportPathById, read from slot 0.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class GetOlapReportPathByIdCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' The exception check runs on every read, not once, so each access to Result throws
            ' again for a failed call.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of GetOlapReportNameById as a String.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class GetOlapReportNameByIdCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' A Nothing slot gives Nothing rather than an empty name.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of GetOlapReportOwnerInfo; the owner details arrive packed into one String.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class GetOlapReportOwnerInfoCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' Any structure inside this text is not parsed here, so the handler must split it
            ' itself.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of GetOlapReportRecord, which carries a DataSet in slot 0.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class GetOlapReportRecordCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            Me.RaiseExceptionIfNecessary
            ' The DataSet in slot 0 is returned as stored, not copied, and a wrong type throws
            ' InvalidCastException.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of GetOlapReportIdFromPath, with the id as text.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class GetOlapReportIdFromPathCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' As with the world id, the handler must parse this text when it needs a number.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of UpdateOlapReportOwner as a String in slot 0.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class UpdateOlapReportOwnerCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' A cancelled update throws InvalidOperationException on this read.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of GetOlapReport as one String.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class GetOlapReportCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' The text is returned without any length or format check.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of DoesOlapReportExist; as with DoesWorldExist, the answer is text.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class DoesOlapReportExistCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' For example, a Boolean False in slot 0 comes back as the text "False", which is not
            ' empty, so do not test the result for emptiness.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of DeleteOlapReport, read from slot 0.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class DeleteOlapReportCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' The String in slot 0 is the whole outcome, because no message slot exists.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of MoveOlapReport as a String.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class MoveOlapReportCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' Extra elements after slot 0 are ignored.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of GetOlapReportSharesBySharedWith, a DataSet in slot 0.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class GetOlapReportSharesBySharedWithCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            Me.RaiseExceptionIfNecessary
            ' The DataSet is shared by reference with whatever placed it in the array.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of GetOlapReportSharesByOwner, a DataSet in slot 0.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class GetOlapReportSharesByOwnerCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            Me.RaiseExceptionIfNecessary
            ' The DataSet comes back as stored, and a Nothing slot gives Nothing.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of GetOlapReportSharedWithUsers, a DataSet in slot 0.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class GetOlapReportSharedWithUsersCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            Me.RaiseExceptionIfNecessary
            ' Any type other than DataSet in slot 0 throws InvalidCastException on this read.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of SetShareForUsers. Although the call sets shares, its answer is a
''' DataSet, not a status string.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class SetShareForUsersCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            Me.RaiseExceptionIfNecessary
            ' A handler needs to check for Nothing before enumerating Tables.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

''' <summary>
''' Holds the completion of CreateNewOlapReportShareRecord as a String in slot 0.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class CreateNewOlapReportShareRecordCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' A Nothing slot gives Nothing, and other types are turned into text by the
            ' conversion.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class
