' Declares completion handler signatures for web-service operations, one Public delegate per
' operation. Every delegate takes a sender typed as Object and an argument object whose class name
' is the delegate's name with EventHandler replaced by EventArgs. No code runs here; the delegates
' only fix the shape a callback must have before it can be attached where a completion is raised
' through one of them. Since the delegates return nothing, the outcome of a finished call reaches
' the handler only through the argument object. A handler is called for a notification only if it
' was attached before that notification was raised.
Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    ''' <summary>
    ''' Because the type is a Delegate Sub, one instance can hold several handlers. Invoking it
    ''' calls them in the order they were added. If one throws, the handlers after it are skipped
    ''' and the exception goes back to whatever code invoked the delegate.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub RemoveUserFromRoleCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveUserFromRoleCompletedEventArgs)
    
    ''' <summary>
    ''' Every handler in an invocation list receives the same argument reference. A handler that
    ''' changes members of e therefore changes what later handlers see. Reassigning the parameter
    ''' itself affects only that handler's copy of the reference, because e is passed ByVal.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub RemoveUserRoleFromProfileCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveUserRoleFromProfileCompletedEventArgs)
    
    ''' <summary>
    ''' sender arrives as Object, so a handler that needs the raising instance must cast it.
    ''' DirectCast throws InvalidCastException on a mismatch, while TryCast yields Nothing. That
    ''' difference matters when one method is attached to events on several different types.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub RemoveWorldFromAllRolesCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveWorldFromAllRolesCompletedEventArgs)
    
    ''' <summary>
    ''' RemoveHandler detaches a handler only when the delegate passed compares equal, which means
    ''' the same target instance and the same method. Two separately written lambdas with identical
    ''' bodies are different methods, so removing with a fresh lambda leaves the original attached.
    ''' Keep the instance in a variable if it must be detached later.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub RemoveWorldFromRoleCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveWorldFromRoleCompletedEventArgs)
    
    ''' <summary>
    ''' RenameFolderCompletedEventHandler and sysRenameFolderCompletedEventHandler further down are
    ''' unrelated types whose names differ by the prefix. A method written for one argument class
    ''' does not bind to the other's event unless its parameter type accepts both.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub RenameFolderCompletedEventHandler(ByVal sender As Object, ByVal e As RenameFolderCompletedEventArgs)
    
    ''' <summary>
    ''' GeneratedCodeAttribute records a tool name and version as metadata and changes nothing at
    ''' run time. Code-analysis tools read it to treat the type as generated and may suppress
    ''' findings on it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub ResetQueryGroupLogStatusCompletedEventHandler(ByVal sender As Object, ByVal e As ResetQueryGroupLogStatusCompletedEventArgs)
    
    ''' <summary>
    ''' Visual Basic relaxed delegate conversion lets AddressOf bind a method whose parameters are
    ''' wider than these, such as (Object, Object), or a method with no parameters at all. Such a
    ''' handler compiles, but it cannot read the typed result without casting e first.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub RunBlueSkyQueryCompletedEventHandler(ByVal sender As Object, ByVal e As RunBlueSkyQueryCompletedEventArgs)
    
    ''' <summary>
    ''' A delegate type is distinct from any other delegate type with the same signature. An
    ''' existing EventHandler(Of RunDatasetQueryCompletedEventArgs) therefore cannot be assigned
    ''' here directly; wrap it as New RunDatasetQueryCompletedEventHandler(AddressOf
    ''' existing.Invoke).
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub RunDatasetQueryCompletedEventHandler(ByVal sender As Object, ByVal e As RunDatasetQueryCompletedEventArgs)
    
    ''' <summary>
    ''' RunNonQuery and RunNonQueryViaConnectString get separate delegate and argument types. Code
    ''' that handles both completions needs two handlers, or one loosely typed method that inspects
    ''' e at run time.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub RunNonQueryCompletedEventHandler(ByVal sender As Object, ByVal e As RunNonQueryCompletedEventArgs)
    
    ''' <summary>
    ''' A matching method can be attached with AddHandler and AddressOf, or through a Handles clause
    ''' when the raising object sits in a WithEvents field. The delegate type involved is the same
    ''' either way.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub RunNonQueryViaConnectStringCompletedEventHandler(ByVal sender As Object, ByVal e As RunNonQueryViaConnectStringCompletedEventArgs)
    
    ''' <summary>
    ''' Since the delegate is a Sub, a handler cannot pass a value back to the code that invoked it.
    ''' Whatever the completed call produced is read from the argument object, and any reply has to
    ''' go through shared state.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub RunQueryCompletedEventHandler(ByVal sender As Object, ByVal e As RunQueryCompletedEventArgs)
    
    ''' <summary>
    ''' RunQueryGroup and RunQueryGroupQueryOnly are separate handler types even though one name
    ''' extends the other. A text search for the shorter name also matches the longer one, so rename
    ''' with whole-word matching.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub RunQueryGroupCompletedEventHandler(ByVal sender As Object, ByVal e As RunQueryGroupCompletedEventArgs)
    
    ''' <summary>
    ''' The full name sits beneath the project's root namespace, because a Visual Basic Namespace
    ''' statement without Global is relative to that root. Code in other projects must import or
    ''' qualify the combined name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub RunQueryGroupQueryOnlyCompletedEventHandler(ByVal sender As Object, ByVal e As RunQueryGroupQueryOnlyCompletedEventArgs)
    
    ''' <summary>
    ''' A lambda written as Sub(s, e) infers its parameter types from this delegate when it is the
    ''' target. Inside the body, e is then typed as the operation's argument class without any
    ''' declaration.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub RunQueryViaConnectStringCompletedEventHandler(ByVal sender As Object, ByVal e As RunQueryViaConnectStringCompletedEventArgs)
    
    ''' <summary>
    ''' Calling Invoke on an instance runs its handlers synchronously on the calling thread. The
    ''' thread a completion handler runs on is decided by the code that invokes it, not by this
    ''' declaration.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub RunQueryViaWorldCompletedEventHandler(ByVal sender As Object, ByVal e As RunQueryViaWorldCompletedEventArgs)
    
    ''' <summary>
    ''' The delegates are Public so code outside the assembly can declare handler variables and
    ''' AddressOf targets with them. Narrowing them to Friend would stop any such outside code from
    ''' compiling.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SaveAlertCompletedEventHandler(ByVal sender As Object, ByVal e As SaveAlertCompletedEventArgs)
    
    ''' <summary>
    ''' Names pair one to one: the operation name plus CompletedEventHandler here, and plus
    ''' CompletedEventArgs for the argument class. Renaming one side without the other leaves the
    ''' delegate's parameter type unresolved, so both must change together.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SaveApplicationDocCompletedEventHandler(ByVal sender As Object, ByVal e As SaveApplicationDocCompletedEventArgs)
    
    ''' <summary>
    ''' If code raises an event of this type with RaiseEvent while no handler is attached, Visual
    ''' Basic skips the call instead of throwing. A missing subscription therefore goes silent
    ''' rather than failing with NullReferenceException.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SaveBlueSkyGroupCompletedEventHandler(ByVal sender As Object, ByVal e As SaveBlueSkyGroupCompletedEventArgs)
    
    ''' <summary>
    ''' A handler keeps its target object reachable for as long as the delegate holding it is
    ''' reachable. A long-lived raiser with a short-lived subscriber therefore keeps the subscriber
    ''' alive until RemoveHandler runs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SaveChartLayoutFileCompletedEventHandler(ByVal sender As Object, ByVal e As SaveChartLayoutFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SaveDashboardCompletedEventHandler(ByVal sender As Object, ByVal e As SaveDashboardCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SaveDatasetCompletedEventHandler(ByVal sender As Object, ByVal e As SaveDatasetCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SaveEditorCompletedEventHandler(ByVal sender As Object, ByVal e As SaveEditorCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SaveOlapReportCompletedEventHandler(ByVal sender As Object, ByVal e As SaveOlapReportCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SavePortalLayoutFileCompletedEventHandler(ByVal sender As Object, ByVal e As SavePortalLayoutFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SaveQueryCompletedEventHandler(ByVal sender As Object, ByVal e As SaveQueryCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SaveStaticReportCompletedEventHandler(ByVal sender As Object, ByVal e As SaveStaticReportCompletedEventArgs)
    
    ''' <summary>
    ''' Visual Basic identifier lookup ignores case, so a reference spelled
    ''' SaveTempJpgCompletedEventHandler resolves to this type. Type.GetType and similar reflection
    ''' lookups do compare case, so string-based lookups must use the declared spelling.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SaveTempJPGCompletedEventHandler(ByVal sender As Object, ByVal e As SaveTempJPGCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SaveWidgetCompletedEventHandler(ByVal sender As Object, ByVal e As SaveWidgetCompletedEventArgs)
    
    ''' <summary>
    ''' A handler can be a Shared method, which has no target object. It stays attached to each
    ''' event it was added to, and runs for those raisers until it is removed from each one.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SaveWorldCompletedEventHandler(ByVal sender As Object, ByVal e As SaveWorldCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetAlertSharesForUsersCompletedEventHandler(ByVal sender As Object, ByVal e As SetAlertSharesForUsersCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetAppSettingsParameterCompletedEventHandler(ByVal sender As Object, ByVal e As SetAppSettingsParameterCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetApplicationDocShareCompletedEventHandler(ByVal sender As Object, ByVal e As SetApplicationDocShareCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetApplicationDocSharesForUsersCompletedEventHandler(ByVal sender As Object, ByVal e As SetApplicationDocSharesForUsersCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetZENTAVIOBlueSkyWebServiceURLCompletedEventHandler(ByVal sender As Object, ByVal e As SetZENTAVIOBlueSkyWebServiceURLCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetZENTAVIOInformationCompletedEventHandler(ByVal sender As Object, ByVal e As SetZENTAVIOInformationCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetBlueSkyAnalyticsURLCompletedEventHandler(ByVal sender As Object, ByVal e As SetBlueSkyAnalyticsURLCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetBlueSkyAnalyticsViewerURLCompletedEventHandler(ByVal sender As Object, ByVal e As SetBlueSkyAnalyticsViewerURLCompletedEventArgs)
    
    ''' <summary>
    ''' A field of this type can hold handlers and be invoked later. Invoking a field that is
    ''' Nothing throws NullReferenceException, unlike RaiseEvent, so guard with
    ''' field?.Invoke(sender, e).
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetBlueSkyControlCenterURLCompletedEventHandler(ByVal sender As Object, ByVal e As SetBlueSkyControlCenterURLCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetBlueSkyHomeCompletedEventHandler(ByVal sender As Object, ByVal e As SetBlueSkyHomeCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetDashboardSharesForUsersCompletedEventHandler(ByVal sender As Object, ByVal e As SetDashboardSharesForUsersCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetDatasetSharesForUsersCompletedEventHandler(ByVal sender As Object, ByVal e As SetDatasetSharesForUsersCompletedEventArgs)
    
    ''' <summary>
    ''' SetEditorSharesForUser here and SetEditorSharesForUsers next differ by one letter. The
    ''' compiler rejects a handler typed for one argument class on the other's event. A loosely
    ''' typed handler, however, fits both and lets the slip pass unnoticed.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetEditorSharesForUserCompletedEventHandler(ByVal sender As Object, ByVal e As SetEditorSharesForUserCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetEditorSharesForUsersCompletedEventHandler(ByVal sender As Object, ByVal e As SetEditorSharesForUsersCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetGroupForQueriesCompletedEventHandler(ByVal sender As Object, ByVal e As SetGroupForQueriesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetPerformanceBookProfilesCompletedEventHandler(ByVal sender As Object, ByVal e As SetPerformanceBookProfilesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetPerformanceBookRolesCompletedEventHandler(ByVal sender As Object, ByVal e As SetPerformanceBookRolesCompletedEventArgs)
    
    ''' <summary>
    ''' GetInvocationList returns the attached handlers as separate delegates. Raising code can then
    ''' call them one by one and carry on when one throws, instead of stopping at the first failure
    ''' as plain invocation does.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetPerformanceBooksHomeCompletedEventHandler(ByVal sender As Object, ByVal e As SetPerformanceBooksHomeCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetProfileForRolesCompletedEventHandler(ByVal sender As Object, ByVal e As SetProfileForRolesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetProfileForUsersCompletedEventHandler(ByVal sender As Object, ByVal e As SetProfileForUsersCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetQueryRolesCompletedEventHandler(ByVal sender As Object, ByVal e As SetQueryRolesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetRoleForPerformanceBooksCompletedEventHandler(ByVal sender As Object, ByVal e As SetRoleForPerformanceBooksCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetRoleForQueriesCompletedEventHandler(ByVal sender As Object, ByVal e As SetRoleForQueriesCompletedEventArgs)
    
    ''' <summary>
    ''' SetRoleForUsers here and SetUsersRoles further down are separate types whose names use the
    ''' same words in a different order. Check the full argument class name, not just the words,
    ''' when wiring a handler.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetRoleForUsersCompletedEventHandler(ByVal sender As Object, ByVal e As SetRoleForUsersCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetRoleForWorldsCompletedEventHandler(ByVal sender As Object, ByVal e As SetRoleForWorldsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetRolesProfilesCompletedEventHandler(ByVal sender As Object, ByVal e As SetRolesProfilesCompletedEventArgs)
    
    ''' <summary>
    ''' Visual Basic delegates also carry BeginInvoke and EndInvoke, but these run asynchronously
    ''' only on .NET Framework. On newer runtimes they throw PlatformNotSupportedException, so
    ''' Invoke or a direct call is the portable form.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetServerFileTimeoutCompletedEventHandler(ByVal sender As Object, ByVal e As SetServerFileTimeoutCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetShareForUsersCompletedEventHandler(ByVal sender As Object, ByVal e As SetShareForUsersCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetStaticReportShareForUsersCompletedEventHandler(ByVal sender As Object, ByVal e As SetStaticReportShareForUsersCompletedEventArgs)
    
    ''' <summary>
    ''' Delegate types are sealed and their two parameters are fixed. To give a handler extra data,
    ''' put it on the argument object or capture it in a lambda rather than trying to change the
    ''' signature.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetUseCompressionCompletedEventHandler(ByVal sender As Object, ByVal e As SetUseCompressionCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetUsersProfilesCompletedEventHandler(ByVal sender As Object, ByVal e As SetUsersProfilesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetUsersRolesCompletedEventHandler(ByVal sender As Object, ByVal e As SetUsersRolesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetWidgetSharesForUsersCompletedEventHandler(ByVal sender As Object, ByVal e As SetWidgetSharesForUsersCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SetWorldRolesCompletedEventHandler(ByVal sender As Object, ByVal e As SetWorldRolesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub TestPathIsWritableCompletedEventHandler(ByVal sender As Object, ByVal e As TestPathIsWritableCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub TestWriteCapabilityCompletedEventHandler(ByVal sender As Object, ByVal e As TestWriteCapabilityCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UnPublishQueryCompletedEventHandler(ByVal sender As Object, ByVal e As UnPublishQueryCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdateAlertShareFieldCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateAlertShareFieldCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdateAlertUserDetailFieldCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateAlertUserDetailFieldCompletedEventArgs)
    
    ''' <summary>
    ''' An Async Sub(s, e) lambda can be attached, but the invoking code does not wait for it and
    ''' regains control at its first Await. An exception thrown after that point does not reach the
    ''' invoking code.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdateApplicationDocShareFieldCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateApplicationDocShareFieldCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdateDashboardShareFieldCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateDashboardShareFieldCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdateDatasetShareFieldCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateDatasetShareFieldCompletedEventArgs)
    
    ''' <summary>
    ''' The DisplayField and UpdateExisting operations for NewProductMain and PromotionMain, plus
    ''' the Notes variants, form parallel sets of names. Adding another member of a set means adding
    ''' both its delegate here and its argument class; otherwise the delegate refers to an unknown
    ''' type and fails to compile.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdateDisplayFieldNewProductMainCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateDisplayFieldNewProductMainCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdateDisplayFieldPromotionMainCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateDisplayFieldPromotionMainCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdateEditorShareFieldCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateEditorShareFieldCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdateExistingNewProductMainCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateExistingNewProductMainCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdateExistingNewProductNotesCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateExistingNewProductNotesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdateExistingPromotionMainCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateExistingPromotionMainCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdateExistingPromotionNotesCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateExistingPromotionNotesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdateOlapReportOwnerCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateOlapReportOwnerCompletedEventArgs)
    
    ''' <summary>
    ''' These delegates are not generic, so no In or Out variance relates one handler type to
    ''' another. Only relaxed conversion at the AddressOf or lambda site lets one method fit several
    ''' of them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdateOlapWorkbookStatsPostRunCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateOlapWorkbookStatsPostRunCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdatePerformanceBookAttributesCompletedEventHandler(ByVal sender As Object, ByVal e As UpdatePerformanceBookAttributesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdatePerformanceBookReportAttributesCompletedEventHandler(ByVal sender As Object, ByVal e As UpdatePerformanceBookReportAttributesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdatePerformanceBookReportRecordCompletedEventHandler(ByVal sender As Object, ByVal e As UpdatePerformanceBookReportRecordCompletedEventArgs)
    
    ''' <summary>
    ''' Short names such as UpdateProfile, UpdateRole and UpdateUser share the namespace with
    ''' everything else. A delegate cannot be split like a Partial class, so a second declaration of
    ''' the same name anywhere in this namespace and assembly is a build error.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdateProfileCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProfileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdateReplacedProductItemCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateReplacedProductItemCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdateRoleCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateRoleCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdateUserCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateUserCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdateWidgetFolderCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateWidgetFolderCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub UpdateWidgetShareFieldCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateWidgetShareFieldCompletedEventArgs)
    
    ''' <summary>
    ''' When a handler throws, the exception propagates into the code that invoked the delegate.
    ''' Whether it is caught, logged or ends the process depends on that code and the thread it runs
    ''' on.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub ValidateBasicSettingsCompletedEventHandler(ByVal sender As Object, ByVal e As ValidateBasicSettingsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub ValidateServerCertificateCompletedEventHandler(ByVal sender As Object, ByVal e As ValidateServerCertificateCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub ValidateUserSignonCompletedEventHandler(ByVal sender As Object, ByVal e As ValidateUserSignonCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub ValidateUserSignonExCompletedEventHandler(ByVal sender As Object, ByVal e As ValidateUserSignonExCompletedEventArgs)
    
    ''' <summary>
    ''' The signature carries no per-call token. When several calls of the same operation are in
    ''' flight, a handler can tell them apart only through what sender and e expose.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub VersioningCreateNewVersionCompletedEventHandler(ByVal sender As Object, ByVal e As VersioningCreateNewVersionCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub VersioningGetVersionListCompletedEventHandler(ByVal sender As Object, ByVal e As VersioningGetVersionListCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub VersioningRollbackVersionCompletedEventHandler(ByVal sender As Object, ByVal e As VersioningRollbackVersionCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub WritePerformanceBookReportFileCompletedEventHandler(ByVal sender As Object, ByVal e As WritePerformanceBookReportFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub WritePerformanceBookTabFileCompletedEventHandler(ByVal sender As Object, ByVal e As WritePerformanceBookTabFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub WriteToTextFileCompletedEventHandler(ByVal sender As Object, ByVal e As WriteToTextFileCompletedEventArgs)
    
    ''' <summary>
    ''' The file follows ordinal order, in which lowercase letters come after all uppercase ones, so
    ''' the operations starting with "zentavio" and "sys" sit here at the end rather than beside
    ''' similarly named operations. Visual Basic identifiers ignore case, so a new operation whose
    ''' name differs from an existing one only by letter case would produce a duplicate type name in
    ''' this namespace and fail to build.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub zentavioCleanupReportCacheCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioCleanupReportCacheCompletedEventArgs)
    
    ''' <summary>
    ''' C# is case-sensitive, so C# callers must spell this type with its lowercase leading letter
    ''' exactly. Visual Basic code may use any casing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub zentavioClearScheduleCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioClearScheduleCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub zentavioCompileDatasetJobCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioCompileDatasetJobCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub zentavioDoesFileExistCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioDoesFileExistCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub zentavioDownloadCompressedFileCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioDownloadCompressedFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub zentavioGetZENTAVIOServerPathCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetZENTAVIOServerPathCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub zentavioGetBlueSkyEmailAlertConfigDataCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetBlueSkyEmailAlertConfigDataCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub zentavioGetFileLastWriteDateAsDateCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetFileLastWriteDateAsDateCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub zentavioGetFileLastWriteDateAsFormattedStringCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetFileLastWriteDateAsFormattedStringCompletedEventArgs)
    
    ''' <summary>
    ''' An invocation list keeps duplicates. Attaching the same method on the same object twice
    ''' makes it run twice per notification, and one RemoveHandler call removes only one of the two
    ''' copies.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub zentavioGetJobLogEventsInFileCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetJobLogEventsInFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub zentavioGetJobQueueDataTableCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetJobQueueDataTableCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub zentavioGetJobStatisticsInFileCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetJobStatisticsInFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub zentavioGetJobStatusInFileCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetJobStatusInFileCompletedEventArgs)
    
    ''' <summary>
    ''' zentavioGetSchedule and zentavioGetScheduleEx are separate operations. A handler typed for one cannot
    ''' receive the other's completion arguments.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub zentavioGetScheduleCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetScheduleCompletedEventArgs)
    
    ''' <summary>
    ''' This is the Ex counterpart of zentavioGetSchedule, declared with its own argument type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub zentavioGetScheduleExCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetScheduleExCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub zentavioGetScheduledOlapWorkingPathCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioGetScheduledOlapWorkingPathCompletedEventArgs)
    
    ''' <summary>
    ''' zentavioIsScheduled and zentavioIsScheduledEx follow the same pattern as the schedule getters. Each
    ''' needs a handler typed for its own argument class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub zentavioIsScheduledCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioIsScheduledCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub zentavioIsScheduledExCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioIsScheduledExCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub zentavioReadTextFileCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioReadTextFileCompletedEventArgs)
    
    ''' <summary>
    ''' A delegate instance is immutable: combining two produces a new instance and leaves the
    ''' originals unchanged. Thread safety of adding and removing handlers therefore rests on the
    ''' event accessors that hold the field, not on this type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub zentavioRunProgramAndNoWaitCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioRunProgramAndNoWaitCompletedEventArgs)
    
    ''' <summary>
    ''' zentavioSaveBlueSkyEmailAlertConfigData pairs with zentavioGetBlueSkyEmailAlertConfigData
    ''' above, yet their delegates are separate. Code that reacts to both needs two handlers, or one
    ''' method whose parameter accepts both argument classes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub zentavioSaveBlueSkyEmailAlertConfigDataCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioSaveBlueSkyEmailAlertConfigDataCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub zentavioSaveScheduleCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioSaveScheduleCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub zentavioSendAlertEmailCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioSendAlertEmailCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub zentavioStopJobInFileCompletedEventHandler(ByVal sender As Object, ByVal e As zentavioStopJobInFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub sysCreateFolderCompletedEventHandler(ByVal sender As Object, ByVal e As sysCreateFolderCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub sysGetDirectoryTreeCompletedEventHandler(ByVal sender As Object, ByVal e As sysGetDirectoryTreeCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub sysRemoveFolderCompletedEventHandler(ByVal sender As Object, ByVal e As sysRemoveFolderCompletedEventArgs)
    
    ''' <summary>
    ''' A handler parameter typed as RenameFolderCompletedEventArgs does not match this delegate's
    ''' parameter, because the two argument classes are distinct. AddressOf therefore fails for this
    ''' event unless a conversion between the two classes exists.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub sysRenameFolderCompletedEventHandler(ByVal sender As Object, ByVal e As sysRenameFolderCompletedEventArgs)
    
    ''' <summary>
    ''' sysSendEmail and zentavioSendAlertEmail are separate operations. Each completion is delivered
    ''' only to handlers attached for that specific operation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub sysSendEmailCompletedEventHandler(ByVal sender As Object, ByVal e As sysSendEmailCompletedEventArgs)
    
End Namespace
