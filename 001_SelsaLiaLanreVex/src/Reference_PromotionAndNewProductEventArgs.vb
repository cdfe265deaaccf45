' Wraps the outcome of each asynchronous operation in an event-argument object, one class per
' operation, each deriving from AsyncCompletedEventArgs. Whoever finishes the call builds the
' object through its Friend constructor, passing an object array of returned values together with
' any error, the cancel flag and the caller's state token. The base class keeps the last three and
' the class keeps the array in a private field. Reading Result first asks the base class to throw
' if the call failed or was cancelled, then takes element zero of the array and converts it to a
' DataSet or a String, depending on the class. No class shares state with another, and none
' changes its fields after construction, so the only order of calls is construct, then read.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class GetExistingPromotionRetailersCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Holds the values returned by the call. Result reads element zero and no member reads any
    ''' later element, so extra elements are ignored.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Friend, so only code in the same assembly can build this object. The caller's state token
    ''' comes back unchanged through UserState, which lets one handler tell apart several calls that
    ''' are in flight at the same time.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        ' Visual Basic requires the base constructor call to be the first statement. Here the base
        ' class records Error, Cancelled and UserState before the array is stored.
        MyBase.New(exception, cancelled, userState)
        ' Arrays are reference types, so the field points at the caller's own array rather than a
        ' copy. A later change to element zero of that array shows through Result.
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' If Error is set, this throws a TargetInvocationException whose InnerException is
            ' that error. Otherwise, if Cancelled is True, it throws InvalidOperationException. It
            ' runs on every read, so a handler should test Error and Cancelled before touching
            ' Result.
            Me.RaiseExceptionIfNecessary
            ' This is a reference conversion. A DataSet in element zero comes back as the same
            ' instance, Nothing comes back as Nothing, and any other type raises
            ' InvalidCastException.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class GetExistingPromotionStoresCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Only index zero is consumed. A Nothing array would fail with NullReferenceException, but
    ''' only on a read that gets past the failure check.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Nothing in this class checks the arguments. An array of length zero is accepted here, and
    ''' the fault surfaces later as IndexOutOfRangeException when Result is read.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' The check comes before indexing. When a failed call leaves the array as Nothing, the
            ' caller therefore sees the original error rather than an indexing fault.
            Me.RaiseExceptionIfNecessary
            ' The returned DataSet is the stored object itself, so edits a handler makes to its
            ' tables are visible to any later read of Result on this same instance.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class GetExistingPromotionItemsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Set once in the constructor and never reassigned, so every read of Result looks at the same
    ''' array.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' The exception argument may be Nothing for a successful call. The base class then reports
    ''' Error as Nothing, and the check in Result lets the read go through.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' An error takes precedence over the cancel flag. When both are set, the exception
            ' thrown wraps the error rather than reporting cancellation.
            Me.RaiseExceptionIfNecessary
            ' Example: element zero holding a String such as "x" fails this cast with
            ' InvalidCastException instead of being converted, unlike the String results in
            ' classes further down.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class GetExistingPromotionDetailsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Same shape as the preceding classes. Element zero is expected to carry a DataSet.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Cancelled True with no exception makes every later read of Result throw
    ''' InvalidOperationException, whatever the array holds.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' The check repeats on each access, and the result is not cached, so two reads of a
            ' failed call throw twice.
            Me.RaiseExceptionIfNecessary
            ' Element zero may legitimately be Nothing, and then Result returns Nothing without
            ' error, so callers need their own null check.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class UpdateExistingPromotionMainCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' This class's Result yields a String, so element zero is read through a Visual Basic value
    ''' conversion rather than a plain reference cast.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' The base class keeps userState only to hand it back. Nothing in this class reads or changes
    ''' it.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' The check must run before the conversion below. A cancelled call would otherwise try
            ' to convert whatever partial value sits in the array.
            Me.RaiseExceptionIfNecessary
            ' CType from Object to String uses the Visual Basic runtime conversion. A boxed
            ' Integer 42 becomes "42", a boxed Boolean True becomes "True", Nothing stays Nothing,
            ' and a DataSet raises InvalidCastException.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class UpdateDisplayFieldPromotionMainCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Element zero is expected to hold the operation's single String reply.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Each instance describes exactly one completed call. Reusing it for another call is not
    ''' possible, because no member can replace the stored array.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' When Error is set, the TargetInvocationException thrown here carries it as
            ' InnerException. Handlers that catch it should look there for the actual fault.
            Me.RaiseExceptionIfNecessary
            ' A String in element zero passes through unchanged. Example: "OK" returns "OK", and
            ' an empty string stays an empty string rather than becoming Nothing.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class InsertModifiedRetailerCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Holds the returned values for this String-returning operation. Only the first element
    ''' matters.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' The four constructor arguments map directly. The first three go to the base class, and only
    ''' results stays in this class.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' Reading Result from a cancelled call throws even if the array was filled.
            Me.RaiseExceptionIfNecessary
            ' Numeric results are turned into text. Example: a boxed Double 1.5 converts to "1.5",
            ' with the decimal separator taken from the current culture.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class InsertModifiedItemCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Private and without a setter, so results can only come in through the constructor.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Accepts any object array. Type agreement between element zero and String is only tested when
    ''' Result is read.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' Guards the read. Nothing is thrown while the object is built, only when Result is
            ' accessed.
            Me.RaiseExceptionIfNecessary
            ' An element of a type the runtime cannot turn into text, such as a DataSet, raises
            ' InvalidCastException at this line.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class InsertModifiedStoreCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Backs Result, which converts element zero to String.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Stores the array as given. A Nothing array is kept as Nothing and only matters if Result is
    ''' read on a call that did not fail.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' This sits before the index so that the reported exception is the call's own failure
            ' and not a side effect of a missing array.
            Me.RaiseExceptionIfNecessary
            ' Nothing in element zero yields Nothing, so callers comparing the reply to text
            ' should allow for a null.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class DeletePromotionChildTablesCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' The expected value at index zero is a DataSet, even though the operation's name describes a
    ''' deletion.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Built only from inside the assembly, and the base class keeps the completion status it needs
    ''' for Result.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Cancelled or failed calls throw here, so a handler can never receive a DataSet from
            ' a failed call through this property.
            Me.RaiseExceptionIfNecessary
            ' The cast does not copy. Example: clearing a table in the returned DataSet also
            ' clears it for any other holder of this instance.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class DeletePromotionComparableItemsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Only element zero, expected to be a DataSet, is ever read.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' The base class must be initialised first so that RaiseExceptionIfNecessary has the error and
    ''' cancel flag to test.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' An error wins over cancellation. Only when Error is Nothing does the cancel flag
            ' cause InvalidOperationException.
            Me.RaiseExceptionIfNecessary
            ' A returned String or number in element zero is not converted to a DataSet. The cast
            ' raises InvalidCastException.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class DeletePromotionCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Holds the reply array. Only its first element is read, as a DataSet.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' The same constructor shape appears in every class here, which keeps all of them
    ''' interchangeable for whoever builds them.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Each access re-runs the status check, and there is no flag that remembers an earlier
            ' successful read.
            Me.RaiseExceptionIfNecessary
            ' Element zero set to Nothing returns Nothing. A handler that reads tables without a
            ' null check would fail with NullReferenceException.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class InsertComparableNewItemCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' This String-returning class reads only element zero.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' The exception argument may be any Exception. The base class exposes it unchanged as Error.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' Before any conversion, a failed or cancelled call is turned into an exception here.
            Me.RaiseExceptionIfNecessary
            ' The runtime conversion accepts several source types. Example: a boxed Long 7 becomes
            ' "7", and a Char "A" becomes "A".
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class AddAddtionalPromotionItemCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Element zero is expected to hold a DataSet for this operation.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' No validation of length or content happens here. Problems appear only when Result is read.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' A successful call, with Error Nothing and Cancelled False, passes this check without
            ' effect.
            Me.RaiseExceptionIfNecessary
            ' A matching DataSet is returned as is. Anything other than a DataSet or Nothing
            ' raises InvalidCastException.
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
    ''' Same storage as the non-grouped variant above. Only element zero is read.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' userState is whatever object the caller supplied when starting the call. It may be Nothing.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Throws TargetInvocationException around the recorded error, or
            ' InvalidOperationException on cancellation.
            Me.RaiseExceptionIfNecessary
            ' The stored reference is returned directly. Repeated reads give the identical DataSet
            ' instance.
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
    
    ''' <summary>
    ''' Reply array whose first element is read as a DataSet.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Used by code in this assembly to report completion, and each call gets its own instance.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' This read is refused whenever Error is non-Nothing or Cancelled is True.
            Me.RaiseExceptionIfNecessary
            ' Returns Nothing when element zero is Nothing, and InvalidCastException for a
            ' non-DataSet value.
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
    
    ''' <summary>
    ''' Backs a String result read from index zero.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' The base class owns the status fields. This class adds only the reply array.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' Keeps a failed call from yielding a misleading String value.
            Me.RaiseExceptionIfNecessary
            ' Example: if element zero held Integer 0, Result would return "0" rather than
            ' throwing.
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
    
    ''' <summary>
    ''' Holds the reply. Only element zero, a DataSet, is consumed.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Arguments pass straight through, with no defaults and no checks.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Status check first, so a failed fetch surfaces its own error.
            Me.RaiseExceptionIfNecessary
            ' The cast keeps identity. Example: the same DataSet object is returned on each of
            ' several reads.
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
    
    ''' <summary>
    ''' Element zero carries the String reply of this create operation.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' May receive an array longer than one element. The extra entries are kept but never read.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' A cancelled call throws InvalidOperationException here even when an error is also
            ' absent.
            Me.RaiseExceptionIfNecessary
            ' Text is returned unchanged, Nothing stays Nothing, and other convertible values
            ' become their text form.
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
    
    ''' <summary>
    ''' Stores the reply array. Result converts its first element to String.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Nothing is checked at construction, so a mismatched reply type only fails later, in Result.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' Must come before the conversion so that the exception type tells the caller why the
            ' read failed.
            Me.RaiseExceptionIfNecessary
            ' Example: a boxed Decimal 10 converts to "10". A DataSet element would raise
            ' InvalidCastException instead.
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
    
    ''' <summary>
    ''' String-result storage, the same as the other create classes.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' The base constructor records the cancel flag that the check in Result later reads.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' An error passed to the constructor resurfaces here, wrapped in
            ' TargetInvocationException.
            Me.RaiseExceptionIfNecessary
            ' Reads index zero, so an empty array gives IndexOutOfRangeException once the status
            ' check passes.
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
    
    ''' <summary>
    ''' Holds the single String reply at index zero.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Built only within the assembly, once per completed call.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' Throws for failure or cancellation, and is silent otherwise.
            Me.RaiseExceptionIfNecessary
            ' Converts element zero by the Visual Basic rules. Example: True becomes "True", and
            ' an existing String is returned unchanged.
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
    
    ''' <summary>
    ''' Element zero is expected to be a DataSet.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Stores the caller's array without copying it, so later changes made through it remain
    ''' visible.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Re-checks the status on every access.
            Me.RaiseExceptionIfNecessary
            ' Nothing passes through, and any non-DataSet value raises InvalidCastException.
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
    
    ''' <summary>
    ''' Reply array, and only its first entry is used.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' The base class must be built first. The language requires the MyBase.New call to lead.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' A failed fetch surfaces here rather than as a Nothing result.
            Me.RaiseExceptionIfNecessary
            ' Returns the very DataSet held in the array, not a copy.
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
    
    ''' <summary>
    ''' First element expected to be a DataSet. Later elements are never read.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' No argument is checked. Any Nothing values are carried as given.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Cancellation makes this throw InvalidOperationException.
            Me.RaiseExceptionIfNecessary
            ' Example: Nothing in element zero gives Result Nothing. A String there gives
            ' InvalidCastException.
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
    
    ''' <summary>
    ''' Holds the DataSet reply at index zero.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' The state token is stored by the base class and returned through UserState.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' If Error is set, its value becomes the InnerException of the thrown
            ' TargetInvocationException.
            Me.RaiseExceptionIfNecessary
            ' The same instance is returned on each read, so changes to it persist across reads.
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
    
    ''' <summary>
    ''' Reply array for this DataSet-returning call.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Kept in the same form as the classes above, so the code that builds them needs no special
    ''' case.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Guards against reading a reply from a call that did not finish normally.
            Me.RaiseExceptionIfNecessary
            ' A reference cast. Non-DataSet values fail with InvalidCastException.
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
    
    ''' <summary>
    ''' First element expected to be a DataSet.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Arguments are stored as given. Status checks are deferred to Result.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Throws when the call failed or was cancelled, with an error taking precedence.
            Me.RaiseExceptionIfNecessary
            ' Returns Nothing when the stored element is Nothing.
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
    
    ''' <summary>
    ''' DataSet reply at index zero.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Built once per completed call by code inside the assembly.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Each read checks the status again.
            Me.RaiseExceptionIfNecessary
            ' The returned object is the stored DataSet itself.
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
    
    ''' <summary>
    ''' Holds the reply, and only element zero is read.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' The exception may be Nothing for success. Error then reads as Nothing.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Cancelled replies cannot be read. This throws InvalidOperationException.
            Me.RaiseExceptionIfNecessary
            ' Non-DataSet content raises InvalidCastException at this cast.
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
    
    ''' <summary>
    ''' Reply array whose first entry is a DataSet.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' No copy is made. The stored array is the one passed in.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' A recorded error is rethrown here, wrapped in TargetInvocationException.
            Me.RaiseExceptionIfNecessary
            ' Nothing is returned as Nothing, and a DataSet as the same instance.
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
    
    ''' <summary>
    ''' DataSet expected at index zero.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' No checks run here, so errors in the arguments show up only on reading.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' The status check precedes indexing, so a failed call reports its own error.
            Me.RaiseExceptionIfNecessary
            ' Identity is preserved across reads of Result.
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
    
    ''' <summary>
    ''' First element holds the DataSet.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' The base constructor must run first to record the completion status.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Refuses the read for failed or cancelled calls.
            Me.RaiseExceptionIfNecessary
            ' InvalidCastException if element zero is neither a DataSet nor Nothing.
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
    
    ''' <summary>
    ''' Reply storage. Only index zero is used.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' The state token returns to the handler unchanged through UserState.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' An error takes precedence over cancellation when both are recorded.
            Me.RaiseExceptionIfNecessary
            ' Returns the stored DataSet, or Nothing.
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
    
    ''' <summary>
    ''' DataSet reply at index zero.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' One instance per finished call, and the array is never replaced.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Throws on failure or cancellation, on every access.
            Me.RaiseExceptionIfNecessary
            ' A reference cast that never copies the DataSet.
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
    
    ''' <summary>
    ''' First element carries the DataSet.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Stores the arguments without checking them.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' A failed call surfaces here as TargetInvocationException.
            Me.RaiseExceptionIfNecessary
            ' Nothing passes through, and other non-DataSet types raise InvalidCastException.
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
    
    ''' <summary>
    ''' Reply array, and only element zero is read.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Base state is recorded before the array.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Cancellation blocks the read with InvalidOperationException.
            Me.RaiseExceptionIfNecessary
            ' Returns the same DataSet instance on every read.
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
    
    ''' <summary>
    ''' DataSet expected in the first element.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Friend constructor, so it can only be called from within the assembly.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' The status check runs before indexing.
            Me.RaiseExceptionIfNecessary
            ' An empty array would give IndexOutOfRangeException here on a successful call.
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
    
    ''' <summary>
    ''' Holds the DataSet reply at index zero.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Arguments are kept as passed.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Re-checked on every read, and a failed call throws each time.
            Me.RaiseExceptionIfNecessary
            ' Nothing is returned as Nothing, a DataSet as itself.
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
    
    ''' <summary>
    ''' First element expected to be a DataSet.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' The base class records error, cancel flag and state token first.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Throws if the call failed or was cancelled.
            Me.RaiseExceptionIfNecessary
            ' InvalidCastException for any element zero that is neither a DataSet nor Nothing.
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
    
    ''' <summary>
    ''' Reply array, with only index zero consumed.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Stores the caller's array reference unchanged.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' The check must precede the read below so that failures report their own cause.
            Me.RaiseExceptionIfNecessary
            ' Returns the stored DataSet instance, or Nothing if element zero is empty.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class
