' Defines two XML-serializable data classes, a sign-on reply and a versioned-file record, and a
' family of completion-argument classes that hand the outcome of asynchronous operations to event
' handlers. The data classes are plain property bags: each public property reads and writes one
' private field, with no checks, defaults or derived values. Each completion class is built with
' an object array, an exception, a cancel flag and a user-state object, and passes the last three
' to AsyncCompletedEventArgs. Its Result property first asks the base class to throw if the
' operation failed or was cancelled, and only then casts element 0 of the array. The types share
' no state, so a handler should test Error and Cancelled before reading Result, or read it inside
' a Try block.
Namespace LanreVex
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class SignonReturnObject
        
        ''' <summary>
        ''' Each private field backs exactly one public property of the same name, and no property
        ''' validates or transforms values. The XmlType attribute lets XmlSerializer map the public
        ''' properties to XML elements named after them, while the Serializable attribute makes
        ''' runtime serialization store the private fields. Renaming a property therefore changes
        ''' the XML shape, and renaming a field changes the runtime-serialized shape.
        ''' ValidateUserSignon starts False, so a reply that omits it reads back as False.
        ''' </summary>
        Private validateUserSignonField As Boolean
        
        ''' <summary>
        ''' Like every String field in this class, it starts as Nothing rather than an empty string
        ''' until a value is assigned or deserialized, so code that calls string methods on
        ''' CleanUserName must test for Nothing first.
        ''' </summary>
        Private cleanUserNameField As String
        
        ''' <summary>
        ''' Integer defaults to 0, so a reply with no UserId element reads back as 0 and cannot be
        ''' told apart from an explicit 0 by this class alone.
        ''' </summary>
        Private userIdField As Integer
        
        ''' <summary>
        ''' The Boolean flags from here down to userHasVMIField all default to False; a flag reads
        ''' True only after something sets it, so a missing element leaves it False.
        ''' </summary>
        Private isUserASysAdminField As Boolean
        
        Private userTypeField As String
        
        Private userCanScheduleField As Boolean
        
        Private userHasControlCenterField As Boolean
        
        Private userHasVMIField As Boolean
        
        ''' <summary>
        ''' Declared as an Object array, so its elements carry no static type and a reader must cast
        ''' each one. The array itself is Nothing until a value is set, so a For Each over
        ''' WorldsUserCanAccess throws NullReferenceException in that case instead of looping zero
        ''' times.
        ''' </summary>
        Private worldsUserCanAccessField() As Object
        
        ''' <summary>
        ''' ErrorMessage is plain stored text; nothing in this class ties it to ValidateUserSignon,
        ''' so any link between the two depends on whoever fills the object.
        ''' </summary>
        Private errorMessageField As String
        
        Private blueSkyHomeField As String
        
        Private smartClientURLField As String
        
        ''' <summary>
        ''' Encrypted holds text only; this class neither encrypts nor decrypts it.
        ''' </summary>
        Private encryptedField As String
        
        Private helpURLField As String
        
        Private lanvoTraField As Boolean
        
        ''' <summary>
        ''' KPIShow, KPITitle and KPIURL are independent properties; setting KPIShow to True neither
        ''' requires nor checks the other two, so either may still be Nothing while the flag is
        ''' True.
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
                ' Returns the same array instance the setter stored, not a copy, so element
                ' changes made through the returned reference are seen by every later read.
                Return Me.worldsUserCanAccessField
            End Get
            Set
                ' Stores the caller's array reference directly; later edits the caller makes to
                ' that array show up through this property too.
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
        Public Property BlueSkyHome() As String
            Get
                Return Me.blueSkyHomeField
            End Get
            Set
                Me.blueSkyHomeField = value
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
        Public Property LanvoTra() As Boolean
            Get
                Return Me.lanvoTraField
            End Get
            Set
                Me.lanvoTraField = value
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
                Me.kPIURLField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class VersionFile
        
        ''' <summary>
        ''' Fields back the properties of the same names, again with no checks. Nothing recomputes
        ''' OriginalFullPath from OriginalFilePath and OriginalFile, or VersionedFullPath from
        ''' VersionedFilePath and VersionedFile, so each of the six path values holds exactly what
        ''' was last assigned to it.
        ''' </summary>
        Private lastErrorField As String
        
        ''' <summary>
        ''' Tag is typed Object; the getter hands back whatever instance was assigned, and
        ''' XmlSerializer can write it only when the runtime value is of a type that serializer
        ''' knows.
        ''' </summary>
        Private tagField As Object
        
        Private commentField As String
        
        Private originalFileField As String
        
        Private originalFilePathField As String
        
        Private originalFullPathField As String
        
        Private versionGroupNameField As String
        
        ''' <summary>
        ''' The group stamp and the two versioned stamps are all kept as strings, so this class
        ''' parses and formats no dates; VersionedStampFormatted is not derived from VersionedStamp
        ''' and must be set on its own when both are needed.
        ''' </summary>
        Private versionGroupStampField As String
        
        Private versionedFileField As String
        
        Private versionedFilePathField As String
        
        Private versionedFullPathField As String
        
        Private versionedStampField As String
        
        Private versionedStampFormattedField As String
        
        ''' <summary>
        ''' VersioningFolder is stored separately from VersionedFilePath; no property here derives
        ''' one from the other.
        ''' </summary>
        Private versioningFolderField As String
        
        '''<remarks/>
        Public Property LastError() As String
            Get
                Return Me.lastErrorField
            End Get
            Set
                Me.lastErrorField = value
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
        Public Property Comment() As String
            Get
                Return Me.commentField
            End Get
            Set
                Me.commentField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property OriginalFile() As String
            Get
                Return Me.originalFileField
            End Get
            Set
                Me.originalFileField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property OriginalFilePath() As String
            Get
                Return Me.originalFilePathField
            End Get
            Set
                Me.originalFilePathField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property OriginalFullPath() As String
            Get
                Return Me.originalFullPathField
            End Get
            Set
                Me.originalFullPathField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property VersionGroupName() As String
            Get
                Return Me.versionGroupNameField
            End Get
            Set
                Me.versionGroupNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property VersionGroupStamp() As String
            Get
                Return Me.versionGroupStampField
            End Get
            Set
                Me.versionGroupStampField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property VersionedFile() As String
            Get
                Return Me.versionedFileField
            End Get
            Set
                Me.versionedFileField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property VersionedFilePath() As String
            Get
                Return Me.versionedFilePathField
            End Get
            Set
                Me.versionedFilePathField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property VersionedFullPath() As String
            Get
                Return Me.versionedFullPathField
            End Get
            Set
                Me.versionedFullPathField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property VersionedStamp() As String
            Get
                Return Me.versionedStampField
            End Get
            Set
                Me.versionedStampField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property VersionedStampFormatted() As String
            Get
                Return Me.versionedStampFormattedField
            End Get
            Set
                Me.versionedStampFormattedField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property VersioningFolder() As String
            Get
                Return Me.versioningFolderField
            End Get
            Set
                Me.versioningFolderField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class AddAddtionalPromotionItemCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The completion arguments keep the operation's returned values in this array, and Result
        ''' reads only index 0, so any further elements are ignored.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The constructor is Friend, so only code in the same assembly can create these arguments.
        ''' The exception, cancel flag and user state go to AsyncCompletedEventArgs, which exposes
        ''' them as Error, Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stores the array reference itself, not a copy, so this instance shares the array
            ' with the code that built it.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' When Error is not Nothing this throws a TargetInvocationException wrapping it;
                ' otherwise, when Cancelled is True, it throws InvalidOperationException. For
                ' example, if the operation ended with a TimeoutException, reading Result throws
                ' TargetInvocationException whose InnerException is that TimeoutException. Only
                ' when neither applies does execution reach the cast.
                Me.RaiseExceptionIfNecessary
                ' CType from Object to DataSet succeeds only if results(0) is a DataSet or
                ' Nothing. A Nothing element yields Nothing, any other type throws
                ' InvalidCastException, a Nothing array throws NullReferenceException, and an
                ' empty array throws IndexOutOfRangeException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class AddAddtionalPromotionItemGroupedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only index 0 of this array is ever read; if the producer placed the DataSet at another
        ''' index, Result would cast whatever sits first instead.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the very DataSet instance stored in the array, so repeated reads give
                ' the same object and edits a handler makes to its tables are visible on later
                ' reads.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class FetchComparableItemsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Inside this constructor the parameter results shadows the field of the same name.
        ''' Me.results is what selects the field; without Me. the assignment would target the
        ''' parameter, leaving the field Nothing, and Result would then throw
        ''' NullReferenceException.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Error is checked before Cancelled, so an operation that both failed and was
                ' cancelled surfaces as TargetInvocationException, not InvalidOperationException.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateExistingPromotionNotesCompletedEventArgs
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
                ' Unlike the DataSet classes, this Result is a String, and CType runs a Visual
                ' Basic conversion rather than a plain cast. If results(0) holds the Integer 5,
                ' Result returns "5"; if it holds Nothing, Result returns Nothing; a type with no
                ' string conversion throws InvalidCastException.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class FetchPromotionNotesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Error and Cancelled can be read without throwing, while this read can throw, so
                ' a handler should test them first or read Result inside a Try block.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CreateNewProductRetailersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Because the array is kept by reference, if the creator later overwrites element 0,
            ' Result reflects the new value; nothing here copies or freezes it.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Result has no setter, so the string a handler sees comes only from the array the
                ' constructor received.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CreateNewProductItemsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' UserState is handed back by the base class exactly as passed here, which lets a caller
        ''' match this completion to the call that started it.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Reading Result on a cancelled operation throws InvalidOperationException even
                ' when results(0) holds a string, because the check runs before the array is
                ' touched.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CreateNewProductStoresCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Friend access limits construction to code in this assembly; the four arguments are the
        ''' only inputs, and nothing else is set later.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing array makes this line throw NullReferenceException, and an empty array
                ' throws IndexOutOfRangeException; neither is wrapped the way a failure recorded
                ' in Error is.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CreateNewProductMainCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Visual Basic requires MyBase.New to be the first statement, so the base class holds
        ''' Error, Cancelled and UserState before the results array is assigned.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' The DebuggerStepThrough attribute on the class makes a debugger step over this
                ' getter, so step-by-step debugging returns to the code that read Result.
                Me.RaiseExceptionIfNecessary
                ' Nothing in results(0) returns Nothing without any exception, so a handler that
                ' needs text must test for Nothing as well as for Error.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetNewProductRetailersCompletedEventArgs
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
                ' The DataSet is returned as is; if index 0 holds Nothing, Result is Nothing
                ' without an exception, so handlers must test it before touching its Tables.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetNewProductItemsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' All three base arguments are passed through unchanged; this class adds only the results
        ''' array on top of them.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Each read repeats the error check and the cast; the value is not cached apart
                ' from the array, so a changed array element changes later reads.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetNewProductReplacementItemsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Same constructor shape as its siblings: base state first, then the shared array
        ''' reference.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' A cancelled run throws here no matter what the array holds, since
                ' RaiseExceptionIfNecessary runs before index 0 is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetNewProductItemBrandsCategoriesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The parameter named results shadows the field, which is why the assignment below uses
        ''' Me.results.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' An element of another type, such as a DataTable, throws InvalidCastException
                ' here rather than being converted, because a DataTable is not a DataSet.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetNewProductStoresCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The exception passed here is what Error returns and what Result wraps when it throws.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Result exposes only the DataSet; any other elements of the array are ignored.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetNewProductStoreStateRegDMACompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Only code in this assembly can build these arguments, because the constructor is Friend.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Reading Result twice checks Error twice; a failed operation throws on every
                ' read, not just the first.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetSavedNewProductsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The array is stored without copying; the producer and this instance see the same
        ''' elements.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns Nothing when index 0 holds Nothing, throws when the array is Nothing or
                ' empty, and otherwise returns the stored DataSet.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetNewProductsStatsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The cancel flag given here decides whether Result throws InvalidOperationException when
        ''' no error was recorded.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast gives the handler a typed DataSet; no rows or tables are checked, so an
                ' empty DataSet is returned as is.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetOldProductsStatsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Base state comes first, then the results array; Result needs both and reads them only
        ''' after construction.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' If Error holds an exception, the TargetInvocationException thrown here carries
                ' it as InnerException, so logging should unwrap it.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetSavedNewProductGridCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The results parameter is assigned by reference through Me.results, keeping the field
        ''' distinct from the shadowing parameter.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' The getter has no side effects beyond a possible throw, so reading it repeatedly
                ' is harmless.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetNewProductReportCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' userState is returned unchanged through UserState, which is the only place this class
        ''' keeps it.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Result is ReadOnly; a handler that wants a different DataSet must keep its own
                ' reference rather than assign one here.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetOldProductReportCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' This constructor stores the same four inputs as every sibling class; only the declared
        ''' type of Result differs across the family.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Changing Result to another type would require the producer to place a matching
                ' object at index 0, or the cast fails.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetNewProductComparableItemReportCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Friend construction keeps creation inside this assembly; handlers only read the finished
        ''' instance.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Neither Error nor Cancelled being set is the one path that reaches this cast.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class FetchNewProductRetailersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The exception may be Nothing for a successful run, in which case Error is Nothing and
        ''' Result does not throw for that reason.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' When index 0 holds a DataSet, Result returns that same object on every read for
                ' as long as the array is left unchanged.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class FetchNewProductItemsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Me.results is needed because the parameter of the same name hides the field inside this
        ''' constructor.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' A handler reading Result without first checking Error can receive
                ' TargetInvocationException from this getter instead of data.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class FetchNewProductStoresCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The array reference is kept as given, so a Nothing array is accepted here and fails only
        ''' when Result is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Failures are deferred to this read: construction never throws for a bad array,
                ' but this line does.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class FetchNewProductDetailsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Cancelled set to True here makes every later Result read throw InvalidOperationException
        ''' unless Error is also set.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' The DataSet is not checked for tables or rows; an empty result passes through
                ' unchanged.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetExistingNewProductRetailersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The three base values are exposed by AsyncCompletedEventArgs, and this class adds only
        ''' the array.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Index 0 is the only element consulted, so a producer returning several values
                ' must place the DataSet first.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetExistingNewProductStoresCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The constructor only stores values; no validation of the array's length or contents
        ''' happens here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' An empty array reaches this line only when Error is Nothing and Cancelled is
                ' False, and then throws IndexOutOfRangeException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetExistingNewProductItemsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Same shadowing rule as its siblings: the field is reached only through Me.results.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing in index 0 returns Nothing, so a handler must test the value before
                ' using its tables.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetExistingReplacedProductItemsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stored by reference; the arguments object never owns a private copy of the results.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' The base class check runs first on each read, so the result of a failed
                ' operation is never cast.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetExistingNewProductDetailsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' exception, cancelled and userState are forwarded unchanged; Error, Cancelled and
        ''' UserState return exactly these values.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the stored DataSet object itself; handlers that change it change it for
                ' every holder of the same reference.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateExistingNewProductMainCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Construction never inspects the array, so any shape of results is accepted here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' The VB conversion turns a Boolean True at index 0 into "True" and a Nothing into
                ' Nothing, rather than throwing as a strict cast would.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateDisplayFieldNewProductMainCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' As in every class here, the Friend constructor stores the array by reference after the
        ''' base state is set.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' After the error and cancel checks pass, the string conversion is the last point
                ' of failure: an unconvertible element throws InvalidCastException here.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
End Namespace
