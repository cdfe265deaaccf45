Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddAddtionalNewProductItemCompletedEventHandler(ByVal sender As Object, ByVal e As AddAddtionalNewProductItemCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddAddtionalNewProductItemGroupedCompletedEventHandler(ByVal sender As Object, ByVal e As AddAddtionalNewProductItemGroupedCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddAddtionalOldProductItemCompletedEventHandler(ByVal sender As Object, ByVal e As AddAddtionalOldProductItemCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddAddtionalOldProductItemGroupedCompletedEventHandler(ByVal sender As Object, ByVal e As AddAddtionalOldProductItemGroupedCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddAddtionalPromotionItemCompletedEventHandler(ByVal sender As Object, ByVal e As AddAddtionalPromotionItemCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddAddtionalPromotionItemGroupedCompletedEventHandler(ByVal sender As Object, ByVal e As AddAddtionalPromotionItemGroupedCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddLatestSharedWorkbookCompletedEventHandler(ByVal sender As Object, ByVal e As AddLatestSharedWorkbookCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddPerformanceBookToRoleCompletedEventHandler(ByVal sender As Object, ByVal e As AddPerformanceBookToRoleCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddProfileToPerformanceBookCompletedEventHandler(ByVal sender As Object, ByVal e As AddProfileToPerformanceBookCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddQueryGroupLogEntryCompletedEventHandler(ByVal sender As Object, ByVal e As AddQueryGroupLogEntryCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddQueryToGroupCompletedEventHandler(ByVal sender As Object, ByVal e As AddQueryToGroupCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddQueryToRoleCompletedEventHandler(ByVal sender As Object, ByVal e As AddQueryToRoleCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddStatsLogEntryCompletedEventHandler(ByVal sender As Object, ByVal e As AddStatsLogEntryCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddUserRoleToProfileCompletedEventHandler(ByVal sender As Object, ByVal e As AddUserRoleToProfileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddUserToRoleCompletedEventHandler(ByVal sender As Object, ByVal e As AddUserToRoleCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddWorldToRoleCompletedEventHandler(ByVal sender As Object, ByVal e As AddWorldToRoleCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub ChangeUserPasswordCompletedEventHandler(ByVal sender As Object, ByVal e As ChangeUserPasswordCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CleanUpLatestSharesCompletedEventHandler(ByVal sender As Object, ByVal e As CleanUpLatestSharesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub ClearAlertSuppressDateCompletedEventHandler(ByVal sender As Object, ByVal e As ClearAlertSuppressDateCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub ClearStatsEventLogAllCompletedEventHandler(ByVal sender As Object, ByVal e As ClearStatsEventLogAllCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub ClearStatsEventLogByMonthYearCompletedEventHandler(ByVal sender As Object, ByVal e As ClearStatsEventLogByMonthYearCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub ClearStatsEventLogOlderThanCompletedEventHandler(ByVal sender As Object, ByVal e As ClearStatsEventLogOlderThanCompletedEventArgs)
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum ConnectionTypes
        
        Odbc
        
        Oledb
        
        MsSql
        
        Oracle
        
        SqlLite
        
        Excel
        
        Access
        
        MySQL
        
        PostgreSQL
    End Enum
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum CompileToLocations
        
        CACHE
        
        SCHEDULED
        
        SHAREDSCHEDULED
    End Enum
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CopyBlueSkyGroupCompletedEventHandler(ByVal sender As Object, ByVal e As CopyBlueSkyGroupCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreateAlertUserDetailRecordsCompletedEventHandler(ByVal sender As Object, ByVal e As CreateAlertUserDetailRecordsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreateFolderCompletedEventHandler(ByVal sender As Object, ByVal e As CreateFolderCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreateFolderInMSOfficeQueriesCompletedEventHandler(ByVal sender As Object, ByVal e As CreateFolderInMSOfficeQueriesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreateFolderInOlapReportsCompletedEventHandler(ByVal sender As Object, ByVal e As CreateFolderInOlapReportsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreateNewOlapReportShareRecordCompletedEventHandler(ByVal sender As Object, ByVal e As CreateNewOlapReportShareRecordCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreateNewProductItemsCompletedEventHandler(ByVal sender As Object, ByVal e As CreateNewProductItemsCompletedEventArgs)
End Namespace
