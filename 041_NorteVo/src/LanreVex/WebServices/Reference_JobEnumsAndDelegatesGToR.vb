' Declares the handler types for the completion events of a web service's asynchronous operations,
' from GetRolesThatHaveProfileOf through RemoveUserFromAllRoles, together with enumerations that
' the XML serializer maps by member name under the tempuri.org namespace. Every delegate has the
' same shape: the raising object arrives as sender, typed only as Object, and e has an argument
' type that belongs to one operation. That argument type alone decides which event a handler can
' serve. Nothing here holds state or runs by itself. The delegates gain behaviour only once
' methods are bound to them and an event declared with them is raised, and the enumerations matter
' only when values are converted to or from XML or stored.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    ''' <summary>
    ''' Each delegate here is the handler type for the completion event of one asynchronous service
    ''' call. The type of e is specific to that operation, so a handler written for one call does
    ''' not fit another call's delegate. These are Sub delegates, so several handlers can be
    ''' attached to one event. They run in the order they were attached, and all of them get the
    ''' same e instance. If one handler throws, the exception propagates out of the raise and the
    ''' handlers after it do not run.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetRolesThatHaveProfileOfCompletedEventHandler(ByVal sender As Object, ByVal e As GetRolesThatHaveProfileOfCompletedEventArgs)
    
    ''' <summary>
    ''' GeneratedCode and GeneratedCodeAttribute name the same attribute, because Visual Basic lets
    ''' the Attribute suffix be dropped. The mixed spellings in this file behave identically. The
    ''' attribute has no effect at run time; it only marks the declaration for code analysis tools.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetRunModesPermittedCompletedEventHandler(ByVal sender As Object, ByVal e As GetRunModesPermittedCompletedEventArgs)
    
    ''' <summary>
    ''' The compiler checks a method bound with AddressOf against this signature, so its second
    ''' parameter must accept GetSavedNewProductGridCompletedEventArgs. A method written for the
    ''' GetSavedNewProducts event below, whose name differs by one word, is rejected at compile time
    ''' instead of misreading e when the call completes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetSavedNewProductGridCompletedEventHandler(ByVal sender As Object, ByVal e As GetSavedNewProductGridCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetSavedNewProductsCompletedEventHandler(ByVal sender As Object, ByVal e As GetSavedNewProductsCompletedEventArgs)
    
    ''' <summary>
    ''' A lambda such as Sub(s, ev) ... can be attached here without type annotations. Visual Basic
    ''' takes s as Object and ev as GetSavedPromotionsCompletedEventArgs from this delegate's
    ''' parameter list.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetSavedPromotionsCompletedEventHandler(ByVal sender As Object, ByVal e As GetSavedPromotionsCompletedEventArgs)
    
    ''' <summary>
    ''' Attaching the same method twice puts it in the invocation list twice, and it then runs twice
    ''' per completion. For example, attaching A, A and then B gives three entries. One
    ''' RemoveHandler for A removes only the last copy of A and leaves A followed by B.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetSavedPromotionsGridCompletedEventHandler(ByVal sender As Object, ByVal e As GetSavedPromotionsGridCompletedEventArgs)
    
    ''' <summary>
    ''' RemoveHandler matches on both the method and the object it is bound to. Removing a method
    ''' bound to a different instance of the same class, or one that was never attached, leaves the
    ''' list unchanged and raises no error.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetSecurityObjectsListCompletedEventHandler(ByVal sender As Object, ByVal e As GetSecurityObjectsListCompletedEventArgs)
    
    ''' <summary>
    ''' Each lambda expression creates a new delegate, so repeating the same lambda text in
    ''' RemoveHandler does not detach the first one. Keep the delegate in a variable of this type
    ''' when it has to be removed later.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetServerBitnessCompletedEventHandler(ByVal sender As Object, ByVal e As GetServerBitnessCompletedEventArgs)
    
    ''' <summary>
    ''' A handler bound to an instance method holds a reference to that instance, which stays
    ''' reachable for as long as the raising object keeps the delegate. A short-lived object that
    ''' attaches here should detach before it is dropped.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetSourceFromQueryCompletedEventHandler(ByVal sender As Object, ByVal e As GetSourceFromQueryCompletedEventArgs)
    
    ''' <summary>
    ''' Because sender is typed only as Object, a handler that needs the caller must cast it.
    ''' DirectCast throws InvalidCastException on a wrong type, while TryCast returns Nothing, which
    ''' the handler then has to test for.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetStaticReportCompletedEventHandler(ByVal sender As Object, ByVal e As GetStaticReportCompletedEventArgs)
    
    ''' <summary>
    ''' The signature does not prevent sender or e from being Nothing. A handler that reads members
    ''' of e without checking throws NullReferenceException if the event is ever raised with
    ''' Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetStaticReportIdFromPathCompletedEventHandler(ByVal sender As Object, ByVal e As GetStaticReportIdFromPathCompletedEventArgs)
    
    ''' <summary>
    ''' A Sub with no parameters can also be attached by AddressOf, because Visual Basic's relaxed
    ''' delegate conversion allows all parameters to be dropped. Such a handler learns only that a
    ''' completion happened and cannot read e.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetStaticReportPathByIdCompletedEventHandler(ByVal sender As Object, ByVal e As GetStaticReportPathByIdCompletedEventArgs)
    
    ''' <summary>
    ''' A Function can be bound here too. Visual Basic discards its return value when this Sub
    ''' delegate is invoked, so nothing it returns reaches the code that raised the event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetStaticReportRecordCompletedEventHandler(ByVal sender As Object, ByVal e As GetStaticReportRecordCompletedEventArgs)
    
    ''' <summary>
    ''' Because the delegate is a Sub, the raising code gets no result back from any handler. A
    ''' handler that has to pass data onward must store it somewhere both sides can reach, such as a
    ''' field of an object they share.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetStaticReportSharedWithUsersCompletedEventHandler(ByVal sender As Object, ByVal e As GetStaticReportSharedWithUsersCompletedEventArgs)
    
    ''' <summary>
    ''' Delegates are immutable, so attaching or detaching during a raise affects only later raises.
    ''' The raise in progress still walks the invocation list it started with, including a handler
    ''' that has just removed itself.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetStaticReportSharesByOwnerCompletedEventHandler(ByVal sender As Object, ByVal e As GetStaticReportSharesByOwnerCompletedEventArgs)
    
    ''' <summary>
    ''' Worked case of that rule: a handler that attaches itself again each time it runs doubles its
    ''' copies per completion. Starting from one copy, the first completion runs it once and leaves
    ''' two, the second runs it twice and leaves four, and the third runs it four times and leaves
    ''' eight.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetStaticReportSharesBySharedWithCompletedEventHandler(ByVal sender As Object, ByVal e As GetStaticReportSharesBySharedWithCompletedEventArgs)
    
    ''' <summary>
    ''' To keep one failing handler from stopping the rest, the raising code can call
    ''' GetInvocationList and invoke each entry inside its own Try block, instead of invoking the
    ''' combined delegate once.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetStatsEventLogCompletedEventHandler(ByVal sender As Object, ByVal e As GetStatsEventLogCompletedEventArgs)
    
    ''' <summary>
    ''' A method can be tied to this event with a Handles clause on a WithEvents field instead of
    ''' AddHandler. Assigning another object to that field moves the handler to the new object, and
    ''' assigning Nothing detaches it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetSystemFieldSeparatorCompletedEventHandler(ByVal sender As Object, ByVal e As GetSystemFieldSeparatorCompletedEventArgs)
    
    ''' <summary>
    ''' Any event, variable or New expression that names this type has to change with it if the
    ''' delegate is renamed. AddHandler with a bare AddressOf names no type and is unaffected.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetSystemInformationCompletedEventHandler(ByVal sender As Object, ByVal e As GetSystemInformationCompletedEventArgs)
    
    ''' <summary>
    ''' Calling Invoke on a variable of this type that holds Nothing throws NullReferenceException.
    ''' RaiseEvent on an event declared with this type and with no handlers attached simply does
    ''' nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetSystemLineSeparatorCompletedEventHandler(ByVal sender As Object, ByVal e As GetSystemLineSeparatorCompletedEventArgs)
    
    ''' <summary>
    ''' e is passed ByVal, so a handler that assigns a different object to e changes only its own
    ''' parameter. Later handlers still receive the original object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetSystemSettingCompletedEventHandler(ByVal sender As Object, ByVal e As GetSystemSettingCompletedEventArgs)
    
    ''' <summary>
    ''' [Delegate].Combine with two instances of this type returns one delegate whose list holds the
    ''' first instance's entries followed by the second's. Combining it with an instance of another
    ''' delegate type, such as the GetTableSchemaViaWorld one below, throws ArgumentException.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetTableSchemaCompletedEventHandler(ByVal sender As Object, ByVal e As GetTableSchemaCompletedEventArgs)
    
    ''' <summary>
    ''' [Delegate].Remove works the other way and returns Nothing once the last entry is gone.
    ''' Combining A and B and then removing A and B in turn yields B and then Nothing, so the result
    ''' must be tested before it is invoked.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetTableSchemaViaWorldCompletedEventHandler(ByVal sender As Object, ByVal e As GetTableSchemaViaWorldCompletedEventArgs)
    
    ''' <summary>
    ''' A Shared method bound here has no target object, so it keeps no instance alive.
    ''' RemoveHandler then matches it on the method alone.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUniqueIdCompletedEventHandler(ByVal sender As Object, ByVal e As GetUniqueIdCompletedEventArgs)
    
    ''' <summary>
    ''' Enumerating GetInvocationList and reading each entry's Method and Target shows which
    ''' handlers are attached and in what order. With two handlers the array has length 2, and index
    ''' 0 holds the one attached first.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUserAccessRightsToObjectCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserAccessRightsToObjectCompletedEventArgs)
    
    ''' <summary>
    ''' Parameter names in a bound method can be anything; only the count, order and types matter. A
    ''' method declared with (s As Object, args As GetUserByIdCompletedEventArgs) binds as well as
    ''' one that uses sender and e.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUserByIdCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserByIdCompletedEventArgs)
    
    ''' <summary>
    ''' When AddressOf names an overloaded method, the compiler picks the overload whose parameters
    ''' fit this delegate. If two overloads fit equally well, the binding does not compile.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUserByNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserByNameCompletedEventArgs)
    
    ''' <summary>
    ''' An event declared as Custom Event with this type can define its own AddHandler,
    ''' RemoveHandler and RaiseEvent blocks. The RaiseEvent block receives exactly this delegate's
    ''' two parameters.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUserCanScheduleCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserCanScheduleCompletedEventArgs)
    
    ''' <summary>
    ''' Invoking through DynamicInvoke moves type checks to run time. An argument that is not a
    ''' GetUserCredentialCompletedEventArgs throws ArgumentException, and an exception thrown by the
    ''' handler arrives wrapped in TargetInvocationException.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUserCredentialCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserCredentialCompletedEventArgs)
    
    ''' <summary>
    ''' Binding through reflection with [Delegate].CreateDelegate needs a method whose parameter
    ''' types the runtime accepts for this signature. Otherwise it throws ArgumentException at run
    ''' time rather than failing at compile time.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUserHasControlCenterCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserHasControlCenterCompletedEventArgs)
    
    ''' <summary>
    ''' The Namespace block nests under the project's root namespace, if one is set, so the full
    ''' name of this delegate is that root followed by LanreVex. Code outside the project must use
    ''' that full path or an Imports for it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUserIdCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserIdCompletedEventArgs)
    
    ''' <summary>
    ''' Each delegate type here is a sealed class derived from MulticastDelegate, so its behaviour
    ''' cannot be extended by inheritance. Extra behaviour has to go into the bound method or into a
    ''' wrapper method that calls it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUserLastLoginsCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserLastLoginsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUserNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserNameCompletedEventArgs)
    
    ''' <summary>
    ''' GetUserName and GetUserNameFromCertificate share a prefix but are unrelated types. A
    ''' variable declared As GetUserNameCompletedEventHandler cannot hold a delegate of this type,
    ''' and the compiler reports the mismatch.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUserNameFromCertificateCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserNameFromCertificateCompletedEventArgs)
    
    ''' <summary>
    ''' The six GetUserRolesSharedWith delegates, from Alert to Widget, have the same shape but six
    ''' argument types. A method written for one binds to none of the others unless it drops or
    ''' widens its parameters.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUserRolesSharedWithAlertCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserRolesSharedWithAlertCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUserRolesSharedWithApplicationDocCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserRolesSharedWithApplicationDocCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUserRolesSharedWithDashboardCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserRolesSharedWithDashboardCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUserRolesSharedWithDatasetCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserRolesSharedWithDatasetCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUserRolesSharedWithEditorCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserRolesSharedWithEditorCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUserRolesSharedWithWidgetCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserRolesSharedWithWidgetCompletedEventArgs)
    
    ''' <summary>
    ''' Under relaxed delegate conversion, a method whose e parameter is Object also binds here,
    ''' because Object is wider than the argument type. Inside that method, e must be cast back
    ''' before its members can be read.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUserSecurityTreeViewCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserSecurityTreeViewCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUserStatsCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserStatsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUserTypeByIdCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserTypeByIdCompletedEventArgs)
    
    ''' <summary>
    ''' Each ById and ByName pair, such as GetUserTypeById and GetUserTypeByName, is two delegate
    ''' types. Shared logic belongs in a common method that two thin handlers call, one handler of
    ''' each type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUserTypeByNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserTypeByNameCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUserWorkbookUsageCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserWorkbookUsageCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUsersCompletedEventHandler(ByVal sender As Object, ByVal e As GetUsersCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUsersInRoleCompletedEventHandler(ByVal sender As Object, ByVal e As GetUsersInRoleCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUsersSharedWithOlapReportCompletedEventHandler(ByVal sender As Object, ByVal e As GetUsersSharedWithOlapReportCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetUsersThatHaveProfileOfCompletedEventHandler(ByVal sender As Object, ByVal e As GetUsersThatHaveProfileOfCompletedEventArgs)
    
    ''' <summary>
    ''' With Option Strict Off, Visual Basic can accept a method whose e is a different argument
    ''' type, such as GetWidget's, by inserting a narrowing conversion. That conversion then throws
    ''' InvalidCastException when this event fires. With Option Strict On, the same binding fails to
    ''' compile.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetWidgetByIdCompletedEventHandler(ByVal sender As Object, ByVal e As GetWidgetByIdCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetWidgetCompletedEventHandler(ByVal sender As Object, ByVal e As GetWidgetCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetWidgetDescriptionCompletedEventHandler(ByVal sender As Object, ByVal e As GetWidgetDescriptionCompletedEventArgs)
    
    ''' <summary>
    ''' GetWidgetIdFromPath, GetWidgetPath and GetWidgetName each have their own delegate. Code that
    ''' chains these operations needs one handler of each type, and each handler sees only the e of
    ''' its own operation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetWidgetIdFromPathCompletedEventHandler(ByVal sender As Object, ByVal e As GetWidgetIdFromPathCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetWidgetNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetWidgetNameCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetWidgetOwnerCompletedEventHandler(ByVal sender As Object, ByVal e As GetWidgetOwnerCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetWidgetPathCompletedEventHandler(ByVal sender As Object, ByVal e As GetWidgetPathCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetWidgetRecordCompletedEventHandler(ByVal sender As Object, ByVal e As GetWidgetRecordCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetWidgetShareFieldValueAsStringCompletedEventHandler(ByVal sender As Object, ByVal e As GetWidgetShareFieldValueAsStringCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetWidgetShareRecordCompletedEventHandler(ByVal sender As Object, ByVal e As GetWidgetShareRecordCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetWidgetSharesBySharedWithCompletedEventHandler(ByVal sender As Object, ByVal e As GetWidgetSharesBySharedWithCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetWidgetsCompletedEventHandler(ByVal sender As Object, ByVal e As GetWidgetsCompletedEventArgs)
    
    ''' <summary>
    ''' A handler attached here stays attached after it runs, so it fires again for each later
    ''' completion raised through the same event. When only the first completion matters, the
    ''' handler should detach itself.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetWorldCompletedEventHandler(ByVal sender As Object, ByVal e As GetWorldCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetWorldConnectionObjectCompletedEventHandler(ByVal sender As Object, ByVal e As GetWorldConnectionObjectCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetWorldIDsDesignerHasAccessToCompletedEventHandler(ByVal sender As Object, ByVal e As GetWorldIDsDesignerHasAccessToCompletedEventArgs)
    
    ''' <summary>
    ''' The IDs and Locations operations each come in Designer and User forms, which gives four
    ''' separate delegate types. A handler for the Designer form does not bind to the User form, or
    ''' the reverse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetWorldIDsUserHasAccessToCompletedEventHandler(ByVal sender As Object, ByVal e As GetWorldIDsUserHasAccessToCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetWorldIdFromPathCompletedEventHandler(ByVal sender As Object, ByVal e As GetWorldIdFromPathCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetWorldLocationsDesignerHasAccessToCompletedEventHandler(ByVal sender As Object, ByVal e As GetWorldLocationsDesignerHasAccessToCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetWorldLocationsUserHasAccessToCompletedEventHandler(ByVal sender As Object, ByVal e As GetWorldLocationsUserHasAccessToCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetWorldPathCompletedEventHandler(ByVal sender As Object, ByVal e As GetWorldPathCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetWorldRecordCompletedEventHandler(ByVal sender As Object, ByVal e As GetWorldRecordCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetWorldsInRoleCompletedEventHandler(ByVal sender As Object, ByVal e As GetWorldsInRoleCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetWorldsUserHasAccessToCompletedEventHandler(ByVal sender As Object, ByVal e As GetWorldsUserHasAccessToCompletedEventArgs)
    
    ''' <summary>
    ''' The Insert delegates for plain items and for new-product items are distinct types. A handler
    ''' written for InsertModifiedItem cannot be reused for InsertNewProductModifiedItem without its
    ''' own method or wrapper.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub InsertComparableNewItemCompletedEventHandler(ByVal sender As Object, ByVal e As InsertComparableNewItemCompletedEventArgs)
    
    ''' <summary>
    ''' InsertModifiedItem, InsertModifiedRetailer and InsertModifiedStore differ only in the last
    ''' word of the name, and each has its own argument type. With the matching NewProduct forms and
    ''' the two Comparable forms, the Insert group counts eight delegate types in all.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub InsertModifiedItemCompletedEventHandler(ByVal sender As Object, ByVal e As InsertModifiedItemCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub InsertModifiedRetailerCompletedEventHandler(ByVal sender As Object, ByVal e As InsertModifiedRetailerCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub InsertModifiedStoreCompletedEventHandler(ByVal sender As Object, ByVal e As InsertModifiedStoreCompletedEventArgs)
    
    ''' <summary>
    ''' InsertNewProductComparableItem and InsertComparableNewItem use the same words in a different
    ''' order, yet they remain distinct types whose handlers cannot be swapped.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub InsertNewProductComparableItemCompletedEventHandler(ByVal sender As Object, ByVal e As InsertNewProductComparableItemCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub InsertNewProductModifiedItemCompletedEventHandler(ByVal sender As Object, ByVal e As InsertNewProductModifiedItemCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub InsertNewProductModifiedRetailerCompletedEventHandler(ByVal sender As Object, ByVal e As InsertNewProductModifiedRetailerCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub InsertNewProductModifiedStoreCompletedEventHandler(ByVal sender As Object, ByVal e As InsertNewProductModifiedStoreCompletedEventArgs)
    
    ''' <summary>
    ''' The five Is delegates, from IsApplicationDocShared to IsUserInRole, are Subs like the rest.
    ''' Whatever answer the operation produces can reach the handler only through e, never as a
    ''' return value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub IsApplicationDocSharedCompletedEventHandler(ByVal sender As Object, ByVal e As IsApplicationDocSharedCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub IsNorteNixCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As IsNorteNixCustomerCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub IsUserASysAdminCompletedEventHandler(ByVal sender As Object, ByVal e As IsUserASysAdminCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub IsUserDisabledCompletedEventHandler(ByVal sender As Object, ByVal e As IsUserDisabledCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub IsUserInRoleCompletedEventHandler(ByVal sender As Object, ByVal e As IsUserInRoleCompletedEventArgs)
    
    ''' <summary>
    ''' Enum members have no XmlEnum attribute, so the XML serializer writes and reads each member
    ''' by its declared name. Renaming a member changes the text sent to and expected from the
    ''' service. A name in a response that is not listed here makes deserialization throw; there is
    ''' no fallback. The namespace must stay equal to the one the service's schema gives this type,
    ''' because the serializer names the type with it. Success comes first, so it has value 0. That
    ''' is also what an unassigned variable of this type holds, so a status that was never set reads
    ''' as Success, not Error.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum JobStatisticsRequestStatusTypes
        
        '''<remarks/>
        Success
        
        '''<remarks/>
        [Error]
    End Enum
    
    ''' <summary>
    ''' Same rules as JobStatisticsRequestStatusTypes: the member names travel as text, an unlisted
    ''' name from the service fails deserialization, and an unset value reads as Success.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927")>  _
    Public Enum JobStatusRequestStatusTypes
        
        '''<remarks/>
        Success
        
        '''<remarks/>
        [Error]
    End Enum
    
    ''' <summary>
    ''' Finished comes first, so it is value 0 and the value of any unassigned variable of this
    ''' type. A job status that was never filled in reads as Finished. Members are numbered 0 to 5
    ''' in declaration order. XML uses the names, but binary serialization (the type is
    ''' Serializable) and any stored integer use the numbers. Reordering or inserting a member
    ''' changes the number of every member after it.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927")>  _
    Public Enum JobStatusTypes
        
        '''<remarks/>
        Finished
        
        '''<remarks/>
        Running
        
        '''<remarks/>
        Aborted
        
        '''<remarks/>
        Stopped
        
        '''<remarks/>
        Ready
        
        '''<remarks/>
        NotCompiled
    End Enum
    
    ''' <summary>
    ''' Job is value 0 and therefore the default for an unassigned variable. Only these two names
    ''' are accepted when reading XML, so any other kind sent by the service fails deserialization.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum JobTypes
        
        '''<remarks/>
        Job
        
        '''<remarks/>
        Batch
    End Enum
    
    ''' <summary>
    ''' Same rules as the other request status types: names are what travel, unknown names throw on
    ''' read, and the default value 0 is Success.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927")>  _
    Public Enum LogEventRequestStatusTypes
        
        '''<remarks/>
        Success
        
        '''<remarks/>
        [Error]
    End Enum
    
    ''' <summary>
    ''' Informational comes first, so it is value 0, and an unassigned event type reads as
    ''' Informational. Values follow declaration order: Informational 0, Warning 1, Error 2, Fatal
    ''' 3. XML carries the names, so only code that stores or compares the numbers depends on this
    ''' order.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum LogEventTypes
        
        '''<remarks/>
        Informational
        
        '''<remarks/>
        Warning
        
        '''<remarks/>
        [Error]
        
        '''<remarks/>
        Fatal
    End Enum
    
    ''' <summary>
    ''' Each kind of movable item has its own completion delegate and argument type. Code that
    ''' reacts to moves of several kinds needs one handler per delegate, even when the handling is
    ''' the same.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub MoveApplicationDocCompletedEventHandler(ByVal sender As Object, ByVal e As MoveApplicationDocCompletedEventArgs)
    
    ''' <summary>
    ''' Counting the group gives nine Move delegates, from MoveApplicationDoc to MoveWorld. A class
    ''' that observes every kind of move therefore attaches nine handlers, even if each one forwards
    ''' to the same shared method.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub MoveDashboardCompletedEventHandler(ByVal sender As Object, ByVal e As MoveDashboardCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub MoveDatasetCompletedEventHandler(ByVal sender As Object, ByVal e As MoveDatasetCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub MoveEditorCompletedEventHandler(ByVal sender As Object, ByVal e As MoveEditorCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub MoveOlapReportCompletedEventHandler(ByVal sender As Object, ByVal e As MoveOlapReportCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub MoveQueryCompletedEventHandler(ByVal sender As Object, ByVal e As MoveQueryCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub MoveStaticReportCompletedEventHandler(ByVal sender As Object, ByVal e As MoveStaticReportCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub MoveWidgetCompletedEventHandler(ByVal sender As Object, ByVal e As MoveWidgetCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub MoveWorldCompletedEventHandler(ByVal sender As Object, ByVal e As MoveWorldCompletedEventArgs)
    
    ''' <summary>
    ''' Ping, PingRepository and PingSimple are separate operations with separate argument types. A
    ''' handler for one cannot be attached to the completion event of another.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub PingCompletedEventHandler(ByVal sender As Object, ByVal e As PingCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub PingRepositoryCompletedEventHandler(ByVal sender As Object, ByVal e As PingRepositoryCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub PingSimpleCompletedEventHandler(ByVal sender As Object, ByVal e As PingSimpleCompletedEventArgs)
    
    ''' <summary>
    ''' Handlers for PublishQuery and PurgeQueryGroupLog run synchronously inside the code that
    ''' raises the event. A slow handler delays that code and every handler attached after it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub PublishQueryCompletedEventHandler(ByVal sender As Object, ByVal e As PublishQueryCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub PurgeQueryGroupLogCompletedEventHandler(ByVal sender As Object, ByVal e As PurgeQueryGroupLogCompletedEventArgs)
    
    ''' <summary>
    ''' ReadFromTextFile and the three ReadPerformanceBook delegates for Data, Report and Tab files
    ''' are four separate types. A handler written for one of the three file kinds does not bind to
    ''' the other two.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub ReadFromTextFileCompletedEventHandler(ByVal sender As Object, ByVal e As ReadFromTextFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub ReadPerformanceBookDataFileCompletedEventHandler(ByVal sender As Object, ByVal e As ReadPerformanceBookDataFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub ReadPerformanceBookReportFileCompletedEventHandler(ByVal sender As Object, ByVal e As ReadPerformanceBookReportFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub ReadPerformanceBookTabFileCompletedEventHandler(ByVal sender As Object, ByVal e As ReadPerformanceBookTabFileCompletedEventArgs)
    
    ''' <summary>
    ''' The Remove delegates come in pairs that differ only in direction, such as role-from-user
    ''' against user-from-role. The argument type decides which operation a handler can serve, so
    ''' pick the delegate that matches the call that was started.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub RemoveAllProfilesFromRoleCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveAllProfilesFromRoleCompletedEventArgs)
    
    ''' <summary>
    ''' RemoveAllProfilesFromUser and RemoveAllUserProfiles, two entries below, describe similar
    ''' actions in a different word order and are different types. The same holds for the FromRole
    ''' and RoleProfiles pair just above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub RemoveAllProfilesFromUserCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveAllProfilesFromUserCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub RemoveAllRoleProfilesCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveAllRoleProfilesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub RemoveAllUserProfilesCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveAllUserProfilesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub RemoveFolderCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveFolderCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub RemoveFolderInMSOfficeQueriesCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveFolderInMSOfficeQueriesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub RemoveFolderInOlapReportsCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveFolderInOlapReportsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub RemoveGroupFromAllQueriesCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveGroupFromAllQueriesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub RemovePerformanceBookFromAllProfilesCompletedEventHandler(ByVal sender As Object, ByVal e As RemovePerformanceBookFromAllProfilesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub RemovePerformanceBookFromAllRolesCompletedEventHandler(ByVal sender As Object, ByVal e As RemovePerformanceBookFromAllRolesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub RemovePerformanceBookFromRoleCompletedEventHandler(ByVal sender As Object, ByVal e As RemovePerformanceBookFromRoleCompletedEventArgs)
    
    ''' <summary>
    ''' RemoveProfileFromAllPerformanceBooks and RemoveProfileFromPerformanceBook, its single-book
    ''' form, are distinct types. One method cannot serve both unless it drops or widens its
    ''' parameters.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub RemoveProfileFromAllPerformanceBooksCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveProfileFromAllPerformanceBooksCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub RemoveProfileFromPerformanceBookCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveProfileFromPerformanceBookCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub RemoveQueryFromAllGroupsCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveQueryFromAllGroupsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub RemoveQueryFromAllRolesCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveQueryFromAllRolesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub RemoveQueryFromGroupCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveQueryFromGroupCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub RemoveQueryFromRoleCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveQueryFromRoleCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub RemoveRoleFromAllPerformanceBooksCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveRoleFromAllPerformanceBooksCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub RemoveRoleFromAllQueriesCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveRoleFromAllQueriesCompletedEventArgs)
    
    ''' <summary>
    ''' Attaching a handler on one object does not observe completions raised by another object of
    ''' the same class, because an event that is not declared Shared keeps a separate handler list
    ''' for each instance.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub RemoveRoleFromAllUsersCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveRoleFromAllUsersCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub RemoveRoleFromAllWorldsCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveRoleFromAllWorldsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub RemoveUploadedFileCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveUploadedFileCompletedEventArgs)
    
    ''' <summary>
    ''' References run from the raising object to its handlers. Once the raising object is no longer
    ''' reachable, its delegates no longer keep their target objects alive, even if RemoveHandler
    ''' was never called.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub RemoveUserFromAllRolesCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveUserFromAllRolesCompletedEventArgs)
    
End Namespace
