' Declares the callback signatures for a set of asynchronous web service operations covering
' versioning, report and text file writes, scheduling, job status, file queries, email alerts and
' folder management. There are 35 delegate types, one per operation, and each pairs an Object
' sender with an event-args type specific to that operation, so a subscriber's second parameter
' fixes which operation's result it receives. There are no classes or methods here; the delegates
' sit outside any Namespace block, so they land in the project's root namespace and are visible
' wherever that namespace is imported.
Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


''' <summary>
''' The GeneratedCodeAttribute on this and every delegate below only marks the type as
''' tool-generated for analyzers and other tooling. It has no effect on how handlers bind to the
''' delegate or how it is invoked.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub VersioningCreateNewVersionCompletedEventHandler(ByVal sender As Object, ByVal e As VersioningCreateNewVersionCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub VersioningGetVersionListCompletedEventHandler(ByVal sender As Object, ByVal e As VersioningGetVersionListCompletedEventArgs)

''' <summary>
''' Because the delegate is a Sub, a handler cannot hand a value back to the caller of Invoke. Any
''' outcome has to travel through e or through state that both sides share.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub VersioningRollbackVersionCompletedEventHandler(ByVal sender As Object, ByVal e As VersioningRollbackVersionCompletedEventArgs)

''' <summary>
''' The report-file and tab-file writers below have different args types, so one handler method
''' cannot be declared for both with exact parameter types. It would need either a common base
''' parameter type that relaxed delegate conversion accepts, or two thin handlers.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub WritePerformanceBookReportFileCompletedEventHandler(ByVal sender As Object, ByVal e As WritePerformanceBookReportFileCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub WritePerformanceBookTabFileCompletedEventHandler(ByVal sender As Object, ByVal e As WritePerformanceBookTabFileCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub WriteToTextFileCompletedEventHandler(ByVal sender As Object, ByVal e As WriteToTextFileCompletedEventArgs)

''' <summary>
''' When several handlers are attached, the combined delegate calls them in the order they were
''' added. If one throws, the handlers after it in the list are not called for that completion.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioCleanupReportCacheCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioCleanupReportCacheCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioClearScheduleCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioClearScheduleCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioCompileDatasetJobCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioCompileDatasetJobCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioDoesFileExistCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioDoesFileExistCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioDownloadCompressedFileCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioDownloadCompressedFileCompletedEventArgs)

''' <summary>
''' The sender is typed as Object rather than as any concrete class. A handler that needs the object
''' that raised the event must cast sender itself, and the cast fails with InvalidCastException if
''' the sender is a different type.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioGetZENTAVIOServerPathCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetZENTAVIOServerPathCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioGetValtaTecEmailAlertConfigDataCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetValtaTecEmailAlertConfigDataCompletedEventArgs)

''' <summary>
''' The AsDate and AsFormattedString variants are separate delegate types, like the GetSchedule and
''' GetScheduleEx pair. Wiring both requires two handlers, or one method bound twice through
''' AddressOf with a parameter type that both args types convert to.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioGetFileLastWriteDateAsDateCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetFileLastWriteDateAsDateCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioGetFileLastWriteDateAsFormattedStringCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetFileLastWriteDateAsFormattedStringCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioGetJobLogEventsInFileCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetJobLogEventsInFileCompletedEventArgs)

''' <summary>
''' The job queue, statistics and status delegates that follow each carry their own args type. A
''' handler bound to one of them never receives completions for the others, even when they run at
''' the same time.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioGetJobQueueDataTableCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetJobQueueDataTableCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioGetJobStatisticsInFileCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetJobStatisticsInFileCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioGetJobStatusInFileCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetJobStatusInFileCompletedEventArgs)

''' <summary>
''' This delegate is distinct from zentavioGetScheduleExCompletedEventHandler below, so subscribers
''' to one do not hear completions of the other.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioGetScheduleCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetScheduleCompletedEventArgs)

''' <summary>
''' The Ex variant has its own delegate and args type. .NET never converts between delegate
''' types, even ones with the same signature, so a handler written for zentavioGetSchedule must be
''' wrapped before it can listen to this event.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioGetScheduleExCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetScheduleExCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioGetScheduledOlapWorkingPathCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetScheduledOlapWorkingPathCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioIsScheduledCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioIsScheduledCompletedEventArgs)

''' <summary>
''' The Ex variant of IsScheduled is the same kind of split as the GetSchedule pair, with its own
''' args type. Code that switches from IsScheduled to IsScheduledEx must change its handler's
''' parameter type as well as the event it subscribes to.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioIsScheduledExCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioIsScheduledExCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioReadTextFileCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioReadTextFileCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioRunProgramAndNoWaitCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioRunProgramAndNoWaitCompletedEventArgs)

''' <summary>
''' The save and get delegates for the email alert configuration are independent types. A save
''' completion does not trigger a subscriber to the get operation, so code that wants to refresh
''' after saving must start that follow-up call itself.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioSaveValtaTecEmailAlertConfigDataCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioSaveValtaTecEmailAlertConfigDataCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioSaveScheduleCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioSaveScheduleCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioSendAlertEmailCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioSendAlertEmailCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioStopJobInFileCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioStopJobInFileCompletedEventArgs)

''' <summary>
''' The five sys-prefixed delegates follow the same sender-plus-specific-args shape as the rest.
''' They differ only in the args type each passes to its subscribers.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub sysCreateFolderCompletedEventHandler(ByVal sender As Object, ByVal e As sysCreateFolderCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub sysGetDirectoryTreeCompletedEventHandler(ByVal sender As Object, ByVal e As sysGetDirectoryTreeCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub sysRemoveFolderCompletedEventHandler(ByVal sender As Object, ByVal e As sysRemoveFolderCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub sysRenameFolderCompletedEventHandler(ByVal sender As Object, ByVal e As sysRenameFolderCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub sysSendEmailCompletedEventHandler(ByVal sender As Object, ByVal e As sysSendEmailCompletedEventArgs)
