' Declares one handler delegate per asynchronous web call, covering the calls from
' AddAddtionalNewProductItem through ClearStatsEventLogByMonthYear. Every delegate has the same
' two-parameter shape: a sender typed as Object and an args object specific to its call. The
' second parameter's type is therefore what ties a handler to one call. The types hold no state
' and need no call order; they only fix the signature a Completed handler must match.
Imports System
Imports System.ComponentModel

Imports System.Security
Imports System.Security.AccessControl

Imports System.Web.Services
Imports System.Web.Services.Protocols

Imports System.Runtime.InteropServices


Imports NorteVo
Imports NorteVo.RSIWebConfig

Namespace LanreVex

    ''' <summary>
    ''' Each delegate is the handler signature for the Completed event of the asynchronous web call
    ''' with the same name. The handler receives that call's CompletedEventArgs class. Under the
    ''' event-based asynchronous pattern, check e.Error and e.Cancelled before reading any result,
    ''' because a failed or cancelled call still raises the event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddAddtionalNewProductItemCompletedEventHandler(ByVal sender As Object, ByVal e As AddAddtionalNewProductItemCompletedEventArgs)

    ''' <summary>
    ''' The Grouped call takes its own args class, so a handler written for the plain
    ''' AddAddtionalNewProductItem call must change its second parameter's type before it matches
    ''' this delegate.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddAddtionalNewProductItemGroupedCompletedEventHandler(ByVal sender As Object, ByVal e As AddAddtionalNewProductItemGroupedCompletedEventArgs)

    ''' <summary>
    ''' Old-product items repeat the pairing used for new-product items: one handler type for the
    ''' single call here and one for the Grouped call below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddAddtionalOldProductItemCompletedEventHandler(ByVal sender As Object, ByVal e As AddAddtionalOldProductItemCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddAddtionalOldProductItemGroupedCompletedEventHandler(ByVal sender As Object, ByVal e As AddAddtionalOldProductItemGroupedCompletedEventArgs)

    ''' <summary>
    ''' Promotion items form the third plain and Grouped pair, and each member of the pair again
    ''' names its own args class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddAddtionalPromotionItemCompletedEventHandler(ByVal sender As Object, ByVal e As AddAddtionalPromotionItemCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddAddtionalPromotionItemGroupedCompletedEventHandler(ByVal sender As Object, ByVal e As AddAddtionalPromotionItemGroupedCompletedEventArgs)

    ''' <summary>
    ''' The sender arrives typed as Object, so a handler that needs the object that raised the event
    ''' must cast it first.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddLatestSharedWorkbookCompletedEventHandler(ByVal sender As Object, ByVal e As AddLatestSharedWorkbookCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddPerformanceBookToRoleCompletedEventHandler(ByVal sender As Object, ByVal e As AddPerformanceBookToRoleCompletedEventArgs)

    ''' <summary>
    ''' AddPerformanceBookToRole and AddProfileToPerformanceBook take different args classes, so one
    ''' handler method cannot be written against both signatures without changing its parameter
    ''' type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddProfileToPerformanceBookCompletedEventHandler(ByVal sender As Object, ByVal e As AddProfileToPerformanceBookCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddQueryGroupLogEntryCompletedEventHandler(ByVal sender As Object, ByVal e As AddQueryGroupLogEntryCompletedEventArgs)

    ''' <summary>
    ''' AddQueryToGroup and AddQueryToRole keep separate handler types, and a handler bound to the
    ''' group call receives AddQueryToGroupCompletedEventArgs, not the role call's args.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddQueryToGroupCompletedEventHandler(ByVal sender As Object, ByVal e As AddQueryToGroupCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddQueryToRoleCompletedEventHandler(ByVal sender As Object, ByVal e As AddQueryToRoleCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddStatsLogEntryCompletedEventHandler(ByVal sender As Object, ByVal e As AddStatsLogEntryCompletedEventArgs)

    ''' <summary>
    ''' The role-assignment handlers here and on the next two delegates take three distinct args
    ''' classes, one each for profile, user and world.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddUserRoleToProfileCompletedEventHandler(ByVal sender As Object, ByVal e As AddUserRoleToProfileCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddUserToRoleCompletedEventHandler(ByVal sender As Object, ByVal e As AddUserToRoleCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub AddWorldToRoleCompletedEventHandler(ByVal sender As Object, ByVal e As AddWorldToRoleCompletedEventArgs)

    ''' <summary>
    ''' ChangeUserPassword follows the same two-parameter shape as every other delegate in this
    ''' namespace, so only the args class sets it apart.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub ChangeUserPasswordCompletedEventHandler(ByVal sender As Object, ByVal e As ChangeUserPasswordCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CleanUpLatestSharesCompletedEventHandler(ByVal sender As Object, ByVal e As CleanUpLatestSharesCompletedEventArgs)

    ''' <summary>
    ''' ClearAlertSuppressDate gets its own handler type even though it sits beside the
    ''' ClearStatsEventLog calls, because its args class differs from theirs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub ClearAlertSuppressDateCompletedEventHandler(ByVal sender As Object, ByVal e As ClearAlertSuppressDateCompletedEventArgs)

    ''' <summary>
    ''' The two ClearStatsEventLog handlers stay separate types because each takes its own
    ''' CompletedEventArgs class, even though the signatures match in shape.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub ClearStatsEventLogAllCompletedEventHandler(ByVal sender As Object, ByVal e As ClearStatsEventLogAllCompletedEventArgs)

    ''' <summary>
    ''' This month-and-year variant closes the list, and its handler takes
    ''' ClearStatsEventLogByMonthYearCompletedEventArgs rather than the args of the All variant.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub ClearStatsEventLogByMonthYearCompletedEventHandler(ByVal sender As Object, ByVal e As ClearStatsEventLogByMonthYearCompletedEventArgs)

End Namespace
