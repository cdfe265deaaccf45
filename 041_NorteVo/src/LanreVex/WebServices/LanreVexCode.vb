Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
'''<summary>
'''Represents the method data passed to the IsUserInRoleCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class IsUserInRoleCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Holds what the service call produced, in the order of the service method's signature, and
    ''' slot 0 is the return value. The field is private, so callers reach it only through Result.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Friend, so only code in this assembly can build the event data, and handlers receive it
    ''' ready-made. The constructor does not check results, so a Nothing or empty array is stored as
    ''' is and only fails later, when Result indexes it.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        ' The base class keeps the exception, the cancelled flag and the caller's state token and
        ' exposes them as Error, Cancelled and UserState. A handler can inspect those without any
        ' risk of a throw, unlike Result.
        MyBase.New(exception, cancelled, userState)
        ' Stores the array reference, not a copy, so changes the creator makes to the same array
        ' after this point show through Result.
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As String
        Get
            ' Must run before the index below. If Error is set it throws a
            ' TargetInvocationException wrapping that error, and if Cancelled is True it throws an
            ' InvalidOperationException. So a failed or cancelled call never turns into a silent
            ' Nothing or an index error on a missing array.
            Me.RaiseExceptionIfNecessary
            ' A Nothing slot comes back as Nothing, not as an empty string. Under CType a boxed
            ' number or Boolean is converted to its text form, and any other non-String object
            ' throws InvalidCastException.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the GetRoleAssignmentCountTableCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class GetRoleAssignmentCountTableCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Same layout as the string wrappers, but slot 0 must hold a DataSet.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Reading Result on a failed or cancelled call throws here, inside the handler. Check
            ' Error and Cancelled first if the handler should not throw.
            Me.RaiseExceptionIfNecessary
            ' Reference cast. A Nothing slot gives Nothing, and any element that is not a DataSet
            ' throws InvalidCastException. Every read returns the same DataSet instance, so edits
            ' a handler makes are seen by later readers.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the RemoveUserFromRoleCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class RemoveUserFromRoleCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' The layout matches the other string wrappers, but each completed event keeps its own
    ''' argument type, so handlers cannot be swapped between events.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As String
        Get
            ' A handler that only needs to know whether the removal succeeded can test Error
            ' instead of reading Result and catching the throw.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the RemoveUserFromAllRolesCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class RemoveUserFromAllRolesCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Slot 0 carries the service's text reply, and the array is kept exactly as handed in.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As String
        Get
            ' Same guard as every Result in this type family. Moving the index above it would turn
            ' a failed call into an IndexOutOfRangeException or NullReferenceException.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the RemoveRoleFromAllUsersCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class RemoveRoleFromAllUsersCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' The array reference is held, not copied.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' Text reply. No trimming or parsing happens here, so comparisons are left to the
            ' caller.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the GetRolesForUserCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class GetRolesForUserCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Slot 0 must hold a DataSet, or Result throws InvalidCastException.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Throws before touching results, so results may be Nothing on failure without a
            ' second error.
            Me.RaiseExceptionIfNecessary
            ' The DataSet is returned by reference, and repeated reads yield the same object.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the GetUsersInRoleCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class GetUsersInRoleCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Same shape as GetRolesForUserCompletedEventArgs, with one DataSet in slot 0.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            Me.RaiseExceptionIfNecessary
            ' A DataSet with no rows and a Nothing slot are both passed through unchanged, so
            ' callers must handle both.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the SetUsersRolesCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class SetUsersRolesCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' DataSet result, stored with the array reference as given.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Cancelled calls throw InvalidOperationException here rather than returning a partial
            ' DataSet.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the SetRoleForUsersCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class SetRoleForUsersCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Slot 0 must be a DataSet, and no other slot is read.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            Me.RaiseExceptionIfNecessary
            ' Reference cast only. An element of any other type throws InvalidCastException.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the AddWorldToRoleCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class AddWorldToRoleCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Text reply in slot 0.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As String
        Get
            ' Error is checked before Cancelled, so a call that is both failed and cancelled
            ' reports the failure.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the RemoveWorldFromRoleCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class RemoveWorldFromRoleCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Text reply in slot 0, with the array held by reference.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' A Nothing reply stays Nothing.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the RemoveWorldFromAllRolesCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class RemoveWorldFromAllRolesCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Text reply in slot 0.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' Non-String values are converted by CType where VB allows it, and other values throw
            ' InvalidCastException.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the RemoveRoleFromAllWorldsCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class RemoveRoleFromAllWorldsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Text reply in slot 0.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' Same guard-then-index order as the other Result properties.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the GetRolesForWorldCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class GetRolesForWorldCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Slot 0 must be a DataSet.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            Me.RaiseExceptionIfNecessary
            ' Same DataSet object on every read. No copy is made.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the GetWorldsInRoleCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class GetWorldsInRoleCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Slot 0 must be a DataSet.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            Me.RaiseExceptionIfNecessary
            ' A Nothing slot gives Nothing, so check before reading Tables.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the SetWorldRolesCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class SetWorldRolesCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Slot 0 must be a DataSet.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            Me.RaiseExceptionIfNecessary
            ' Throws on failure or cancellation before the cast is attempted.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the SetRoleForWorldsCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class SetRoleForWorldsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Slot 0 must be a DataSet.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            Me.RaiseExceptionIfNecessary
            ' Reference cast. A wrong element type throws InvalidCastException.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the GetWorldsUserHasAccessToCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class GetWorldsUserHasAccessToCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Slot 0 must be a DataSet.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            Me.RaiseExceptionIfNecessary
            ' The DataSet is shared between all readers of this event data.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the GetWorldIDsUserHasAccessToCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class GetWorldIDsUserHasAccessToCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Result is an untyped Object array, so the element types are not fixed here.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As Object()
        Get
            ' Throws before the cast, so a failed call never yields an empty array.
            Me.RaiseExceptionIfNecessary
            ' The cast needs slot 0 to be an array whose runtime type converts to Object(). A
            ' Nothing slot returns Nothing rather than an empty array, so check before looping,
            ' and cast each element yourself.
            Return CType(Me.results(0),Object())
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the GetWorldIDsDesignerHasAccessToCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class GetWorldIDsDesignerHasAccessToCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Untyped Object array in slot 0.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As Object()
        Get
            Me.RaiseExceptionIfNecessary
            ' A Nothing slot gives Nothing, not a zero-length array. Elements are left uncast.
            Return CType(Me.results(0),Object())
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the GetWorldLocationsDesignerHasAccessToCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class GetWorldLocationsDesignerHasAccessToCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Untyped Object array in slot 0.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As Object()
        Get
            Me.RaiseExceptionIfNecessary
            ' The array is returned by reference, so changing its elements changes what later
            ' readers see.
            Return CType(Me.results(0),Object())
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the GetWorldLocationsUserHasAccessToCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class GetWorldLocationsUserHasAccessToCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Untyped Object array in slot 0.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As Object()
        Get
            Me.RaiseExceptionIfNecessary
            ' A Nothing slot gives Nothing, and elements must be cast by the caller.
            Return CType(Me.results(0),Object())
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the AddQueryToRoleCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class AddQueryToRoleCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Text reply in slot 0.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' A Nothing reply stays Nothing and is not turned into an empty string.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the RemoveQueryFromRoleCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class RemoveQueryFromRoleCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Text reply in slot 0.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' The reply is returned unparsed.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the GetQueryPathCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class GetQueryPathCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' The path comes back as plain text in slot 0.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' No path normalisation happens here. The string is returned exactly as received.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the GetQueryIdFromPathCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class GetQueryIdFromPathCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' The ID comes back as String, not as a number.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' No numeric conversion happens here, so parsing and its failure cases are the
            ' caller's job.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the GetQueryRecordCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class GetQueryRecordCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Slot 0 must be a DataSet.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            Me.RaiseExceptionIfNecessary
            ' A Nothing slot gives Nothing, so check it before reading rows.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the GetSourceFromQueryCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class GetSourceFromQueryCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Text reply in slot 0.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' The text is returned exactly as received, with no trimming or escaping.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the GetQueryCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class GetQueryCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Text reply in slot 0.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' A Nothing reply stays Nothing.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the DoesQueryExistCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class DoesQueryExistCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' The answer is text, not Boolean.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' No parsing happens here, so any comparison or Boolean conversion is left to the
            ' caller.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the DeleteQueryCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class DeleteQueryCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Text reply in slot 0.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' Reading Result on a failed delete throws here. Test Error first to branch without an
            ' exception.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the GetQueriesBasedOnSourceCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class GetQueriesBasedOnSourceCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' The reply is a single String in slot 0, not a list.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' Any splitting of the text into items is left to the caller.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the MoveQueryCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class MoveQueryCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Text reply in slot 0.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' A Nothing reply stays Nothing.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the RunNonQueryCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class RunNonQueryCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Two values come back. Slot 0 is the return value and slot 1 is the service method's
    ''' additional out value.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As String
        Get
            ' Both properties run the same guard, so each throws on its own when the call failed.
            Me.RaiseExceptionIfNecessary
            ' Only slot 0 is read here. A one-element array satisfies Result but not RowsAffected.
            Return CType(Me.results(0),String)
        End Get
    End Property
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property RowsAffected() As Integer
        Get
            ' The guard must precede the index, because results may not hold two elements on a
            ' failed call.
            Me.RaiseExceptionIfNecessary
            ' CType unboxes an Integer. A Nothing slot gives 0, so zero rows and a missing count
            ' look the same. Another boxed numeric type is converted and throws OverflowException
            ' outside the Integer range. A results array with fewer than two elements throws
            ' IndexOutOfRangeException even on success.
            Return CType(Me.results(1),Integer)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the RunNonQueryViaConnectStringCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class RunNonQueryViaConnectStringCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Same two-slot layout as RunNonQueryCompletedEventArgs: the text reply is in slot 0 and the
    ''' row count in slot 1.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As String
        Get
            ' Throws on failure before either slot is touched.
            Me.RaiseExceptionIfNecessary
            ' Only slot 0 is read here.
            Return CType(Me.results(0),String)
        End Get
    End Property
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property RowsAffected() As Integer
        Get
            ' The guard must stay ahead of the index into slot 1.
            Me.RaiseExceptionIfNecessary
            ' A Nothing count reads as 0, and a non-numeric count throws InvalidCastException.
            Return CType(Me.results(1),Integer)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the RunQueryCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class RunQueryCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' The query result arrives as a DataSet in slot 0.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            Me.RaiseExceptionIfNecessary
            ' An empty result may be Nothing or a DataSet with no rows, and this property passes
            ' either through unchanged.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the RunQueryViaConnectStringCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class RunQueryViaConnectStringCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Same layout as RunQueryCompletedEventArgs.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            Me.RaiseExceptionIfNecessary
            ' The DataSet is returned by reference, not cloned.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the RunQueryViaWorldCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class RunQueryViaWorldCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Same layout as RunQueryCompletedEventArgs.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            Me.RaiseExceptionIfNecessary
            ' A Nothing slot gives Nothing, and a wrong type throws InvalidCastException.
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the GetQuerySchemaCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class GetQuerySchemaCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Slot 0 holds an array of FileStructure.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As FileStructure()
        Get
            ' Throws on failure before the array cast.
            Me.RaiseExceptionIfNecessary
            ' Array cast. The element must already be a FileStructure array, because VB does not
            ' convert element by element here. An Object array holding FileStructure items throws
            ' InvalidCastException. A Nothing slot gives Nothing.
            Return CType(Me.results(0),FileStructure())
        End Get
    End Property
End Class

'''<summary>
'''Represents the method data passed to the GetQuerySchemaViaWorldCompleted event.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class GetQuerySchemaViaWorldCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Same layout as GetQuerySchemaCompletedEventArgs.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<summary>
    '''The value that is returned from the service method.
    '''</summary>
    Public ReadOnly Property Result() As FileStructure()
        Get
            Me.RaiseExceptionIfNecessary
            ' The returned array is shared, so edits to its elements are seen by later readers.
            Return CType(Me.results(0),FileStructure())
        End Get
    End Property
End Class

End Namespace
