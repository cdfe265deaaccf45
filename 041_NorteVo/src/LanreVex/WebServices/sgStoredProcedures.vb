' Each class here carries the outcome of one asynchronous web service call to a completion
' handler. The constructor hands the exception, the cancellation flag and the caller's state token
' to AsyncCompletedEventArgs, and keeps the raw results array. The Result getter first rethrows
' any failure or cancellation, then converts element 0 to String, DataSet or Object(). Every class
' follows this same two-step shape and differs only in its name and Result type. A handler should
' test Error and Cancelled before reading Result, because on a failed or cancelled call Result
' throws instead of returning.
Namespace LanreVex

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class InsertNewProductModifiedRetailerCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Keeps the whole results array handed in at completion. Result only ever reads index 0, so
    ''' any later elements are carried along but ignored.
    ''' </summary>
    Private results() As Object

    ''' <summary>
    ''' Friend limits construction to code in this assembly, which builds the args once the call
    ''' finishes. For a successful call, exception is Nothing and cancelled is False.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        ' Passing all three values to the base makes Error, Cancelled and UserState report exactly
        ' these values, and RaiseExceptionIfNecessary in Result tests them.
        MyBase.New(exception, cancelled, userState)
        ' The array reference is kept, not copied, so writes to the caller's array after
        ' construction show up in Result.
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' Checks Error first and then Cancelled. A non-Nothing exception becomes a
            ' TargetInvocationException with it as InnerException; otherwise Cancelled = True
            ' gives InvalidOperationException. With exception set and cancelled True, the
            ' TargetInvocationException is thrown.
            Me.RaiseExceptionIfNecessary
            ' CType to String uses the Visual Basic string conversion rather than a plain cast, so
            ' a boxed Integer 5 in element 0 comes back as "5" and Nothing comes back as Nothing.
            ' A Nothing array throws NullReferenceException, and an empty one throws
            ' IndexOutOfRangeException.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class InsertNewProductModifiedItemCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Same single-slot layout as above: Result reads results(0) and nothing else.
    ''' </summary>
    Private results() As Object

    ''' <summary>
    ''' Built by code in this assembly when the asynchronous call completes; the three trailing
    ''' arguments feed AsyncCompletedEventArgs.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' On a failed or cancelled call Result throws here, so a handler that wants to inspect
            ' the failure should read Error instead.
            Me.RaiseExceptionIfNecessary
            ' A boxed Boolean True in element 0 converts to "True" through the string conversion;
            ' only values with no string conversion raise InvalidCastException.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class UpdateReplacedProductItemCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Typed as Object() so one storage layout serves every Result type; here element 0 is read
    ''' back as a String.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' When Error is Nothing and Cancelled is False, this call returns without effect and
            ' the conversion below runs.
            Me.RaiseExceptionIfNecessary
            ' An empty string stays empty and Nothing stays Nothing, so callers must handle both
            ' cases.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class InsertNewProductModifiedStoreCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Set once in the constructor; no member of this class writes it again.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        ' Any array is accepted here, including one of length 0, which fails only later when
        ' Result indexes it.
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' Every read of Result repeats this check and nothing is cached, so reading Result
            ' twice on a failed call throws twice.
            Me.RaiseExceptionIfNecessary
            ' A value that is already a String is returned unchanged; other convertible values are
            ' turned into text on each read.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class DeleteNewProductChildTablesCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Element 0 is expected to hold a System.Data.DataSet.
    ''' </summary>
    Private results() As Object

    ''' <summary>
    ''' Receives the completed call's outputs; the base keeps exception, cancelled and userState for
    ''' the handler.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Stops before the cast when the call failed or was cancelled, so a handler never
            ' receives a DataSet from an unsuccessful call.
            Me.RaiseExceptionIfNecessary
            ' For a reference type such as DataSet, CType is a plain reference cast. Nothing
            ' passes through as Nothing, a DataSet is returned as the same object, and any other
            ' type, such as a String, throws InvalidCastException.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class DeleteNewProductComparableItemsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Holds the raw outputs of the DeleteNewProductComparableItems call.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        ' No other member sets results, so Result always reads what was passed in here.
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Failure outranks cancellation: if both were reported, the exception thrown wraps the
            ' stored Error.
            Me.RaiseExceptionIfNecessary
            ' No copy of the DataSet is made, so changes the handler makes to its tables affect
            ' the object held in results(0).
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class DeleteNewProductCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    ''' <summary>
    ''' Because the constructor is Friend, code outside this assembly can read these args but cannot
    ''' create them.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' When Error is set, the exception a caller catches is TargetInvocationException, and
            ' the original failure is in its InnerException.
            Me.RaiseExceptionIfNecessary
            ' A class derived from DataSet in element 0 also passes this cast, because CType
            ' accepts derived types.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class AddAddtionalNewProductItemCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Result uses index 0 only, so the DataSet must sit in the first slot.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' A cancellation without an error raises InvalidOperationException here, so a handler
            ' for a cancelled call should check Cancelled rather than read Result.
            Me.RaiseExceptionIfNecessary
            ' A DataSet with no tables is returned as is, so callers should check Tables.Count
            ' before indexing Tables(0).
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class AddAddtionalOldProductItemCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    ''' <summary>
    ''' True for cancelled makes Result throw even if results already holds data.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            Me.RaiseExceptionIfNecessary
            ' Example: results = {ds}, with no error and not cancelled, returns ds itself; results
            ' = {Nothing} returns Nothing without throwing.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class AddAddtionalNewProductItemGroupedCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' The layout matches AddAddtionalNewProductItemCompletedEventArgs: both expose a DataSet from
    ''' index 0.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' This check leaves the state token alone, so UserState stays readable even when
            ' Result throws.
            Me.RaiseExceptionIfNecessary
            ' The Result property is typed as DataSet, so callers need no conversion of their own
            ' from Object.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class AddAddtionalOldProductItemGroupedCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    ''' <summary>
    ''' exception may be Nothing; only a non-Nothing value makes Result throw an error.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Throws before results is touched, so a Nothing results array on a failed call
            ' produces the wrapped error rather than a NullReferenceException.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class InsertNewProductComparableItemCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Outputs of InsertNewProductComparableItem are stored here as Object values.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' Runs ahead of the conversion, so a failed call never yields a String at all.
            Me.RaiseExceptionIfNecessary
            ' A boxed Date is turned into text by the string conversion, while a DataSet in
            ' element 0 throws InvalidCastException.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class FetchNewProductComparableItemsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Carries the fetched DataSet in its first element.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' An exception thrown here propagates out of the event handler that reads Result, so
            ' handlers should check Error first or catch it.
            Me.RaiseExceptionIfNecessary
            ' If results(0) is Nothing, Result returns Nothing, so a Nothing check belongs in the
            ' caller before it uses Tables.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class FetchNewProdPromoShipmentsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    ''' <summary>
    ''' results comes first, ahead of the three base-class arguments, in every constructor of this
    ''' file.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Throws TargetInvocationException for an error and InvalidOperationException for a
            ' cancellation.
            Me.RaiseExceptionIfNecessary
            ' Returns the DataSet reference stored at index 0.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

