' Delivers the outcomes of asynchronous web-service operations to completion handlers as typed
' event-argument objects, grouped into regions for folder maintenance, performance books, their
' reports, and profiles. Every class follows one pattern: its Friend constructor takes an object
' array plus an exception, a cancellation flag and a user-state object, forwards the last three to
' AsyncCompletedEventArgs, and keeps the array. The Result property first lets the base class
' throw if the operation failed or was cancelled, then returns the array's first element cast to
' String or DataSet. Handlers should inspect Error and Cancelled before reading Result, because
' reading it in either of those states throws.
Imports System.ComponentModel
Imports System.IO
Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace LanreVex

#Region "Directory and File Maintenance Calls"

    ''' <summary>
    ''' Stepping into members of classes carrying this attribute set passes over them in the
    ''' debugger, the designer opens the file as code rather than a visual surface, and the type is
    ''' marked as tool-generated.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class GetMetadataDescriptionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Raw return values of the completed call; only index 0 is ever read, through Result, so
        ''' any further elements are carried but ignored.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend scope means only code in this assembly can build these arguments; outside callers
        ''' only receive them. The first array element must be a DataSet or Nothing, or Result
        ''' throws InvalidCastException.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class stores the exception, flag and state, exposes them as Error,
            ' Cancelled and UserState, and uses the first two in RaiseExceptionIfNecessary.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Check order decides which exception a reader sees: with Error set it throws
                ' TargetInvocationException wrapping Error; with Error Nothing but Cancelled True
                ' it throws InvalidOperationException; only when both are clear does it fall
                ' through to the cast.
                Me.RaiseExceptionIfNecessary()
                ' A Nothing element yields Nothing; an empty array throws IndexOutOfRangeException
                ' and a Nothing array throws NullReferenceException, but only once the error and
                ' cancellation checks have passed.
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' String-returning counterpart of the metadata class above; the returned text is passed
    ''' through exactly as received and is never parsed or validated here.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class GetDirectoryTreeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Arrays are reference types, so this keeps the caller's array itself; a later change
            ' to its first element by the creator shows up in Result.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' For String results the cast uses Visual Basic's runtime conversion, so a boxed
                ' number such as 42 reads back as "42" instead of failing, while a Nothing element
                ' reads back as Nothing.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Folder-creation result; any success or failure indication from the service arrives only as
    ''' this string, because the class itself never inspects it.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class CreateFolderCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Kept Private with no setter, so after construction the only way to read the value is the
        ''' guarded Result property.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' Each read repeats the guard and cast; nothing is cached, so reading Result twice
                ' costs two conversions and throws the same way both times.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Mirrors CreateFolderCompletedEventArgs exactly; only the class name tells the two
    ''' completions apart.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class RemoveFolderCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' The userState argument is whatever object the caller attached to the asynchronous call,
        ''' letting a handler match this completion to its request when several calls overlap.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' Reading Result on a cancelled operation throws InvalidOperationException even if
                ' the array holds a value, so a partial result is never exposed.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Rename completion; the structure is the same as the other folder results, so a change to how
    ''' results are read must be repeated across every class in this file.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class RenameFolderCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Storing the array is the only work beyond the base constructor; no argument is
            ' validated here, so a bad array surfaces only when Result is read.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' Index 0 is fixed; if the service ever returned more than one value, the extra
                ' values would be reachable only by changing this line.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion of an uploaded-file removal, returning a single string like the folder operations
    ''' above it.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class RemoveUploadedFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Passing Nothing for exception and False for cancelled marks a successful completion;
        ''' only then does Result reach the array.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' With results holding {"ok"}, Error Nothing and Cancelled False, Result returns
                ' "ok"; with Error set, the same call throws before the array is touched.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Result of the temporary JPG save, delivered as a string rather than image bytes; the class
    ''' holds no binary data.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class SaveTempJPGCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array reference is kept as given; the class does not take a defensive copy.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' A non-string, non-primitive first element such as a DataSet makes the runtime
                ' conversion throw InvalidCastException at read time, not at construction.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Directory-tree result for the OLAP reports area; like GetDirectoryTree it returns the tree
    ''' as one string whose format is set by the service, not by this class.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class GetOlapReportsDirectoryTreeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' All four parameters are required positionally, and the order results, exception,
        ''' cancelled, userState must match the base call that follows.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' Result never reports failure through its return value; errors arrive only as
                ' exceptions thrown by the guard.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Folder creation inside the OLAP reports area; same single-string outcome as the general
    ''' CreateFolder completion.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class CreateFolderInOlapReportsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The assignment comes after the base call because Visual Basic requires MyBase.New to
            ' be the constructor's first statement.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' If the first element is an empty string it is returned unchanged; the code gives
                ' no special meaning to "" versus Nothing.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Folder removal inside the OLAP reports area, returning one string.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class RemoveFolderInOlapReportsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The field shares its name with the parameter, so Me is what makes the left side the
            ' field; dropping it would assign the parameter to itself and leave the field Nothing.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' With the field left Nothing, this line would throw NullReferenceException on
                ' every successful read.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Directory-tree result for the MS Office queries area, returned as a single string in the
    ''' same way as the other tree lookups.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class GetMSOfficeQueriesDirectoryTreeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Nothing here limits the array's length; a single-element array is enough for Result
            ' to work.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' The guard uses only the base-class state set in the constructor, so Error and
                ' Cancelled cannot change between construction and this read.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Folder creation inside the MS Office queries area.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class CreateFolderInMSOfficeQueriesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Construction never throws on a missing result; failure is deferred until a handler
            ' reads Result.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' A handler that wants to avoid exceptions should test Error and Cancelled first
                ' and read Result only when both show success.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Folder removal inside the MS Office queries area; last of the directory and file maintenance
    ''' completions.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class RemoveFolderInMSOfficeQueriesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' Same guarded cast as every String result in this region: error first, then
                ' cancellation, then index 0 converted to String.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class
#End Region

#Region "Performance Book"
    '
    ' PerformanceBooks
    '
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class GetPerformanceBooksCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds the call's return values; index 0 is expected to be the DataSet listing
        ''' performance books.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns a DataSet, not a string; the cast is a reference conversion, so every read hands
        ''' back the same instance, and edits one handler makes to its tables are visible to any
        ''' later reader.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                ' A first element of another type, such as a string, throws InvalidCastException
                ' here; unlike the String results, no runtime text conversion applies.
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Outcome of creating a performance book, returned as one string whose content the service
    ''' decides.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class CreatePerformanceBookCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' Whatever identifier or message the service placed first in the array is what the
                ' caller receives; this code adds no interpretation.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion for an attribute update on a performance book.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class UpdatePerformanceBookAttributesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array may also be Nothing when an error or cancellation is reported, since
            ' Result throws before indexing it in those cases.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion for deleting a performance book.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class DeletePerformanceBookCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' On a faulted delete the original exception sits in the InnerException of the
                ' TargetInvocationException thrown by the guard, not on this object directly.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Name lookup for a performance book, returned as a string.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class GetPerformanceBookNameCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' A missing name comes back as Nothing when the first element is Nothing; callers
                ' should treat Nothing and an empty string separately if that matters to them.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Looks up a performance book's identifier from a path; the identifier is typed as String here
    ''' even if it holds digits.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class GetPerformanceBookIdFromPathCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' Because the result is text, comparing two identifiers means comparing strings,
                ' so "7" and "07" differ.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Contents of a performance book tab file delivered as a single string.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class ReadPerformanceBookTabFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' The file text is returned whole in one string; nothing here splits or decodes
                ' it.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion for writing a performance book tab file; the written content is not echoed back,
    ''' only the service's string reply.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class WritePerformanceBookTabFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' The reply is returned as is; deciding whether the write succeeded is up to the
                ' handler reading it.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

#End Region


#Region "Performance Books Reports"
    ''' <summary>
    ''' List of reports for a performance book, returned as a DataSet like the book list above.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class GetPerformanceBookReportsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                ' The DataSet is returned as stored; an empty DataSet with no tables passes
                ' through without error.
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Result of creating a report record, returned as one string.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class CreatePerformanceBookReportRecordCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' A cancelled create throws InvalidOperationException here even when the service's
                ' reply reached the array.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class


    ''' <summary>
    ''' Result of updating a report record's contents.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class UpdatePerformanceBookReportRecordCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' Same guarded read as the create completion; the two classes differ only in name.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class


    ''' <summary>
    ''' Result of updating a report's attributes, kept separate from the record update above.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class UpdatePerformanceBookReportAttributesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' The guard runs on every read, so a handler that catches the exception and
                ' retries Result gets the same exception again.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Result of deleting a performance book report.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class DeletePerformanceBookReportCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' The string returned is the service's reply; this class cannot say whether the
                ' report is actually gone.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Identifier lookup for a report by path, typed as String like the book identifier lookup.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class GetPerformanceBookReportIdFromPathCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' If no report matches, the value is whatever the service put at index 0, possibly
                ' Nothing or an empty string.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Text of a performance book report file, returned whole.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class ReadPerformanceBookReportFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' A large file arrives as one string held in memory; the class offers no streaming
                ' or partial access.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class


    ''' <summary>
    ''' Completion for writing a report file, returning only the service's string reply.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class WritePerformanceBookReportFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' Reading Result is the only way the handler learns the reply; the base class
                ' exposes the error and cancellation state but not the value.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Existence check for a report whose answer is typed as String rather than Boolean; callers
    ''' must compare the text themselves.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class DoesPerformanceBookReportExistCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' A Boolean placed at index 0 would still be converted to text by the runtime
                ' conversion, for example True becoming "True".
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Data file for a performance book, returned as a DataSet rather than the raw text the tab and
    ''' report file reads return.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class ReadPerformanceBookDataFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                ' A Nothing element yields Nothing, so a handler should check for Nothing before
                ' touching its Tables collection.
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class
#End Region


#Region "Performance Books Profiles"
    '
    ' PerformanceBook Profiles
    '

    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class GetProfilesForPerformanceBookCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds the result of the profile lookup; index 0 is expected to be a DataSet of profiles
        ''' for one performance book.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns the stored DataSet itself, so several handlers of the same completion share one
        ''' instance.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

#End Region

#Region "Profiles"

    ''' <summary>
    ''' Returns a path to profiled XML as a string, as opposed to the XML itself.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class GetProfiledXMLPathCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' The path is returned without checks that it exists or is well formed.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Profiled XML returned as one string; any parsing happens in the caller.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class GetProfiledXMLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' Errors raised while the service produced the XML reach the handler only through
                ' the guard, never inside the string.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Profiled XML data returned as a string, alongside the path and document variants above.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class GetProfiledXMLDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' Same read order as its neighbours: error, then cancellation, then index 0
                ' converted to String.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class


    ''' <summary>
    ''' Result of filtering performance book data, delivered as a string rather than a DataSet,
    ''' unlike the data file read.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class FilterPerformanceBookDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' Any structure in the filtered output has to be parsed by the caller; this line
                ' only converts index 0 to String.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Result of linking a profile to a performance book.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class AddProfileToPerformanceBookCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' A handler that ignores Error and reads Result directly will see a
                ' TargetInvocationException on a failed link.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Result of unlinking one profile from one performance book.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class RemoveProfileFromPerformanceBookCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Result of removing a performance book from every profile in one call.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class RemovePerformanceBookFromAllProfilesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' Only one string comes back for the whole bulk removal, so per-profile outcomes
                ' are not available here.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Result of removing a profile from every performance book in one call, the counterpart of the
    ''' class above.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")> _
    Public Class RemoveProfileFromAllPerformanceBooksCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' Like every String result in this file, a cancelled or failed call throws here,
                ' and a successful call returns index 0 converted to String.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

#End Region

End Namespace
