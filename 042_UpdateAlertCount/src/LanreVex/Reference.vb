' Declares the callback signatures for asynchronous completion notifications of a web-service
' client in the LanreVex namespace. Each delegate is a Sub that takes the raising object as Object
' and an argument object whose type belongs to one remote operation. A handler therefore returns
' nothing and receives that operation's outcome only through e. The delegates hold no state and
' impose no call order. They only fix which handler shapes fit each operation's completion event,
' grouped by alert email, versioning, cache, folder, scheduling, file, job and performance-book
' operations.
Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    ''' <summary>
    ''' sender is typed As Object, so a handler that needs the raising object must cast it first. A
    ''' wrong cast target throws InvalidCastException at run time instead of failing to compile.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub zentavioSaveValtaTecEmailAlertConfigDataCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioSaveValtaTecEmailAlertConfigDataCompletedEventArgs)
    
    ''' <summary>
    ''' This pairs with the save delegate above. The read of the same configuration reports through
    ''' its own argument type, so code that handles both completions needs two handler signatures.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub zentavioGetValtaTecEmailAlertConfigDataCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetValtaTecEmailAlertConfigDataCompletedEventArgs)
    
    ''' <summary>
    ''' Because the handler is a Sub, it returns nothing to the raiser, and whatever the alert-email
    ''' send reports back can only be read from e.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub zentavioSendAlertEmailCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioSendAlertEmailCompletedEventArgs)
    
    ''' <summary>
    ''' The list, create and rollback delegates for versioning each carry a distinct argument type,
    ''' so a handler's signature already tells which of the three operations finished.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub VersioningGetVersionListCompletedEventHandler(ByVal sender As Object, ByVal e As VersioningGetVersionListCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub VersioningCreateNewVersionCompletedEventHandler(ByVal sender As Object, ByVal e As VersioningCreateNewVersionCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub VersioningRollbackVersionCompletedEventHandler(ByVal sender As Object, ByVal e As VersioningRollbackVersionCompletedEventArgs)
    
    ''' <summary>
    ''' Cache cleanup completion is reported the same way as the other operations here: sender plus
    ''' an argument object that only this delegate uses.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub zentavioCleanupReportCacheCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioCleanupReportCacheCompletedEventArgs)
    
    ''' <summary>
    ''' The sys-prefixed delegates, this email send and the four folder operations below, keep the
    ''' same two-parameter shape as the rest of the file.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub sysSendEmailCompletedEventHandler(ByVal sender As Object, ByVal e As sysSendEmailCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub sysCreateFolderCompletedEventHandler(ByVal sender As Object, ByVal e As sysCreateFolderCompletedEventArgs)
    
    ''' <summary>
    ''' The directory-tree request sits among the folder-changing operations but, by its name, reads
    ''' rather than changes; its handler still gets only sender and its own argument type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub sysGetDirectoryTreeCompletedEventHandler(ByVal sender As Object, ByVal e As sysGetDirectoryTreeCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub sysRemoveFolderCompletedEventHandler(ByVal sender As Object, ByVal e As sysRemoveFolderCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub sysRenameFolderCompletedEventHandler(ByVal sender As Object, ByVal e As sysRenameFolderCompletedEventArgs)
    
    ''' <summary>
    ''' This is the plain scheduling check; the Ex variant that follows is declared separately with
    ''' its own argument type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub zentavioIsScheduledCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioIsScheduledCompletedEventArgs)
    
    ''' <summary>
    ''' The Ex operation has its own handler and argument type, separate from zentavioIsScheduled.
    ''' Because the argument types differ, a handler written for one cannot be attached to the
    ''' other's event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub zentavioIsScheduledExCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioIsScheduledExCompletedEventArgs)
    
    ''' <summary>
    ''' Clear, save and get of a schedule each have their own handler type. Nothing in these
    ''' declarations ties the three completions together or fixes the order in which they arrive.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub zentavioClearScheduleCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioClearScheduleCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub zentavioSaveScheduleCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioSaveScheduleCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub zentavioGetScheduleCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetScheduleCompletedEventArgs)
    
    ''' <summary>
    ''' As with zentavioIsScheduledEx, this handler takes its own argument type and cannot be shared with
    ''' zentavioGetSchedule.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub zentavioGetScheduleExCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetScheduleExCompletedEventArgs)
    
    ''' <summary>
    ''' Whatever the job-queue query yields reaches the handler only through e, since the delegate
    ''' has no other parameter for it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub zentavioGetJobQueueDataTableCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetJobQueueDataTableCompletedEventArgs)
    
    ''' <summary>
    ''' This name has no zentavio prefix, nor do the two WritePerformanceBook delegates further
    ''' down; their shape is otherwise identical to the rest.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub WriteToTextFileCompletedEventHandler(ByVal sender As Object, ByVal e As WriteToTextFileCompletedEventArgs)
    
    ''' <summary>
    ''' The text-file read and the three file checks after it each get a dedicated handler type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub zentavioReadTextFileCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioReadTextFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub zentavioDoesFileExistCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioDoesFileExistCompletedEventArgs)
    
    ''' <summary>
    ''' The two last-write-date delegates differ only in name and in the argument type their
    ''' handlers receive.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub zentavioGetFileLastWriteDateAsDateCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetFileLastWriteDateAsDateCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub zentavioGetFileLastWriteDateAsFormattedStringCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetFileLastWriteDateAsFormattedStringCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub zentavioCompileDatasetJobCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioCompileDatasetJobCompletedEventArgs)
    
    ''' <summary>
    ''' Completion of the compressed-file download has the same shape as the others: an Object
    ''' sender, with the payload type fixed by e.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub zentavioDownloadCompressedFileCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioDownloadCompressedFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub zentavioGetScheduledOlapWorkingPathCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetScheduledOlapWorkingPathCompletedEventArgs)
    
    ''' <summary>
    ''' Here too the declaration fixes only the shape of the callback, not when the completion fires
    ''' relative to the program being run.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub zentavioRunProgramAndNoWaitCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioRunProgramAndNoWaitCompletedEventArgs)
    
    ''' <summary>
    ''' Status, log events, statistics and stop for a job kept in a file form a group of four, each
    ''' with its own argument type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub zentavioGetJobStatusInFileCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetJobStatusInFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub zentavioGetJobLogEventsInFileCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetJobLogEventsInFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub zentavioGetJobStatisticsInFileCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetJobStatisticsInFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub zentavioStopJobInFileCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioStopJobInFileCompletedEventArgs)
    
    ''' <summary>
    ''' The report-file and tab-file writes for the performance book do not share a handler type, so
    ''' each completion event needs a method with the matching e.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub WritePerformanceBookReportFileCompletedEventHandler(ByVal sender As Object, ByVal e As WritePerformanceBookReportFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub WritePerformanceBookTabFileCompletedEventHandler(ByVal sender As Object, ByVal e As WritePerformanceBookTabFileCompletedEventArgs)
    
    ''' <summary>
    ''' The server path query also takes an Object sender plus an argument type specific to it, like
    ''' every delegate in this file.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub zentavioGetZENTAVIOServerPathCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetZENTAVIOServerPathCompletedEventArgs)
    
End Namespace