#Region " Fetch NewProduct Shipments Export Grid Event Args "
''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class FetchNewProdPromoShipmentsExportGridCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Stores results in the same single-array way as the neighbouring classes, even though it sits
    ''' inside its own region.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Throws if the operation was cancelled, even when results already contains a DataSet.
            Me.RaiseExceptionIfNecessary
            ' Reads index 0 only; any further outputs stay in results and are never seen.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class
#End Region

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class UpdateExistingNewProductNotesCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    ''' <summary>
    ''' Expects the results array to carry the String output at index 0.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' Once this returns normally, Error is Nothing and Cancelled is False.
            Me.RaiseExceptionIfNecessary
            ' With the string conversion, Nothing maps to Nothing, not to an empty string.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class FetchNewProductNotesCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' The DataSet is expected at index 0.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Nothing is returned unless the call ended without an error and without a
            ' cancellation.
            Me.RaiseExceptionIfNecessary
            ' Example: results = {"x"} tries to cast a String to DataSet and throws
            ' InvalidCastException.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class RemoveQueryFromAllRolesCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Same one-element contract as above, with Result returning a String from index 0.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' A cancelled call throws InvalidOperationException here, even if results already
            ' holds a string.
            Me.RaiseExceptionIfNecessary
            ' Existing strings come back unchanged; other convertible values become text first.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class RemoveRoleFromAllQueriesCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    ''' <summary>
    ''' userState is passed to the base untouched and lets the handler match this completion to the
    ''' call that started it.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' Returns a String, not a DataSet, unlike the GetRolesForQuery class that follows.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class GetRolesForQueryCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Index 0 holds the DataSet.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Checks for an error and then for a cancellation before the cast runs.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class GetQueriesInRoleCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    ''' <summary>
    ''' The constructor does no validation: a Nothing or empty results array is accepted and fails
    ''' only when Result is read.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            Me.RaiseExceptionIfNecessary
            ' A wrong element type at index 0 surfaces as InvalidCastException when Result is
            ' read, not at construction.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class SetQueryRolesCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Result exposes a DataSet from index 0, the same way as the DataSet classes above.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            Me.RaiseExceptionIfNecessary
            ' Passes the stored DataSet through by reference.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class SetRoleForQueriesCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        ' The field is private, so only Result reads it after this assignment.
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            Me.RaiseExceptionIfNecessary
            ' A typed DataSet subclass stored at index 0 is returned through the base DataSet
            ' type.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class GetQueriesUserHasAccessToCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' The DataSet sits at index 0 of the stored array.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' The exceptions from this check are thrown on each read of Result, not once at
            ' construction.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class GetQueryIDsUserHasAccessToCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Element 0 is itself an array here, so results is an array holding an array.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As Object()
        Get
            ' Raised before the array cast, so a failed call never yields a partial array.
            Me.RaiseExceptionIfNecessary
            ' Array covariance lets a String() at index 0 pass this Object() cast. An Integer()
            ' does not pass, because value-type arrays are not Object() arrays, and throws
            ' InvalidCastException.
            Return CType(Me.results(0),Object())
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class GetQueryIDsDesignerHasAccessToCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Same array-within-array layout as GetQueryIDsUserHasAccessToCompletedEventArgs.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As Object()
        Get
            ' An error or cancellation is raised before the Object() cast is tried.
            Me.RaiseExceptionIfNecessary
            ' A zero-length array at index 0 is returned as is, so callers should not assume it
            ' has at least one element.
            Return CType(Me.results(0),Object())
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class GetQueryLocationsDesignerHasAccessToCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' The inner Object() array is stored at index 0.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        ' The outer array is kept by reference, so the inner array stays the same instance Result
        ' later returns.
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As Object()
        Get
            Me.RaiseExceptionIfNecessary
            ' Each element of the returned Object() is still untyped, so callers must convert the
            ' items themselves.
            Return CType(Me.results(0),Object())
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class AddQueryToGroupCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Result is a String read from index 0.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' Throws on error or cancellation before the String conversion runs.
            Me.RaiseExceptionIfNecessary
            ' Example: results = {Nothing} with no error returns Nothing.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class RemoveQueryFromGroupCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Single-slot storage, with Result converting index 0 to a String.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' TargetInvocationException carries the call's failure as its InnerException.
            Me.RaiseExceptionIfNecessary
            ' Values that cannot become text, such as a DataSet, throw InvalidCastException.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class RemoveQueryFromAllGroupsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' The String result is expected at index 0.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        ' Stored exactly as passed, with no length check.
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' A cancellation alone yields InvalidOperationException.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class RemoveGroupFromAllQueriesCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Result returns index 0 converted to a String.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' Any value that is already a String is returned unchanged.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class GetQueriesInGroupCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' The DataSet result is expected at index 0.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Error takes precedence over Cancelled in this check.
            Me.RaiseExceptionIfNecessary
            ' A non-DataSet element throws InvalidCastException; Nothing is returned as Nothing.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class SetGroupForQueriesCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' The DataSet is expected at index 0.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' The check runs before results is touched, so a Nothing array on a failed call
            ' surfaces as the wrapped error.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class AddPerformanceBookToRoleCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Result converts index 0 to a String.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' A handler that reads Result without checking Error gets a TargetInvocationException
            ' on failure.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class RemovePerformanceBookFromRoleCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' One-element String contract, the same as the neighbouring classes.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' A boxed number at index 0 becomes its text form rather than throwing.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class RemovePerformanceBookFromAllRolesCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' The String result is expected at index 0.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' Cancellation blocks the read even if a value is present.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class RemoveRoleFromAllPerformanceBooksCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Result converts index 0 to a String.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' Nothing at index 0 yields Nothing, not an empty string.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class GetRolesForPerformanceBookCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' The DataSet result is expected at index 0.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Failure and cancellation both stop Result before the cast.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class GetPerformanceBooksUserHasAccessToCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' The DataSet result is expected at index 0.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            Me.RaiseExceptionIfNecessary
            ' Returns the same DataSet instance on every read, with no copy made.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class GetPerformanceBookIDsUserHasAccessToCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Index 0 holds an Object() array, matching the other ID-returning classes.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    ''' <remarks/>
    Public ReadOnly Property Result() As Object()
        Get
            ' Raised before the cast, so a failed call never returns an array.
            Me.RaiseExceptionIfNecessary
            ' The returned array is the instance stored in results(0), so changing an element
            ' changes what later reads of Result return.
            Return CType(Me.results(0),Object())
        End Get
    End Property
End Class

End Namespace
