Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioGetFileLastWriteDateAsDateCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetFileLastWriteDateAsDateCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioGetFileLastWriteDateAsFormattedStringCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetFileLastWriteDateAsFormattedStringCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioGetJobLogEventsInFileCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetJobLogEventsInFileCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioGetJobQueueDataTableCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetJobQueueDataTableCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioGetJobStatisticsInFileCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetJobStatisticsInFileCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioGetJobStatusInFileCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetJobStatusInFileCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioGetScheduleCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetScheduleCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioGetScheduleExCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetScheduleExCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioGetScheduledOlapWorkingPathCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetScheduledOlapWorkingPathCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioIsScheduledCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioIsScheduledCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioIsScheduledExCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioIsScheduledExCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioReadTextFileCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioReadTextFileCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioRunProgramAndNoWaitCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioRunProgramAndNoWaitCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioSaveValtaTecEmailAlertConfigDataCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioSaveValtaTecEmailAlertConfigDataCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioSaveScheduleCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioSaveScheduleCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioSendAlertEmailCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioSendAlertEmailCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub zentavioStopJobInFileCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioStopJobInFileCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub sysCreateFolderCompletedEventHandler(ByVal sender As Object, ByVal e As sysCreateFolderCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub sysGetDirectoryTreeCompletedEventHandler(ByVal sender As Object, ByVal e As sysGetDirectoryTreeCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub sysRemoveFolderCompletedEventHandler(ByVal sender As Object, ByVal e As sysRemoveFolderCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub sysRenameFolderCompletedEventHandler(ByVal sender As Object, ByVal e As sysRenameFolderCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
Public Delegate Sub sysSendEmailCompletedEventHandler(ByVal sender As Object, ByVal e As sysSendEmailCompletedEventArgs)
