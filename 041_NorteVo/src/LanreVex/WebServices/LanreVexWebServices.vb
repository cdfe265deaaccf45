' Declares the partial client class LanreVexWebServices, which takes its SOAP transport from
' SoapHttpClientProtocol. For the operation names listed, it adds a private SendOrPostCallback
' field and a public completion event that share a name stem, such as GetUserIdOperationCompleted
' with GetUserIdCompleted. The callback fields have no initializers, so they hold Nothing until
' code in some part of this class assigns them, and only code inside the class can raise the
' events. A caller attaches a handler to the Completed event of the operation it means to start
' before starting it, because a handler added after a raising does not receive that raising.
' Nothing in these declarations orders one operation against another, so any sequence between
' calls is up to the caller. Option Strict Off allows late binding and implicit narrowing
' conversions in this file only, Option Explicit On still requires declared variables, and
' DebuggerStepThrough makes the debugger step over the class's code.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="LanreVexWebServicesSoap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Partial class, so any other declaration of LanreVexWebServices in this namespace merges
        ''' into this one type, and member names must not repeat across the parts. Url, Timeout,
        ''' Credentials and the other transport settings come from SoapHttpClientProtocol, not from
        ''' this class.
        ''' </summary>
        Private AddAddtionalPromotionItemOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Grouped variant has a field apart from the ungrouped promotion-item callback above.
        ''' Both share the SendOrPostCallback type, so the compiler would accept either delegate in
        ''' either field, and swapping them is not caught at build time.
        ''' </summary>
        Private AddAddtionalPromotionItemGroupedOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Like the other callback fields, this is a reference-type field with no initializer, so
        ''' it holds Nothing until code in some part of this class assigns a delegate to it.
        ''' </summary>
        Private FetchComparableItemsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' A SendOrPostCallback is a Sub taking a single Object argument. Whatever a completion
        ''' needs, such as a result or an error, has to travel inside that one state object.
        ''' </summary>
        Private UpdateExistingPromotionNotesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The promotion-notes update and fetch are held in separate fields. The new-product notes
        ''' pair further down has two fields of its own and shares neither delegate with this pair.
        ''' </summary>
        Private FetchPromotionNotesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Retailers, items, stores and main each get a creation callback of their own, so four
        ''' separate delegates stand behind the four CreateNewProduct stems in this run of fields.
        ''' </summary>
        Private CreateNewProductRetailersOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Private scope keeps this field out of reach of derived classes and outside callers. Only
        ''' members of LanreVexWebServices, including those in its other partial declarations, can
        ''' read or replace it.
        ''' </summary>
        Private CreateNewProductItemsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreateNewProductStoresOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Main is the last of the four CreateNewProduct callbacks. Nothing in these field
        ''' declarations orders the four calls, so any sequence a caller needs between them must be
        ''' kept by the caller.
        ''' </summary>
        Private CreateNewProductMainOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Get, GetExisting and Fetch families for new-product retailers are three different
        ''' stems, each with its own field and event. A handler must be attached to the event whose
        ''' stem matches the call that was started.
        ''' </summary>
        Private GetNewProductRetailersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetNewProductItemsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ReplacementItems is a sibling stem of GetNewProductItems, not a parameterised form of
        ''' it. The two names lead to two fields and two events holding separate delegates.
        ''' </summary>
        Private GetNewProductReplacementItemsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetNewProductItemBrandsCategoriesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetNewProductStoresOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Names are used exactly as they stand. The stem GetNewProductStoreStateRegDMA gives this
        ''' field and the event GetNewProductStoreStateRegDMACompleted, so any renaming has to
        ''' change both together to keep the stem pattern.
        ''' </summary>
        Private GetNewProductStoreStateRegDMAOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetSavedNewProducts and GetSavedNewProductGrid, a few lines below, are different stems
        ''' with different delegates. Reading one field never yields the delegate stored in the
        ''' other.
        ''' </summary>
        Private GetSavedNewProductsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' New and Old product stats, grids and reports come in pairs. Each half of a pair
        ''' completes on its own and through its own event.
        ''' </summary>
        Private GetNewProductsStatsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Old half of the stats pair sits next to its New half only by declaration order.
        ''' These fields have no initializers, so reordering them does not change how the class
        ''' runs.
        ''' </summary>
        Private GetOldProductsStatsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Assigning a new delegate to a field like this one replaces the earlier delegate outright
        ''' rather than adding to it, since a plain field holds one reference at a time.
        ''' </summary>
        Private GetSavedNewProductGridOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetNewProductReportOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The reports come as a New and Old pair plus a comparable-item report, giving three
        ''' distinct stems and three delegates. Changing the Old report's callback leaves the New
        ''' report's untouched.
        ''' </summary>
        Private GetOldProductReportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetNewProductComparableItemReportOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Fetch family for new products (retailers, items, stores, details) runs parallel to
        ''' the GetExisting family below it. The two families share no field, so replacing a
        ''' delegate in one leaves its match in the other as it was.
        ''' </summary>
        Private FetchNewProductRetailersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FetchNewProductItemsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FetchNewProductStoresOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FetchNewProductDetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetExisting is a name prefix, not a modifier applied at run time.
        ''' GetExistingNewProductRetailers is simply another stem with its own callback slot.
        ''' </summary>
        Private GetExistingNewProductRetailersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetExistingNewProductStoresOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetExistingNewProductItemsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Replaced items live under GetExistingReplacedProductItems rather than under the
        ''' NewProduct name. A search for fields by the NewProduct prefix would miss this one.
        ''' </summary>
        Private GetExistingReplacedProductItemsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetExistingNewProductDetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The whole-record update and the display-field update of new-product main are separate
        ''' fields. A completion wired only to this one does not cover display-field changes.
        ''' </summary>
        Private UpdateExistingNewProductMainOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Visual Basic compares identifiers without regard to case. A second field spelled with
        ''' different capitals, such as updatedisplayfieldnewproductmainOperationCompleted, would be
        ''' a duplicate declaration rather than a new member.
        ''' </summary>
        Private UpdateDisplayFieldNewProductMainOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertNewProductModifiedRetailerOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Inserting a modified item and updating a replaced item, two lines down, are separate
        ''' stems. Code that cares about both completions deals with two fields, not one.
        ''' </summary>
        Private InsertNewProductModifiedItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateReplacedProductItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertNewProductModifiedStoreOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The three delete operations that follow have separate callbacks and events, so each
        ''' completes on its own. Nothing in this class orders them when they are started together.
        ''' </summary>
        Private DeleteNewProductChildTablesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteNewProductComparableItemsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DeleteNewProduct closes this group. The promotion side has a parallel DeletePromotion
        ''' trio further down with fields of its own, so new-product and promotion deletions never
        ''' share a callback field.
        ''' </summary>
        Private DeleteNewProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' There are four variants, New or Old and grouped or not, and each needs its own callback.
        ''' Adding a fifth variant means adding both a field here and an event below.
        ''' </summary>
        Private AddAddtionalNewProductItemOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This is the Old ungrouped variant. Following the pattern, its event is
        ''' AddAddtionalOldProductItemCompleted, and the hidden field Visual Basic makes for that
        ''' event is AddAddtionalOldProductItemCompletedEvent, a name no other member may take.
        ''' </summary>
        Private AddAddtionalOldProductItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddAddtionalNewProductItemGroupedOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Grouped and Old combine here. A caller that wants both grouped forms to report must
        ''' attach to two events, AddAddtionalNewProductItemGroupedCompleted and
        ''' AddAddtionalOldProductItemGroupedCompleted.
        ''' </summary>
        Private AddAddtionalOldProductItemGroupedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertNewProductComparableItemOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Insert and Fetch for new-product comparable items are two stems. The
        ''' FetchComparableItems field near the top is a further, separate slot, so comparable-item
        ''' callbacks are spread over several unrelated fields.
        ''' </summary>
        Private FetchNewProductComparableItemsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The shipments fetch and its export-grid form are distinct operations. Subscribing to one
        ''' event does not deliver the other's result.
        ''' </summary>
        Private FetchNewProdPromoShipmentsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FetchNewProdPromoShipmentsExportGridOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateExistingNewProductNotesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FetchNewProductNotesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The role links for queries are split by position. The add and remove-one forms,
        ''' AddQueryToRole and RemoveQueryFromRole, are declared much further down than this
        ''' remove-all form, so a search by position will not find the whole set together.
        ''' </summary>
        Private RemoveQueryFromAllRolesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RemoveRoleFromAllQueriesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRolesForQueryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetQueriesInRoleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Set forms come in two directions, SetQueryRoles here and SetRoleForQueries on the next
        ''' line. They are distinct stems, so each direction has its own delegate and its own event.
        ''' </summary>
        Private SetQueryRolesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetRoleForQueriesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The user access lookup for queries has its own field. The IDs form and the designer
        ''' forms beside it each have their own field as well.
        ''' </summary>
        Private GetQueriesUserHasAccessToOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetQueryIDsUserHasAccessToOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetQueryIDsDesignerHasAccessTo and GetQueryLocationsDesignerHasAccessTo, on the next
        ''' line, are separate stems. An IDs handler and a locations handler attach to different
        ''' events.
        ''' </summary>
        Private GetQueryIDsDesignerHasAccessToOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetQueryLocationsDesignerHasAccessToOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Query-to-group links follow the same add, remove, remove-all, list and Set pattern as
        ''' roles, but with their own callbacks. Group changes never complete through a role event.
        ''' </summary>
        Private AddQueryToGroupOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Removing a query from one group and from all groups are separate stems, here and on the
        ''' next line, so the single and bulk removals each need their own delegate.
        ''' </summary>
        Private RemoveQueryFromGroupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RemoveQueryFromAllGroupsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' RemoveGroupFromAllQueries is the group-side bulk removal. It mirrors
        ''' RemoveQueryFromAllGroups just above, but from the other direction and with no shared
        ''' field.
        ''' </summary>
        Private RemoveGroupFromAllQueriesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetQueriesInGroupOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Groups have a Set in one direction, SetGroupForQueries, while roles have both
        ''' SetQueryRoles and SetRoleForQueries. Code written generally over roles and groups cannot
        ''' count on a SetQueryGroups stem here.
        ''' </summary>
        Private SetGroupForQueriesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Performance-book role links repeat the query pattern, including separate User and
        ''' Designer access lookups. Each lookup has its own callback and event.
        ''' </summary>
        Private AddPerformanceBookToRoleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Removing a performance book from a single role is a separate stem from the add on the
        ''' line before. Wiring the add completion does not cover removal.
        ''' </summary>
        Private RemovePerformanceBookFromRoleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RemovePerformanceBookFromAllRolesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RemoveRoleFromAllPerformanceBooksOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRolesForPerformanceBookOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPerformanceBooksUserHasAccessToOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPerformanceBookIDsUserHasAccessToOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The names in this group repeat the query group with PerformanceBook in place of Query,
        ''' so GetQueryIDsDesignerHasAccessTo maps by name to this field. The two are still
        ''' unrelated delegates.
        ''' </summary>
        Private GetPerformanceBookIDsDesignerHasAccessToOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPerformanceBookLocationsDesignerHasAccessToOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPerformanceBooksInRoleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetPerformanceBookRolesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetRoleForPerformanceBooks closes the role-link group for books. Profile links for books
        ''' come much later, with fields such as AddProfileToPerformanceBookOperationCompleted, kept
        ''' apart from these role links.
        ''' </summary>
        Private SetRoleForPerformanceBooksOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Profile operations come in by-Id and by-Name pairs for lookup and existence checks. The
        ''' two members of a pair are different operations with different callbacks.
        ''' </summary>
        Private GetProfilesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetProfiles and GetProfilesView are two stems. A list result and a view result each have
        ''' their own slot, even though both names start with GetProfiles.
        ''' </summary>
        Private GetProfilesViewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProfileByNameOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProfileByIdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreateProfileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateProfileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteProfileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DoesProfileExistByIdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DoesProfileExistByNameOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetProfileId has no ById or ByName suffix, so it is a stem on its own rather than a
        ''' third member of the existence pairs above it.
        ''' </summary>
        Private GetProfileIdOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Profiles attach to both users and roles. The user-side and role-side removals and Set
        ''' forms here are separate operations and need separate handling.
        ''' </summary>
        Private AddUserRoleToProfileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The add and remove of a user or role to a profile use one combined stem each, UserRole,
        ''' while the removals below split into User and Role names. The combined and split stems
        ''' keep separate delegates.
        ''' </summary>
        Private RemoveUserRoleFromProfileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RemoveAllProfilesFromUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RemoveAllProfilesFromRoleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RemoveAllUserProfilesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' RemoveAllRoleProfiles and RemoveAllProfilesFromRole, four lines up, hold the same words
        ''' in a different order. They are still two stems with two fields, so telling them apart
        ''' needs the full name.
        ''' </summary>
        Private RemoveAllRoleProfilesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The profile assignment count table is a different stem from GetRoleAssignmentCountTable
        ''' in the role section. The two share a naming shape but hold different delegates.
        ''' </summary>
        Private GetProfileAssignmentCountTableOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProfilesForUserOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The count and list forms for users and roles in worlds are four distinct operations. A
        ''' handler for a count event does not receive the list result.
        ''' </summary>
        Private GetProfileCountForUserInWorldsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProfilesForUserInWorldsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProfileCountForRoleInWorldsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProfilesForRoleInWorldsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProfilesForRoleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetUsersThatHaveProfileOf and GetRolesThatHaveProfileOf, on the next line, look from the
        ''' profile side. They sit beside GetProfilesForUser and GetProfilesForRole, which look from
        ''' the other side and use different fields.
        ''' </summary>
        Private GetUsersThatHaveProfileOfOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRolesThatHaveProfileOfOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetUsersProfilesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetProfileForUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetProfileForRolesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetRolesProfilesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetSecurityObjectsList is declared inside the profile run, but its name carries no
        ''' Profile word. A search for profile members by name would miss it.
        ''' </summary>
        Private GetSecurityObjectsListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Portal and chart layout files each have a save and a get. A save completing does not
        ''' raise the matching get event.
        ''' </summary>
        Private SavePortalLayoutFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPortalLayoutFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveChartLayoutFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetChartLayoutFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' UpdateOlapWorkbookStatsPostRun and AddStatsLogEntry are separate stems. A post-run stats
        ''' update has a different completion slot from a log-entry addition.
        ''' </summary>
        Private UpdateOlapWorkbookStatsPostRunOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddStatsLogEntryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetStatsEventLogOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' There are three ways to clear the stats log: older-than, by month and year, and all.
        ''' Each completes through its own event, so a caller must subscribe to the one it started.
        ''' </summary>
        Private ClearStatsEventLogOlderThanOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ClearStatsEventLogByMonthYearOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ClearStatsEventLogAllOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Alert operations cover the alert record, its share records and its per-user detail
        ''' records. Each of the three record kinds has its own get, update-field, delete and
        ''' read-as-string set.
        ''' </summary>
        Private GetAlertRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The alert record itself has get, save and delete stems here, and it is saved through
        ''' SaveAlert rather than an update stem. Update-field and read-as-string stems appear for
        ''' the share and user-detail kinds.
        ''' </summary>
        Private SaveAlertOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteAlertRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserRolesSharedWithAlertOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetAllUsersToRunAlertFor and GetUserRolesSharedWithAlert, two lines up, are separate
        ''' stems. The widget and other shared kinds use a GetAllUsersWhoHaveAccessTo shape instead,
        ''' so alert code does not follow that name.
        ''' </summary>
        Private GetAllUsersToRunAlertForOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAlertShareRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteAlertShareRecordsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Update-field for shares follows the pattern Update&lt;Kind&gt;ShareField. For alerts
        ''' that gives UpdateAlertShareField, matching UpdateWidgetShareField and
        ''' UpdateDatasetShareField further down, each with its own delegate.
        ''' </summary>
        Private UpdateAlertShareFieldOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The ...FieldValueAsString operations, here and for the other share and detail kinds, are
        ''' each separate web methods with their own callback.
        ''' </summary>
        Private GetAlertShareFieldValueAsStringOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetAlertSharesForUsers is the bulk share setter for alerts. Its widget sibling is
        ''' SetWidgetSharesForUsers, and replacing one field's delegate does not touch the other.
        ''' </summary>
        Private SetAlertSharesForUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ClearAlertSuppressDate is the one clear-style stem in the alert group. Its field stands
        ''' apart from the share and detail stems around it.
        ''' </summary>
        Private ClearAlertSuppressDateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAlertUserDetailForStartPageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAlertUserDetailForEmailSummaryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAlertUserDetailRecordsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAlertUserDetailRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' CreateAlertUserDetailRecords is plural. The delete side has both a plural
        ''' DeleteAlertUserDetailRecords and a singular DeleteAlertUserDetailRecord, and those two
        ''' are separate slots.
        ''' </summary>
        Private CreateAlertUserDetailRecordsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateAlertUserDetailFieldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteAlertUserDetailRecordsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteAlertUserDetailRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetAlertUserDetailFieldValueAsString closes the alert detail group. Its delegate is kept
        ''' apart from GetAlertShareFieldValueAsString's, even though the names differ only in Share
        ''' versus UserDetail.
        ''' </summary>
        Private GetAlertUserDetailFieldValueAsStringOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetKPISpreadsheetPackage sits between the alert and versioning groups and belongs to
        ''' neither by name. It has its own slot and event.
        ''' </summary>
        Private GetKPISpreadsheetPackageOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The three versioning operations (list, create, rollback) are independent async calls.
        ''' Starting a rollback does not wait for an earlier create to finish.
        ''' </summary>
        Private VersioningGetVersionListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private VersioningCreateNewVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private VersioningRollbackVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The latest-shared-workbooks group has get, add and clean-up stems across these three
        ''' fields. The clean-up slot shares nothing with the add slot.
        ''' </summary>
        Private GetLatestSharedWorkbooksOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddLatestSharedWorkbookOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CleanUpLatestSharesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The portal flash report comes in ByUser and ByGroupUser stems plus a groups list, each a
        ''' field of its own. A group-level handler does not cover the per-user call.
        ''' </summary>
        Private GetPortalFlashReportByUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPortalFlashReportByGroupUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPortalFlashReportGroupsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The promotion create group repeats the new-product create group with Promotion in place
        ''' of NewProduct: retailers, items, stores and main. These four fields are unrelated to the
        ''' CreateNewProduct four at the top.
        ''' </summary>
        Private CreatePromotionRetailersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreatePromotionItemsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreatePromotionStoresOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreatePromotionMainOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPromotionRetailersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPromotionItemsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPromotionItemBrandsCategoriesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPromotionStoresOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPromotionStoreStateRegDMAOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSavedPromotionsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetSavedPromotions and GetSavedPromotionsGrid are different operations with different
        ''' completion events.
        ''' </summary>
        Private GetSavedPromotionsGridOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetPromotionReport is a single stem, while the new-product side splits into
        ''' GetNewProductReport and GetOldProductReport. Promotion code has no New and Old report
        ''' pair among these fields.
        ''' </summary>
        Private GetPromotionReportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetComparableItemReportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FetchPromotionRetailersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FetchPromotionItemsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FetchPromotionStoresOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The promotion side has Fetch and GetExisting forms for retailers, items, stores and
        ''' details, mirroring the new-product side. Its stems omit the NewProduct word, as in
        ''' FetchPromotionDetails.
        ''' </summary>
        Private FetchPromotionDetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetExistingPromotionRetailersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetExistingPromotionStoresOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetExistingPromotionItemsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetExistingPromotionDetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Updating the whole promotion main record and updating one display field of it are two
        ''' stems, as on the new-product side. No delegate is shared between the two sides.
        ''' </summary>
        Private UpdateExistingPromotionMainOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateDisplayFieldPromotionMainOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertModifiedRetailerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertModifiedItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertModifiedStoreOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Promotion deletions use the stems DeletePromotionChildTables,
        ''' DeletePromotionComparableItems and DeletePromotion. None of these fields is the
        ''' new-product field of the same shape.
        ''' </summary>
        Private DeletePromotionChildTablesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeletePromotionComparableItemsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeletePromotionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertComparableNewItemOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Widget delete, move and folder update come before the widget share stems, while
        ''' SaveWidget, GetWidgets and the other widget lookups are declared much later. Widget
        ''' fields are split across two places in this list.
        ''' </summary>
        Private DeleteWidgetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MoveWidgetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateWidgetFolderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetWidgetSharesBySharedWithOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetUserRolesSharedWithWidget follows the pattern GetUserRolesSharedWith&lt;Kind&gt;. The
        ''' same pattern gives GetUserRolesSharedWithDataset, ApplicationDoc, Editor, Dashboard and
        ''' Alert stems here, each a separate slot.
        ''' </summary>
        Private GetUserRolesSharedWithWidgetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAllUsersWhoHaveAccessToWidgetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetWidgetShareRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteWidgetShareRecordsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateWidgetShareFieldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetWidgetShareFieldValueAsStringOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The share operations for each object kind (widget, dataset, application doc, editor,
        ''' dashboard, alert) use the same naming pattern. Each kind still has its own callback, so
        ''' one kind's event never reports another kind's call.
        ''' </summary>
        Private SetWidgetSharesForUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The BlueSky group stems cover save, exists, delete, list, get and copy. CopyBlueSkyGroup
        ''' is the only copy stem among these fields.
        ''' </summary>
        Private SaveBlueSkyGroupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DoesBlueSkyGroupExistOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteBlueSkyGroupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetBlueSkyGroupListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetBlueSkyGroupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CopyBlueSkyGroupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetMetadataDescriptionsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDirectoryTreeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The general folder stems CreateFolder, RemoveFolder and RenameFolder have sys-prefixed
        ''' twins much further down, such as sysCreateFolder. A sys twin is a different field and a
        ''' different event.
        ''' </summary>
        Private CreateFolderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RemoveFolderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RenameFolderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RemoveUploadedFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SaveTempJPG keeps its capitals as written. Visual Basic would treat SaveTempJpg as the
        ''' same name, so no member with that spelling could be added beside it.
        ''' </summary>
        Private SaveTempJPGOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Olap-report and MS Office query folders each have their own tree, create and remove
        ''' operations, separate from the general folder operations above.
        ''' </summary>
        Private GetOlapReportsDirectoryTreeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreateFolderInOlapReportsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RemoveFolderInOlapReportsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetMSOfficeQueriesDirectoryTreeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Create and remove for MS Office query folders are stems of their own. A create here has
        ''' no relation to CreateFolderInOlapReports, whose field is a few lines up.
        ''' </summary>
        Private CreateFolderInMSOfficeQueriesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RemoveFolderInMSOfficeQueriesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Performance books have book-level and report-level operations. Each level has its own
        ''' IdFromPath, read-file and write-file members, so a book call never completes through a
        ''' report event.
        ''' </summary>
        Private GetPerformanceBooksOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreatePerformanceBookOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdatePerformanceBookAttributesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeletePerformanceBookOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPerformanceBookNameOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPerformanceBookIdFromPathOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ReadPerformanceBookTabFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private WritePerformanceBookTabFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPerformanceBookReportsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreatePerformanceBookReportRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdatePerformanceBookReportRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdatePerformanceBookReportAttributesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeletePerformanceBookReportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPerformanceBookReportIdFromPathOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Reading and writing a report file are separate stems. The completion for a write does
        ''' not come through the field used for a read of the same report.
        ''' </summary>
        Private ReadPerformanceBookReportFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private WritePerformanceBookReportFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DoesPerformanceBookReportExist follows the Does&lt;Thing&gt;Exist naming also used for
        ''' users, roles, queries and the stored kinds below. Each such stem is its own slot.
        ''' </summary>
        Private DoesPerformanceBookReportExistOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The data-file read and the profiled XML path, XML and data reads are four distinct
        ''' operations, each with its own callback.
        ''' </summary>
        Private ReadPerformanceBookDataFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProfiledXMLPathOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProfiledXMLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProfiledXMLDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' FilterPerformanceBookData is the only Filter stem in the class. It is set apart from the
        ''' read stems just above it.
        ''' </summary>
        Private FilterPerformanceBookDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddProfileToPerformanceBookOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RemoveProfileFromPerformanceBookOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RemovePerformanceBookFromAllProfilesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RemoveProfileFromAllPerformanceBooksOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProfilesForPerformanceBookOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The profile links for books follow the add, remove, remove-all in both directions, list
        ''' and Set shape of the role links above. Each stem has its own slot.
        ''' </summary>
        Private SetPerformanceBookProfilesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserSecurityTreeViewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserLastLoginsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserStatsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The user stats group has last-logins, stats and workbook-usage stems, which are three
        ''' fields holding independent delegates.
        ''' </summary>
        Private GetUserWorkbookUsageOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ValidateUserSignon and ValidateUserSignonEx are separate operations. A handler on one
        ''' event does not see results from the other.
        ''' </summary>
        Private ValidateUserSignonExOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ValidateUserSignonOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ValidateServerCertificate and GetUserNameFromCertificate are certificate stems separate
        ''' from the signon stems. Certificate completions do not pass through the signon fields.
        ''' </summary>
        Private ValidateServerCertificateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserNameFromCertificateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsUserASysAdminOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserAccessRightsToObjectOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetUsers has no ById or ByName suffix. It is a stem apart from the single-user lookups
        ''' that follow on the next lines.
        ''' </summary>
        Private GetUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' User lookup comes by name and by Id, and the existence check and type lookup come in the
        ''' same pair form. Each variant is its own operation.
        ''' </summary>
        Private GetUserByNameOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetUserCredential sits between the by-name and by-Id lookups but is a stem of its own. A
        ''' handler for that pair does not receive it.
        ''' </summary>
        Private GetUserCredentialOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserByIdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreateUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateUserOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ChangeUserPassword is a separate stem from UpdateUser on the line before. A password
        ''' change has its own completion slot rather than sharing the update's.
        ''' </summary>
        Private ChangeUserPasswordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DoesUserExistByIdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DoesUserExistByNameOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetCleanUserName, GetUserId and GetUserName below are three different stems. The choice
        ''' among them is made by name alone, since their fields give no other hint.
        ''' </summary>
        Private GetCleanUserNameOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserIdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserCanScheduleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserHasControlCenterOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsUserDisabledOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserTypeByNameOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserTypeByIdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserNameOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetUsersSharedWithOlapReport sits in the user group, while the matching role form,
        ''' GetRolesSharedWithOlapReport, sits at the end of the role group. Each has its own field.
        ''' </summary>
        Private GetUsersSharedWithOlapReportOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Role operations mirror the user operations above: lookup by name or Id, create, update,
        ''' delete and existence checks, each with its own callback.
        ''' </summary>
        Private GetRolesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRoleByNameOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRoleByIdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreateRoleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateRoleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteRoleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DoesRoleExistByIdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DoesRoleExistByNameOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetRoleId, like GetUserId and GetProfileId, is a bare Id stem with its own slot,
        ''' separate from the ById lookup.
        ''' </summary>
        Private GetRoleIdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRolesSharedWithOlapReportOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The user-to-role links include add, remove one, remove from all on either side, list on
        ''' either side, and Set on either side. Each is a separate completion path.
        ''' </summary>
        Private AddUserToRoleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' IsUserInRole sits between AddUserToRole and the remove stems but is a stem of its own.
        ''' Its field is independent of both.
        ''' </summary>
        Private IsUserInRoleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRoleAssignmentCountTableOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RemoveUserFromRoleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RemoveUserFromAllRolesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RemoveRoleFromAllUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRolesForUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUsersInRoleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetUsersRolesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetRoleForUsers and SetUsersRoles, two lines up, name the same link from opposite sides.
        ''' Their completion slots are separate, so each needs its own handling.
        ''' </summary>
        Private SetRoleForUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' World-to-role links follow the same pattern as users to roles. The world access lookups
        ''' split into User and Designer forms and into IDs and Locations forms.
        ''' </summary>
        Private AddWorldToRoleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RemoveWorldFromRoleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RemoveWorldFromAllRolesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RemoveRoleFromAllWorldsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRolesForWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetWorldsInRoleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetWorldRolesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetRoleForWorldsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetWorldsUserHasAccessTo is the list form, and the IDs and Locations forms follow it.
        ''' Counting this list form, world access has five HasAccessTo fields.
        ''' </summary>
        Private GetWorldsUserHasAccessToOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetWorldIDsUserHasAccessToOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetWorldIDsDesignerHasAccessToOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetWorldLocationsDesignerHasAccessToOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetWorldLocationsUserHasAccessToOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' AddQueryToRole and RemoveQueryFromRole are declared here in the world run, though the
        ''' rest of the query-role stems are near the top. They are still plain role-link stems with
        ''' their own fields.
        ''' </summary>
        Private AddQueryToRoleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RemoveQueryFromRoleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetQueryPathOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetQueryIdFromPathOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetQueryRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSourceFromQueryOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetQuery follows GetQueryPath, GetQueryIdFromPath, GetQueryRecord and
        ''' GetSourceFromQuery. Each is a distinct stem, so the record, source and full-query
        ''' lookups have separate slots.
        ''' </summary>
        Private GetQueryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DoesQueryExistOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteQueryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetQueriesBasedOnSourceOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' MoveQuery has its own slot. The stored kinds below have their own Move stems too, such
        ''' as MoveDataset and MoveWorld, and none is shared.
        ''' </summary>
        Private MoveQueryOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The NonQuery and Query runs each have plain, ViaConnectString and (for Query) ViaWorld
        ''' forms. Every form is its own operation with its own event.
        ''' </summary>
        Private RunNonQueryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RunNonQueryViaConnectStringOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RunQueryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RunQueryViaConnectStringOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RunQueryViaWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Query and table schema lookups come in plain and ViaWorld forms, each a separate
        ''' operation.
        ''' </summary>
        Private GetQuerySchemaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetQuerySchemaViaWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTableSchemaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTableSchemaViaWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetWorldConnectionObject sits among the schema stems but has its own field. Its result
        ''' does not come through a schema slot.
        ''' </summary>
        Private GetWorldConnectionObjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PublishQueryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UnPublishQueryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPublishedQueriesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetPublishedQueriesForFlex and GetPublishedQueries differ by the ForFlex suffix, which
        ''' makes them two stems with two fields. PublishQuery and UnPublishQuery above are two
        ''' more.
        ''' </summary>
        Private GetPublishedQueriesForFlexOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' RunQueryGroup and RunQueryGroupQueryOnly are separate operations. Their results arrive
        ''' through different events.
        ''' </summary>
        Private RunQueryGroupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RunQueryGroupQueryOnlyOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' RunBlueSkyQuery is a separate stem from RunQuery and RunQueryGroup, so its completion
        ''' has its own field and event.
        ''' </summary>
        Private RunBlueSkyQueryOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The query-group log has add, reset, two get forms and purge, each completing on its own.
        ''' A purge started while an add is still running is not ordered against it by this class.
        ''' </summary>
        Private AddQueryGroupLogEntryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ResetQueryGroupLogStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetQueryGroupLogEntriesForGroupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetQueryGroupLogEntriesForQueryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PurgeQueryGroupLogOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetQueryGroupInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetQueryGroupInfo and GetQueryGroupLogInfo differ only by the word Log. They are
        ''' separate stems with separate fields.
        ''' </summary>
        Private GetQueryGroupLogInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Dataset, application doc, editor, dashboard, world, olap report and static report all
        ''' follow a save, path, IdFromPath, record, get, exists, delete and move pattern. Each kind
        ''' keeps its own callbacks, so events are never shared across kinds.
        ''' </summary>
        Private SaveDatasetOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The dataset stems start a run of save, path, owner, description, IdFromPath, record,
        ''' get, exists, delete and move. Owner and Description are stems the world kind below does
        ''' not have.
        ''' </summary>
        Private GetDatasetPathOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDatasetOwnerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDatasetDescriptionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDatasetIdFromPathOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDatasetRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' RunDatasetQuery is the only Run stem inside the dataset run. It is kept apart from
        ''' RunQuery and the other query runs.
        ''' </summary>
        Private RunDatasetQueryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDatasetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DoesDatasetExistOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteDatasetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MoveDatasetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDatasetSharesBySharedWithOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserRolesSharedWithDatasetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAllUsersWhoHaveAccessToDatasetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDatasetShareRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteDatasetShareRecordsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateDatasetShareFieldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDatasetShareFieldValueAsStringOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetDatasetSharesForUsers closes the dataset share stems. The next line starts the
        ''' application doc run, which repeats the dataset shape with ApplicationDoc in the name.
        ''' </summary>
        Private SetDatasetSharesForUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveApplicationDocOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetApplicationDocPathOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetApplicationDocOwnerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetApplicationDocDescriptionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetApplicationDocIdFromPathOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetApplicationDocRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetApplicationDocOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DoesApplicationDocExistOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteApplicationDocOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MoveApplicationDocOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetApplicationDocSharesBySharedWithOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserRolesSharedWithApplicationDocOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAllUsersWhoHaveAccessToApplicationDocOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetApplicationDocShare and IsApplicationDocShared exist only for application docs among
        ''' the shared kinds here. Code written for other kinds cannot assume they have these
        ''' operations.
        ''' </summary>
        Private SetApplicationDocShareOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsApplicationDocSharedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetApplicationDocShareRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteApplicationDocShareRecordsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateApplicationDocShareFieldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetApplicationDocShareFieldValueAsStringOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetApplicationDocSharesForUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The editor run follows the same shape and adds GetEditorRecords and GetEditorGroupList.
        ''' The dataset and dashboard runs have no stems of those two shapes.
        ''' </summary>
        Private SaveEditorOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetEditorPathOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetEditorOwnerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetEditorDescriptionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetEditorIdFromPathOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetEditorRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetEditorRecords is the plural of GetEditorRecord on the line before, and the two are
        ''' separate stems. Visual Basic tells them apart by the trailing s, not by case.
        ''' </summary>
        Private GetEditorRecordsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetEditorGroupListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetEditorOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DoesEditorExistOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteEditorOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MoveEditorOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetEditorSharesBySharedWithOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserRolesSharedWithEditorOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAllUsersWhoHaveAccessToEditorOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DoesUserHaveAccessToEditor is an access stem found only in the editor run. No other kind
        ''' has a stem of this exact shape among these fields.
        ''' </summary>
        Private DoesUserHaveAccessToEditorOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetEditorShareRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteEditorShareRecordsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateEditorShareFieldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetEditorShareFieldValueAsStringOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Editors have both SetEditorSharesForUsers and SetEditorSharesForUser. The names differ
        ''' only by the final s, but they are different operations with different events.
        ''' </summary>
        Private SetEditorSharesForUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetEditorSharesForUserOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The dashboard run begins here and includes GetDashboards and GetDashboardsCount.
        ''' Dashboards therefore have list stems that the dataset and application doc runs lack.
        ''' </summary>
        Private SaveDashboardOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDashboardsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetDashboards and GetDashboardsCount are separate operations. A count result never
        ''' arrives through the list event.
        ''' </summary>
        Private GetDashboardsCountOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetDashboardPath through MoveDashboard repeat the dataset stems, each with its own
        ''' field.
        ''' </summary>
        Private GetDashboardPathOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDashboardOwnerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDashboardDescriptionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDashboardIdFromPathOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDashboardRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDashboardOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DoesDashboardExistOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteDashboardOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MoveDashboardOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDashboardSharesBySharedWithOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserRolesSharedWithDashboardOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAllUsersWhoHaveAccessToDashboardOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDashboardShareRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteDashboardShareRecordsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateDashboardShareFieldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDashboardShareFieldValueAsStringOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetDashboardSharesForUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The widget stems resume here, after the delete, move, folder and share stems declared
        ''' earlier. SaveWidget and GetWidgets are the first of this second widget run.
        ''' </summary>
        Private SaveWidgetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetWidgetsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetWidgetPathOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetWidgetOwnerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetWidgetDescriptionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetWidgetNameOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetWidgetIdFromPathOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetWidgetRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetWidgetById sits next to GetWidget and GetWidgetRecord. The three are distinct stems,
        ''' and their fields are independent.
        ''' </summary>
        Private GetWidgetByIdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetWidgetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DoesWidgetExistOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The three ping operations (PingSimple, PingRepository, Ping) are distinct calls. Each
        ''' reports through its own event.
        ''' </summary>
        Private PingSimpleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetServerBitness sits among the ping stems but is not one of them. Its own field keeps
        ''' it apart.
        ''' </summary>
        Private GetServerBitnessOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PingRepositoryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PingOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' TestWriteCapability and TestPathIsWritable are separate test stems, each with its own
        ''' field.
        ''' </summary>
        Private TestWriteCapabilityOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TestPathIsWritableOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The line separator and field separator stems, here and on the next line, are two slots.
        ''' GetRunModesPermitted after them is a third, and none of them shares a delegate with
        ''' another.
        ''' </summary>
        Private GetSystemLineSeparatorOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSystemFieldSeparatorOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRunModesPermittedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSystemInformationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetZENTAVIOInformationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Most server settings come as Set and Get pairs, but each half is a separate operation. A
        ''' Set completing does not raise the matching Get event.
        ''' </summary>
        Private SetZENTAVIOInformationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ValidateBasicSettings sits between SetZENTAVIOInformation and the Set stems for homes
        ''' and URLs. It is a stem of its own and not half of any Set and Get pair.
        ''' </summary>
        Private ValidateBasicSettingsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetBlueSkyHomeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetPerformanceBooksHomeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetServerFileTimeoutOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetServerFileTimeout and SetUseCompression are callback slots of this class. They have
        ''' no link to the base class's Timeout property, which is a separate member of
        ''' SoapHttpClientProtocol.
        ''' </summary>
        Private SetUseCompressionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetBlueSkyAnalyticsURLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetBlueSkyAnalyticsViewerURLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetBlueSkyControlCenterURLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetBlueSkyAnalyticsURLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetBlueSkyAnalyticsViewerURLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetBlueSkyControlCenterURLOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' IsNorteNixCustomer is an Is stem in the settings run. Its field is independent of the
        ''' Get and Set stems around it.
        ''' </summary>
        Private IsNorteNixCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAppSettingsParameterOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSystemSettingOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetBlueSkyHomeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetBlueSkyHomesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetConnectionInformationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetUniqueId sits among the settings stems with its own slot. It shares nothing with the
        ''' Id lookups for users or roles.
        ''' </summary>
        Private GetUniqueIdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetAppSettingsParameterOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ReadFromTextFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private WriteToTextFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DoesFileExistOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DoesFolderExistOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' FileUpload closes the general file stems. ReadFromTextFile and WriteToTextFile here are
        ''' separate from the zentavioReadTextFile stem further down.
        ''' </summary>
        Private FileUploadOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Visual Basic ignores case in identifiers. A new member that differs from an existing one
        ''' only in letter case, such as a capitalised form of these sys or zentavio names, would clash
        ''' with it.
        ''' </summary>
        Private sysSendEmailOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' sysGetDirectoryTree is the sys twin of GetDirectoryTree. Its lowercase prefix is part of
        ''' the identifier, so the event is sysGetDirectoryTreeCompleted, not
        ''' GetDirectoryTreeCompleted.
        ''' </summary>
        Private sysGetDirectoryTreeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private sysCreateFolderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private sysRemoveFolderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private sysRenameFolderOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The schedule lookups come in plain and Ex forms. Each form has its own callback, so Ex
        ''' results never complete through the plain event.
        ''' </summary>
        Private zentavioGetScheduledOlapWorkingPathOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' zentavioGetScheduledOlapWorkingPath, on the line before, and this server-path stem are
        ''' two path lookups with separate fields. A handler for one path does not cover the other.
        ''' </summary>
        Private zentavioGetZENTAVIOServerPathOperationCompleted As System.Threading.SendOrPostCallback
        
        Private zentavioGetScheduleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private zentavioGetScheduleExOperationCompleted As System.Threading.SendOrPostCallback
        
        Private zentavioIsScheduledOperationCompleted As System.Threading.SendOrPostCallback
        
        Private zentavioIsScheduledExOperationCompleted As System.Threading.SendOrPostCallback
        
        Private zentavioClearScheduleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private zentavioSaveScheduleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' zentavioGetJobQueueDataTable and the job stems that follow, CompileDatasetJob and
        ''' StopJobInFile, are separate slots. Stopping a job has a completion path apart from
        ''' compiling one.
        ''' </summary>
        Private zentavioGetJobQueueDataTableOperationCompleted As System.Threading.SendOrPostCallback
        
        Private zentavioCompileDatasetJobOperationCompleted As System.Threading.SendOrPostCallback
        
        Private zentavioStopJobInFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The last-write date comes back either as a formatted string or as a date, through two
        ''' separate operations with separate events.
        ''' </summary>
        Private zentavioGetFileLastWriteDateAsFormattedStringOperationCompleted As System.Threading.SendOrPostCallback
        
        Private zentavioGetFileLastWriteDateAsDateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private zentavioDoesFileExistOperationCompleted As System.Threading.SendOrPostCallback
        
        Private zentavioDownloadCompressedFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private zentavioGetJobLogEventsInFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The three InFile job stems, for log events, statistics and status, hold separate
        ''' delegates. Polling status and reading statistics use two different events.
        ''' </summary>
        Private zentavioGetJobStatisticsInFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private zentavioGetJobStatusInFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private zentavioCleanupReportCacheOperationCompleted As System.Threading.SendOrPostCallback
        
        Private zentavioRunProgramAndNoWaitOperationCompleted As System.Threading.SendOrPostCallback
        
        Private zentavioGetBlueSkyEmailAlertConfigDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Get and Save for the email alert config data are separate zentavio stems.
        ''' zentavioSendAlertEmail and sysSendEmail are two more send stems, each with its own
        ''' field.
        ''' </summary>
        Private zentavioSaveBlueSkyEmailAlertConfigDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private zentavioSendAlertEmailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private zentavioReadTextFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Set and Get stems for the ZENTAVIO BlueSky web service URL carry no zentavio prefix.
        ''' Their events are therefore SetZENTAVIOBlueSkyWebServiceURLCompleted and
        ''' GetZENTAVIOBlueSkyWebServiceURLCompleted.
        ''' </summary>
        Private SetZENTAVIOBlueSkyWebServiceURLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetZENTAVIOBlueSkyWebServiceURLOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The world run repeats the stored-kind shape without Owner, Description or share stems.
        ''' </summary>
        Private SaveWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetWorldPathOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetWorldRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetWorldIdFromPathOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DoesWorldExistOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MoveWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The olap report run adds PathById, NameById, OwnerInfo and UpdateOlapReportOwner to the
        ''' usual stems. UpdateOlapReportOwner is the only owner-update stem in the class.
        ''' </summary>
        Private SaveOlapReportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetOlapReportPathByIdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetOlapReportNameByIdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetOlapReportOwnerInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetOlapReportRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetOlapReportIdFromPathOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateOlapReportOwnerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetOlapReportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DoesOlapReportExistOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteOlapReportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MoveOlapReportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetOlapReportSharesBySharedWithOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetOlapReportSharesByOwnerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetOlapReportSharedWithUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetShareForUsers carries no kind in its name, yet it sits in the olap report run. The
        ''' static report run uses SetStaticReportShareForUsers instead.
        ''' </summary>
        Private SetShareForUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreateNewOlapReportShareRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteOlapReportShareRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteOlapReportShareRecordsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Static reports repeat the olap report shape with fewer stems: there are no NameById,
        ''' OwnerInfo or owner-update forms.
        ''' </summary>
        Private SaveStaticReportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetStaticReportPathByIdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetStaticReportRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetStaticReportIdFromPathOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetStaticReportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DoesStaticReportExistOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteStaticReportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MoveStaticReportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetStaticReportSharesBySharedWithOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetStaticReportSharesByOwnerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetStaticReportSharedWithUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetStaticReportShareForUsers is the static counterpart of SetShareForUsers, and the two
        ''' have separate fields.
        ''' </summary>
        Private SetStaticReportShareForUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreateNewStaticReportShareRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteStaticReportShareRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DeleteStaticReportShareRecords, plural, is the last callback field. It is a separate
        ''' stem from DeleteStaticReportShareRecord on the line before, differing only by the
        ''' trailing s.
        ''' </summary>
        Private DeleteStaticReportShareRecordsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Private field that starts as False. It is separate storage from the base class's
        ''' UseDefaultCredentials property, so reading it shows only what this class recorded, not
        ''' the base setting.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Each event pairs with the callback field of the same stem above, and each name ends in
        ''' Completed with a handler type ending in CompletedEventHandler. Adding an operation needs
        ''' all three to keep the pattern.
        ''' </summary>
        Public Event AddAddtionalPromotionItemCompleted As AddAddtionalPromotionItemCompletedEventHandler
        
        ''' <summary>
        ''' Declaring this event makes Visual Basic add a hidden private field,
        ''' AddAddtionalPromotionItemGroupedCompletedEvent, to hold the handler list. No other
        ''' member of the class, in any partial part, may use that name.
        ''' </summary>
        Public Event AddAddtionalPromotionItemGroupedCompleted As AddAddtionalPromotionItemGroupedCompletedEventHandler
        
        ''' <summary>
        ''' RaiseEvent on an event with no handlers attached does nothing. Code raising
        ''' FetchComparableItemsCompleted does not have to check for subscribers first.
        ''' </summary>
        Public Event FetchComparableItemsCompleted As FetchComparableItemsCompletedEventHandler
        
        ''' <summary>
        ''' Handlers attached with AddHandler run in the order they were added, one after another on
        ''' the raising thread. If one throws, the handlers after it do not run for that raising.
        ''' </summary>
        Public Event UpdateExistingPromotionNotesCompleted As UpdateExistingPromotionNotesCompletedEventHandler
        
        ''' <summary>
        ''' Adding the same handler twice makes it run twice per raising, and one RemoveHandler
        ''' takes away only one of the copies.
        ''' </summary>
        Public Event FetchPromotionNotesCompleted As FetchPromotionNotesCompletedEventHandler
        
        Public Event CreateNewProductRetailersCompleted As CreateNewProductRetailersCompletedEventHandler
        
        Public Event CreateNewProductItemsCompleted As CreateNewProductItemsCompletedEventHandler
        
        Public Event CreateNewProductStoresCompleted As CreateNewProductStoresCompletedEventHandler
        
        ''' <summary>
        ''' This is a Public event on a class type, so a form or another class can declare a
        ''' WithEvents variable of type LanreVexWebServices and attach to
        ''' CreateNewProductMainCompleted with a Handles clause.
        ''' </summary>
        Public Event CreateNewProductMainCompleted As CreateNewProductMainCompletedEventHandler
        
        Public Event GetNewProductRetailersCompleted As GetNewProductRetailersCompletedEventHandler
        
        Public Event GetNewProductItemsCompleted As GetNewProductItemsCompletedEventHandler
        
        Public Event GetNewProductReplacementItemsCompleted As GetNewProductReplacementItemsCompletedEventHandler
        
        Public Event GetNewProductItemBrandsCategoriesCompleted As GetNewProductItemBrandsCategoriesCompletedEventHandler
        
        Public Event GetNewProductStoresCompleted As GetNewProductStoresCompletedEventHandler
        
        Public Event GetNewProductStoreStateRegDMACompleted As GetNewProductStoreStateRegDMACompletedEventHandler
        
        Public Event GetSavedNewProductsCompleted As GetSavedNewProductsCompletedEventHandler
        
        ''' <summary>
        ''' Relaxed delegate conversion in Visual Basic lets a Handles or AddHandler target omit
        ''' every parameter of the handler type. A handler for GetNewProductsStatsCompleted that
        ''' ignores its arguments can have an empty parameter list.
        ''' </summary>
        Public Event GetNewProductsStatsCompleted As GetNewProductsStatsCompletedEventHandler
        
        Public Event GetOldProductsStatsCompleted As GetOldProductsStatsCompletedEventHandler
        
        Public Event GetSavedNewProductGridCompleted As GetSavedNewProductGridCompletedEventHandler
        
        Public Event GetNewProductReportCompleted As GetNewProductReportCompletedEventHandler
        
        Public Event GetOldProductReportCompleted As GetOldProductReportCompletedEventHandler
        
        Public Event GetNewProductComparableItemReportCompleted As GetNewProductComparableItemReportCompletedEventHandler
        
        Public Event FetchNewProductRetailersCompleted As FetchNewProductRetailersCompletedEventHandler
        
        Public Event FetchNewProductItemsCompleted As FetchNewProductItemsCompletedEventHandler
        
        Public Event FetchNewProductStoresCompleted As FetchNewProductStoresCompletedEventHandler
        
        Public Event FetchNewProductDetailsCompleted As FetchNewProductDetailsCompletedEventHandler
        
        Public Event GetExistingNewProductRetailersCompleted As GetExistingNewProductRetailersCompletedEventHandler
        
        Public Event GetExistingNewProductStoresCompleted As GetExistingNewProductStoresCompletedEventHandler
        
        Public Event GetExistingNewProductItemsCompleted As GetExistingNewProductItemsCompletedEventHandler
        
        Public Event GetExistingReplacedProductItemsCompleted As GetExistingReplacedProductItemsCompletedEventHandler
        
        ''' <summary>
        ''' The event keeps a strong reference to each subscriber's delegate target. A subscriber
        ''' stays reachable through this client until it calls RemoveHandler or the client itself is
        ''' no longer reachable.
        ''' </summary>
        Public Event GetExistingNewProductDetailsCompleted As GetExistingNewProductDetailsCompletedEventHandler
        
        Public Event UpdateExistingNewProductMainCompleted As UpdateExistingNewProductMainCompletedEventHandler
        
        Public Event UpdateDisplayFieldNewProductMainCompleted As UpdateDisplayFieldNewProductMainCompletedEventHandler
        
        Public Event InsertNewProductModifiedRetailerCompleted As InsertNewProductModifiedRetailerCompletedEventHandler
        
        Public Event InsertNewProductModifiedItemCompleted As InsertNewProductModifiedItemCompletedEventHandler
        
        Public Event UpdateReplacedProductItemCompleted As UpdateReplacedProductItemCompletedEventHandler
        
        Public Event InsertNewProductModifiedStoreCompleted As InsertNewProductModifiedStoreCompletedEventHandler
        
        Public Event DeleteNewProductChildTablesCompleted As DeleteNewProductChildTablesCompletedEventHandler
        
        Public Event DeleteNewProductComparableItemsCompleted As DeleteNewProductComparableItemsCompletedEventHandler
        
        ''' <summary>
        ''' Event names drop the word Operation that the callback fields carry. The field
        ''' DeleteNewProductOperationCompleted pairs with this event, DeleteNewProductCompleted.
        ''' </summary>
        Public Event DeleteNewProductCompleted As DeleteNewProductCompletedEventHandler
        
        Public Event AddAddtionalNewProductItemCompleted As AddAddtionalNewProductItemCompletedEventHandler
        
        Public Event AddAddtionalOldProductItemCompleted As AddAddtionalOldProductItemCompletedEventHandler
        
        Public Event AddAddtionalNewProductItemGroupedCompleted As AddAddtionalNewProductItemGroupedCompletedEventHandler
        
        Public Event AddAddtionalOldProductItemGroupedCompleted As AddAddtionalOldProductItemGroupedCompletedEventHandler
        
        Public Event InsertNewProductComparableItemCompleted As InsertNewProductComparableItemCompletedEventHandler
        
        Public Event FetchNewProductComparableItemsCompleted As FetchNewProductComparableItemsCompletedEventHandler
        
        Public Event FetchNewProdPromoShipmentsCompleted As FetchNewProdPromoShipmentsCompletedEventHandler
        
        Public Event FetchNewProdPromoShipmentsExportGridCompleted As FetchNewProdPromoShipmentsExportGridCompletedEventHandler
        
        Public Event UpdateExistingNewProductNotesCompleted As UpdateExistingNewProductNotesCompletedEventHandler
        
        Public Event FetchNewProductNotesCompleted As FetchNewProductNotesCompletedEventHandler
        
        ''' <summary>
        ''' Only code inside LanreVexWebServices can raise RemoveQueryFromAllRolesCompleted. An
        ''' outside caller can attach or detach handlers but cannot fire the event.
        ''' </summary>
        Public Event RemoveQueryFromAllRolesCompleted As RemoveQueryFromAllRolesCompletedEventHandler
        
        Public Event RemoveRoleFromAllQueriesCompleted As RemoveRoleFromAllQueriesCompletedEventHandler
        
        Public Event GetRolesForQueryCompleted As GetRolesForQueryCompletedEventHandler
        
        Public Event GetQueriesInRoleCompleted As GetQueriesInRoleCompletedEventHandler
        
        Public Event SetQueryRolesCompleted As SetQueryRolesCompletedEventHandler
        
        Public Event SetRoleForQueriesCompleted As SetRoleForQueriesCompletedEventHandler
        
        Public Event GetQueriesUserHasAccessToCompleted As GetQueriesUserHasAccessToCompletedEventHandler
        
        Public Event GetQueryIDsUserHasAccessToCompleted As GetQueryIDsUserHasAccessToCompletedEventHandler
        
        Public Event GetQueryIDsDesignerHasAccessToCompleted As GetQueryIDsDesignerHasAccessToCompletedEventHandler
        
        Public Event GetQueryLocationsDesignerHasAccessToCompleted As GetQueryLocationsDesignerHasAccessToCompletedEventHandler
        
        ''' <summary>
        ''' Group-link events have the same shape as role-link events but their own handler types. A
        ''' method written for a role event can be attached here only if its signature also fits
        ''' AddQueryToGroupCompletedEventHandler.
        ''' </summary>
        Public Event AddQueryToGroupCompleted As AddQueryToGroupCompletedEventHandler
        
        Public Event RemoveQueryFromGroupCompleted As RemoveQueryFromGroupCompletedEventHandler
        
        Public Event RemoveQueryFromAllGroupsCompleted As RemoveQueryFromAllGroupsCompletedEventHandler
        
        Public Event RemoveGroupFromAllQueriesCompleted As RemoveGroupFromAllQueriesCompletedEventHandler
        
        Public Event GetQueriesInGroupCompleted As GetQueriesInGroupCompletedEventHandler
        
        Public Event SetGroupForQueriesCompleted As SetGroupForQueriesCompletedEventHandler
        
        ''' <summary>
        ''' Option Strict Off applies to this file alone. Handler code written in other files is
        ''' checked under those files' own Option Strict setting when it attaches to
        ''' AddPerformanceBookToRoleCompleted.
        ''' </summary>
        Public Event AddPerformanceBookToRoleCompleted As AddPerformanceBookToRoleCompletedEventHandler
        
        Public Event RemovePerformanceBookFromRoleCompleted As RemovePerformanceBookFromRoleCompletedEventHandler
        
        Public Event RemovePerformanceBookFromAllRolesCompleted As RemovePerformanceBookFromAllRolesCompletedEventHandler
        
        Public Event RemoveRoleFromAllPerformanceBooksCompleted As RemoveRoleFromAllPerformanceBooksCompletedEventHandler
        
        Public Event GetRolesForPerformanceBookCompleted As GetRolesForPerformanceBookCompletedEventHandler
        
        Public Event GetPerformanceBooksUserHasAccessToCompleted As GetPerformanceBooksUserHasAccessToCompletedEventHandler
        
        Public Event GetPerformanceBookIDsUserHasAccessToCompleted As GetPerformanceBookIDsUserHasAccessToCompletedEventHandler
        
        Public Event GetPerformanceBookIDsDesignerHasAccessToCompleted As GetPerformanceBookIDsDesignerHasAccessToCompletedEventHandler
        
        Public Event GetPerformanceBookLocationsDesignerHasAccessToCompleted As GetPerformanceBookLocationsDesignerHasAccessToCompletedEventHandler
        
        Public Event GetPerformanceBooksInRoleCompleted As GetPerformanceBooksInRoleCompletedEventHandler
        
        Public Event SetPerformanceBookRolesCompleted As SetPerformanceBookRolesCompletedEventHandler
        
        Public Event SetRoleForPerformanceBooksCompleted As SetRoleForPerformanceBooksCompletedEventHandler
        
        ''' <summary>
        ''' Any number of handlers can be attached to GetProfilesCompleted, and one raising calls
        ''' them all with the same argument values. If one handler changes a mutable argument
        ''' object, the handlers after it see the change.
        ''' </summary>
        Public Event GetProfilesCompleted As GetProfilesCompletedEventHandler
        
        Public Event GetProfilesViewCompleted As GetProfilesViewCompletedEventHandler
        
        Public Event GetProfileByNameCompleted As GetProfileByNameCompletedEventHandler
        
        Public Event GetProfileByIdCompleted As GetProfileByIdCompletedEventHandler
        
        Public Event CreateProfileCompleted As CreateProfileCompletedEventHandler
        
        Public Event UpdateProfileCompleted As UpdateProfileCompletedEventHandler
        
        Public Event DeleteProfileCompleted As DeleteProfileCompletedEventHandler
        
        Public Event DoesProfileExistByIdCompleted As DoesProfileExistByIdCompletedEventHandler
        
        Public Event DoesProfileExistByNameCompleted As DoesProfileExistByNameCompletedEventHandler
        
        Public Event GetProfileIdCompleted As GetProfileIdCompletedEventHandler
        
        ''' <summary>
        ''' An event name cannot be called like a method, as in AddUserRoleToProfileCompleted(...).
        ''' The event is reached only through AddHandler, RemoveHandler, Handles and, inside the
        ''' class, RaiseEvent.
        ''' </summary>
        Public Event AddUserRoleToProfileCompleted As AddUserRoleToProfileCompletedEventHandler
        
        Public Event RemoveUserRoleFromProfileCompleted As RemoveUserRoleFromProfileCompletedEventHandler
        
        Public Event RemoveAllProfilesFromUserCompleted As RemoveAllProfilesFromUserCompletedEventHandler
        
        Public Event RemoveAllProfilesFromRoleCompleted As RemoveAllProfilesFromRoleCompletedEventHandler
        
        Public Event RemoveAllUserProfilesCompleted As RemoveAllUserProfilesCompletedEventHandler
        
        Public Event RemoveAllRoleProfilesCompleted As RemoveAllRoleProfilesCompletedEventHandler
        
        Public Event GetProfileAssignmentCountTableCompleted As GetProfileAssignmentCountTableCompletedEventHandler
        
        Public Event GetProfilesForUserCompleted As GetProfilesForUserCompletedEventHandler
        
        Public Event GetProfileCountForUserInWorldsCompleted As GetProfileCountForUserInWorldsCompletedEventHandler
        
        Public Event GetProfilesForUserInWorldsCompleted As GetProfilesForUserInWorldsCompletedEventHandler
        
        Public Event GetProfileCountForRoleInWorldsCompleted As GetProfileCountForRoleInWorldsCompletedEventHandler
        
        Public Event GetProfilesForRoleInWorldsCompleted As GetProfilesForRoleInWorldsCompletedEventHandler
        
        Public Event GetProfilesForRoleCompleted As GetProfilesForRoleCompletedEventHandler
        
        Public Event GetUsersThatHaveProfileOfCompleted As GetUsersThatHaveProfileOfCompletedEventHandler
        
        Public Event GetRolesThatHaveProfileOfCompleted As GetRolesThatHaveProfileOfCompletedEventHandler
        
        Public Event SetUsersProfilesCompleted As SetUsersProfilesCompletedEventHandler
        
        Public Event SetProfileForUsersCompleted As SetProfileForUsersCompletedEventHandler
        
        Public Event SetProfileForRolesCompleted As SetProfileForRolesCompletedEventHandler
        
        Public Event SetRolesProfilesCompleted As SetRolesProfilesCompletedEventHandler
        
        ''' <summary>
        ''' GetSecurityObjectsListCompleted is declared among the profile events, matching where its
        ''' field sits. Event order in the class has no effect on when or how events are raised.
        ''' </summary>
        Public Event GetSecurityObjectsListCompleted As GetSecurityObjectsListCompletedEventHandler
        
        Public Event SavePortalLayoutFileCompleted As SavePortalLayoutFileCompletedEventHandler
        
        Public Event GetPortalLayoutFileCompleted As GetPortalLayoutFileCompletedEventHandler
        
        Public Event SaveChartLayoutFileCompleted As SaveChartLayoutFileCompletedEventHandler
        
        Public Event GetChartLayoutFileCompleted As GetChartLayoutFileCompletedEventHandler
        
        Public Event UpdateOlapWorkbookStatsPostRunCompleted As UpdateOlapWorkbookStatsPostRunCompletedEventHandler
        
        Public Event AddStatsLogEntryCompleted As AddStatsLogEntryCompletedEventHandler
        
        Public Event GetStatsEventLogCompleted As GetStatsEventLogCompletedEventHandler
        
        Public Event ClearStatsEventLogOlderThanCompleted As ClearStatsEventLogOlderThanCompletedEventHandler
        
        Public Event ClearStatsEventLogByMonthYearCompleted As ClearStatsEventLogByMonthYearCompletedEventHandler
        
        Public Event ClearStatsEventLogAllCompleted As ClearStatsEventLogAllCompletedEventHandler
        
        ''' <summary>
        ''' Alert events follow the field order: record stems first, then share stems, then
        ''' user-detail stems. This grouping is by position only.
        ''' </summary>
        Public Event GetAlertRecordCompleted As GetAlertRecordCompletedEventHandler
        
        Public Event SaveAlertCompleted As SaveAlertCompletedEventHandler
        
        Public Event DeleteAlertRecordCompleted As DeleteAlertRecordCompletedEventHandler
        
        Public Event GetUserRolesSharedWithAlertCompleted As GetUserRolesSharedWithAlertCompletedEventHandler
        
        Public Event GetAllUsersToRunAlertForCompleted As GetAllUsersToRunAlertForCompletedEventHandler
        
        Public Event GetAlertShareRecordCompleted As GetAlertShareRecordCompletedEventHandler
        
        Public Event DeleteAlertShareRecordsCompleted As DeleteAlertShareRecordsCompletedEventHandler
        
        Public Event UpdateAlertShareFieldCompleted As UpdateAlertShareFieldCompletedEventHandler
        
        Public Event GetAlertShareFieldValueAsStringCompleted As GetAlertShareFieldValueAsStringCompletedEventHandler
        
        ''' <summary>
        ''' SetAlertSharesForUsersCompleted and SetWidgetSharesForUsersCompleted are distinct
        ''' events. One handler meant for both needs two AddHandler statements, and its signature
        ''' must fit both handler types.
        ''' </summary>
        Public Event SetAlertSharesForUsersCompleted As SetAlertSharesForUsersCompletedEventHandler
        
        Public Event ClearAlertSuppressDateCompleted As ClearAlertSuppressDateCompletedEventHandler
        
        Public Event GetAlertUserDetailForStartPageCompleted As GetAlertUserDetailForStartPageCompletedEventHandler
        
        Public Event GetAlertUserDetailForEmailSummaryCompleted As GetAlertUserDetailForEmailSummaryCompletedEventHandler
        
        Public Event GetAlertUserDetailRecordsCompleted As GetAlertUserDetailRecordsCompletedEventHandler
        
        Public Event GetAlertUserDetailRecordCompleted As GetAlertUserDetailRecordCompletedEventHandler
        
        Public Event CreateAlertUserDetailRecordsCompleted As CreateAlertUserDetailRecordsCompletedEventHandler
        
        Public Event UpdateAlertUserDetailFieldCompleted As UpdateAlertUserDetailFieldCompletedEventHandler
        
        Public Event DeleteAlertUserDetailRecordsCompleted As DeleteAlertUserDetailRecordsCompletedEventHandler
        
        Public Event DeleteAlertUserDetailRecordCompleted As DeleteAlertUserDetailRecordCompletedEventHandler
        
        Public Event GetAlertUserDetailFieldValueAsStringCompleted As GetAlertUserDetailFieldValueAsStringCompletedEventHandler
        
        Public Event GetKPISpreadsheetPackageCompleted As GetKPISpreadsheetPackageCompletedEventHandler
        
        ''' <summary>
        ''' The three version events all begin with Versioning, which helps find them together. The
        ''' shared prefix does not group them in the language.
        ''' </summary>
        Public Event VersioningGetVersionListCompleted As VersioningGetVersionListCompletedEventHandler
        
        Public Event VersioningCreateNewVersionCompleted As VersioningCreateNewVersionCompletedEventHandler
        
        Public Event VersioningRollbackVersionCompleted As VersioningRollbackVersionCompletedEventHandler
        
        Public Event GetLatestSharedWorkbooksCompleted As GetLatestSharedWorkbooksCompletedEventHandler
        
        Public Event AddLatestSharedWorkbookCompleted As AddLatestSharedWorkbookCompletedEventHandler
        
        Public Event CleanUpLatestSharesCompleted As CleanUpLatestSharesCompletedEventHandler
        
        Public Event GetPortalFlashReportByUserCompleted As GetPortalFlashReportByUserCompletedEventHandler
        
        Public Event GetPortalFlashReportByGroupUserCompleted As GetPortalFlashReportByGroupUserCompletedEventHandler
        
        Public Event GetPortalFlashReportGroupsCompleted As GetPortalFlashReportGroupsCompletedEventHandler
        
        ''' <summary>
        ''' Promotion create events mirror the new-product create events near the top. Attaching to
        ''' CreatePromotionRetailersCompleted does not attach to CreateNewProductRetailersCompleted.
        ''' </summary>
        Public Event CreatePromotionRetailersCompleted As CreatePromotionRetailersCompletedEventHandler
        
        Public Event CreatePromotionItemsCompleted As CreatePromotionItemsCompletedEventHandler
        
        Public Event CreatePromotionStoresCompleted As CreatePromotionStoresCompletedEventHandler
        
        Public Event CreatePromotionMainCompleted As CreatePromotionMainCompletedEventHandler
        
        Public Event GetPromotionRetailersCompleted As GetPromotionRetailersCompletedEventHandler
        
        Public Event GetPromotionItemsCompleted As GetPromotionItemsCompletedEventHandler
        
        Public Event GetPromotionItemBrandsCategoriesCompleted As GetPromotionItemBrandsCategoriesCompletedEventHandler
        
        Public Event GetPromotionStoresCompleted As GetPromotionStoresCompletedEventHandler
        
        Public Event GetPromotionStoreStateRegDMACompleted As GetPromotionStoreStateRegDMACompletedEventHandler
        
        Public Event GetSavedPromotionsCompleted As GetSavedPromotionsCompletedEventHandler
        
        Public Event GetSavedPromotionsGridCompleted As GetSavedPromotionsGridCompletedEventHandler
        
        Public Event GetPromotionReportCompleted As GetPromotionReportCompletedEventHandler
        
        Public Event GetComparableItemReportCompleted As GetComparableItemReportCompletedEventHandler
        
        Public Event FetchPromotionRetailersCompleted As FetchPromotionRetailersCompletedEventHandler
        
        Public Event FetchPromotionItemsCompleted As FetchPromotionItemsCompletedEventHandler
        
        Public Event FetchPromotionStoresCompleted As FetchPromotionStoresCompletedEventHandler
        
        Public Event FetchPromotionDetailsCompleted As FetchPromotionDetailsCompletedEventHandler
        
        Public Event GetExistingPromotionRetailersCompleted As GetExistingPromotionRetailersCompletedEventHandler
        
        Public Event GetExistingPromotionStoresCompleted As GetExistingPromotionStoresCompletedEventHandler
        
        Public Event GetExistingPromotionItemsCompleted As GetExistingPromotionItemsCompletedEventHandler
        
        Public Event GetExistingPromotionDetailsCompleted As GetExistingPromotionDetailsCompletedEventHandler
        
        Public Event UpdateExistingPromotionMainCompleted As UpdateExistingPromotionMainCompletedEventHandler
        
        Public Event UpdateDisplayFieldPromotionMainCompleted As UpdateDisplayFieldPromotionMainCompletedEventHandler
        
        Public Event InsertModifiedRetailerCompleted As InsertModifiedRetailerCompletedEventHandler
        
        Public Event InsertModifiedItemCompleted As InsertModifiedItemCompletedEventHandler
        
        Public Event InsertModifiedStoreCompleted As InsertModifiedStoreCompletedEventHandler
        
        Public Event DeletePromotionChildTablesCompleted As DeletePromotionChildTablesCompletedEventHandler
        
        Public Event DeletePromotionComparableItemsCompleted As DeletePromotionComparableItemsCompletedEventHandler
        
        ''' <summary>
        ''' DeletePromotionCompleted and DeleteNewProductCompleted are distinct events. Code that
        ''' deletes both kinds of record and wants both completions must listen on both.
        ''' </summary>
        Public Event DeletePromotionCompleted As DeletePromotionCompletedEventHandler
        
        Public Event InsertComparableNewItemCompleted As InsertComparableNewItemCompletedEventHandler
        
        ''' <summary>
        ''' DeleteWidgetCompleted opens a widget event run that stops at
        ''' SetWidgetSharesForUsersCompleted and resumes at SaveWidgetCompleted much later. A search
        ''' by position alone misses half the widget events.
        ''' </summary>
        Public Event DeleteWidgetCompleted As DeleteWidgetCompletedEventHandler
        
        Public Event MoveWidgetCompleted As MoveWidgetCompletedEventHandler
        
        Public Event UpdateWidgetFolderCompleted As UpdateWidgetFolderCompletedEventHandler
        
        Public Event GetWidgetSharesBySharedWithCompleted As GetWidgetSharesBySharedWithCompletedEventHandler
        
        Public Event GetUserRolesSharedWithWidgetCompleted As GetUserRolesSharedWithWidgetCompletedEventHandler
        
        Public Event GetAllUsersWhoHaveAccessToWidgetCompleted As GetAllUsersWhoHaveAccessToWidgetCompletedEventHandler
        
        Public Event GetWidgetShareRecordCompleted As GetWidgetShareRecordCompletedEventHandler
        
        Public Event DeleteWidgetShareRecordsCompleted As DeleteWidgetShareRecordsCompletedEventHandler
        
        Public Event UpdateWidgetShareFieldCompleted As UpdateWidgetShareFieldCompletedEventHandler
        
        Public Event GetWidgetShareFieldValueAsStringCompleted As GetWidgetShareFieldValueAsStringCompletedEventHandler
        
        Public Event SetWidgetSharesForUsersCompleted As SetWidgetSharesForUsersCompletedEventHandler
        
        ''' <summary>
        ''' BlueSky group events start here. CopyBlueSkyGroupCompleted at the end of the run has no
        ''' counterpart for other kinds.
        ''' </summary>
        Public Event SaveBlueSkyGroupCompleted As SaveBlueSkyGroupCompletedEventHandler
        
        Public Event DoesBlueSkyGroupExistCompleted As DoesBlueSkyGroupExistCompletedEventHandler
        
        Public Event DeleteBlueSkyGroupCompleted As DeleteBlueSkyGroupCompletedEventHandler
        
        Public Event GetBlueSkyGroupListCompleted As GetBlueSkyGroupListCompletedEventHandler
        
        Public Event GetBlueSkyGroupCompleted As GetBlueSkyGroupCompletedEventHandler
        
        Public Event CopyBlueSkyGroupCompleted As CopyBlueSkyGroupCompletedEventHandler
        
        Public Event GetMetadataDescriptionsCompleted As GetMetadataDescriptionsCompletedEventHandler
        
        ''' <summary>
        ''' GetDirectoryTreeCompleted and sysGetDirectoryTreeCompleted are different events. The sys
        ''' prefix is part of the name, so attaching to one leaves the other without that handler.
        ''' </summary>
        Public Event GetDirectoryTreeCompleted As GetDirectoryTreeCompletedEventHandler
        
        Public Event CreateFolderCompleted As CreateFolderCompletedEventHandler
        
        Public Event RemoveFolderCompleted As RemoveFolderCompletedEventHandler
        
        Public Event RenameFolderCompleted As RenameFolderCompletedEventHandler
        
        Public Event RemoveUploadedFileCompleted As RemoveUploadedFileCompletedEventHandler
        
        Public Event SaveTempJPGCompleted As SaveTempJPGCompletedEventHandler
        
        Public Event GetOlapReportsDirectoryTreeCompleted As GetOlapReportsDirectoryTreeCompletedEventHandler
        
        Public Event CreateFolderInOlapReportsCompleted As CreateFolderInOlapReportsCompletedEventHandler
        
        Public Event RemoveFolderInOlapReportsCompleted As RemoveFolderInOlapReportsCompletedEventHandler
        
        Public Event GetMSOfficeQueriesDirectoryTreeCompleted As GetMSOfficeQueriesDirectoryTreeCompletedEventHandler
        
        Public Event CreateFolderInMSOfficeQueriesCompleted As CreateFolderInMSOfficeQueriesCompletedEventHandler
        
        Public Event RemoveFolderInMSOfficeQueriesCompleted As RemoveFolderInMSOfficeQueriesCompletedEventHandler
        
        ''' <summary>
        ''' Book-level performance book events come first, and report-level events follow from
        ''' GetPerformanceBookReportsCompleted on. The Report word in the name tells the two levels
        ''' apart.
        ''' </summary>
        Public Event GetPerformanceBooksCompleted As GetPerformanceBooksCompletedEventHandler
        
        Public Event CreatePerformanceBookCompleted As CreatePerformanceBookCompletedEventHandler
        
        Public Event UpdatePerformanceBookAttributesCompleted As UpdatePerformanceBookAttributesCompletedEventHandler
        
        Public Event DeletePerformanceBookCompleted As DeletePerformanceBookCompletedEventHandler
        
        Public Event GetPerformanceBookNameCompleted As GetPerformanceBookNameCompletedEventHandler
        
        Public Event GetPerformanceBookIdFromPathCompleted As GetPerformanceBookIdFromPathCompletedEventHandler
        
        Public Event ReadPerformanceBookTabFileCompleted As ReadPerformanceBookTabFileCompletedEventHandler
        
        Public Event WritePerformanceBookTabFileCompleted As WritePerformanceBookTabFileCompletedEventHandler
        
        Public Event GetPerformanceBookReportsCompleted As GetPerformanceBookReportsCompletedEventHandler
        
        Public Event CreatePerformanceBookReportRecordCompleted As CreatePerformanceBookReportRecordCompletedEventHandler
        
        Public Event UpdatePerformanceBookReportRecordCompleted As UpdatePerformanceBookReportRecordCompletedEventHandler
        
        Public Event UpdatePerformanceBookReportAttributesCompleted As UpdatePerformanceBookReportAttributesCompletedEventHandler
        
        Public Event DeletePerformanceBookReportCompleted As DeletePerformanceBookReportCompletedEventHandler
        
        Public Event GetPerformanceBookReportIdFromPathCompleted As GetPerformanceBookReportIdFromPathCompletedEventHandler
        
        Public Event ReadPerformanceBookReportFileCompleted As ReadPerformanceBookReportFileCompletedEventHandler
        
        Public Event WritePerformanceBookReportFileCompleted As WritePerformanceBookReportFileCompletedEventHandler
        
        Public Event DoesPerformanceBookReportExistCompleted As DoesPerformanceBookReportExistCompletedEventHandler
        
        ''' <summary>
        ''' ReadPerformanceBookDataFileCompleted and ReadPerformanceBookTabFileCompleted differ in
        ''' DataFile versus TabFile and are separate events.
        ''' </summary>
        Public Event ReadPerformanceBookDataFileCompleted As ReadPerformanceBookDataFileCompletedEventHandler
        
        Public Event GetProfiledXMLPathCompleted As GetProfiledXMLPathCompletedEventHandler
        
        Public Event GetProfiledXMLCompleted As GetProfiledXMLCompletedEventHandler
        
        Public Event GetProfiledXMLDataCompleted As GetProfiledXMLDataCompletedEventHandler
        
        Public Event FilterPerformanceBookDataCompleted As FilterPerformanceBookDataCompletedEventHandler
        
        Public Event AddProfileToPerformanceBookCompleted As AddProfileToPerformanceBookCompletedEventHandler
        
        Public Event RemoveProfileFromPerformanceBookCompleted As RemoveProfileFromPerformanceBookCompletedEventHandler
        
        Public Event RemovePerformanceBookFromAllProfilesCompleted As RemovePerformanceBookFromAllProfilesCompletedEventHandler
        
        Public Event RemoveProfileFromAllPerformanceBooksCompleted As RemoveProfileFromAllPerformanceBooksCompletedEventHandler
        
        Public Event GetProfilesForPerformanceBookCompleted As GetProfilesForPerformanceBookCompletedEventHandler
        
        Public Event SetPerformanceBookProfilesCompleted As SetPerformanceBookProfilesCompletedEventHandler
        
        Public Event GetUserSecurityTreeViewCompleted As GetUserSecurityTreeViewCompletedEventHandler
        
        Public Event GetUserLastLoginsCompleted As GetUserLastLoginsCompletedEventHandler
        
        Public Event GetUserStatsCompleted As GetUserStatsCompletedEventHandler
        
        Public Event GetUserWorkbookUsageCompleted As GetUserWorkbookUsageCompletedEventHandler
        
        ''' <summary>
        ''' A Handles clause must name the event exactly, as in Handles
        ''' proxy.ValidateUserSignonExCompleted. Leaving off Ex binds the method to the other signon
        ''' event.
        ''' </summary>
        Public Event ValidateUserSignonExCompleted As ValidateUserSignonExCompletedEventHandler
        
        Public Event ValidateUserSignonCompleted As ValidateUserSignonCompletedEventHandler
        
        Public Event ValidateServerCertificateCompleted As ValidateServerCertificateCompletedEventHandler
        
        Public Event GetUserNameFromCertificateCompleted As GetUserNameFromCertificateCompletedEventHandler
        
        Public Event IsUserASysAdminCompleted As IsUserASysAdminCompletedEventHandler
        
        Public Event GetUserAccessRightsToObjectCompleted As GetUserAccessRightsToObjectCompletedEventHandler
        
        Public Event GetUsersCompleted As GetUsersCompletedEventHandler
        
        Public Event GetUserByNameCompleted As GetUserByNameCompletedEventHandler
        
        ''' <summary>
        ''' GetUserCredentialCompleted sits between the by-name and by-Id user events and has a
        ''' handler type of its own.
        ''' </summary>
        Public Event GetUserCredentialCompleted As GetUserCredentialCompletedEventHandler
        
        Public Event GetUserByIdCompleted As GetUserByIdCompletedEventHandler
        
        Public Event CreateUserCompleted As CreateUserCompletedEventHandler
        
        Public Event UpdateUserCompleted As UpdateUserCompletedEventHandler
        
        ''' <summary>
        ''' ChangeUserPasswordCompleted is separate from UpdateUserCompleted. Handlers that watch
        ''' user updates do not see password changes through this event.
        ''' </summary>
        Public Event ChangeUserPasswordCompleted As ChangeUserPasswordCompletedEventHandler
        
        Public Event DeleteUserCompleted As DeleteUserCompletedEventHandler
        
        Public Event DoesUserExistByIdCompleted As DoesUserExistByIdCompletedEventHandler
        
        Public Event DoesUserExistByNameCompleted As DoesUserExistByNameCompletedEventHandler
        
        Public Event GetCleanUserNameCompleted As GetCleanUserNameCompletedEventHandler
        
        Public Event GetUserIdCompleted As GetUserIdCompletedEventHandler
        
        Public Event GetUserCanScheduleCompleted As GetUserCanScheduleCompletedEventHandler
        
        Public Event GetUserHasControlCenterCompleted As GetUserHasControlCenterCompletedEventHandler
        
        Public Event IsUserDisabledCompleted As IsUserDisabledCompletedEventHandler
        
        Public Event GetUserTypeByNameCompleted As GetUserTypeByNameCompletedEventHandler
        
        Public Event GetUserTypeByIdCompleted As GetUserTypeByIdCompletedEventHandler
        
        Public Event GetUserNameCompleted As GetUserNameCompletedEventHandler
        
        Public Event GetUsersSharedWithOlapReportCompleted As GetUsersSharedWithOlapReportCompletedEventHandler
        
        ''' <summary>
        ''' GetRolesCompleted opens the role events, which repeat the user event names with Role in
        ''' place of User. Each has its own handler type.
        ''' </summary>
        Public Event GetRolesCompleted As GetRolesCompletedEventHandler
        
        Public Event GetRoleByNameCompleted As GetRoleByNameCompletedEventHandler
        
        Public Event GetRoleByIdCompleted As GetRoleByIdCompletedEventHandler
        
        Public Event CreateRoleCompleted As CreateRoleCompletedEventHandler
        
        Public Event UpdateRoleCompleted As UpdateRoleCompletedEventHandler
        
        Public Event DeleteRoleCompleted As DeleteRoleCompletedEventHandler
        
        Public Event DoesRoleExistByIdCompleted As DoesRoleExistByIdCompletedEventHandler
        
        Public Event DoesRoleExistByNameCompleted As DoesRoleExistByNameCompletedEventHandler
        
        Public Event GetRoleIdCompleted As GetRoleIdCompletedEventHandler
        
        Public Event GetRolesSharedWithOlapReportCompleted As GetRolesSharedWithOlapReportCompletedEventHandler
        
        ''' <summary>
        ''' AddUserToRoleCompleted through SetRoleForUsersCompleted make up the user-to-role link
        ''' events. IsUserInRoleCompleted and GetRoleAssignmentCountTableCompleted are among them
        ''' only by position.
        ''' </summary>
        Public Event AddUserToRoleCompleted As AddUserToRoleCompletedEventHandler
        
        Public Event IsUserInRoleCompleted As IsUserInRoleCompletedEventHandler
        
        Public Event GetRoleAssignmentCountTableCompleted As GetRoleAssignmentCountTableCompletedEventHandler
        
        Public Event RemoveUserFromRoleCompleted As RemoveUserFromRoleCompletedEventHandler
        
        Public Event RemoveUserFromAllRolesCompleted As RemoveUserFromAllRolesCompletedEventHandler
        
        Public Event RemoveRoleFromAllUsersCompleted As RemoveRoleFromAllUsersCompletedEventHandler
        
        Public Event GetRolesForUserCompleted As GetRolesForUserCompletedEventHandler
        
        Public Event GetUsersInRoleCompleted As GetUsersInRoleCompletedEventHandler
        
        Public Event SetUsersRolesCompleted As SetUsersRolesCompletedEventHandler
        
        Public Event SetRoleForUsersCompleted As SetRoleForUsersCompletedEventHandler
        
        ''' <summary>
        ''' World-to-role link events mirror the user-to-role ones. The five world access events
        ''' that follow end at GetWorldLocationsUserHasAccessToCompleted.
        ''' </summary>
        Public Event AddWorldToRoleCompleted As AddWorldToRoleCompletedEventHandler
        
        Public Event RemoveWorldFromRoleCompleted As RemoveWorldFromRoleCompletedEventHandler
        
        Public Event RemoveWorldFromAllRolesCompleted As RemoveWorldFromAllRolesCompletedEventHandler
        
        Public Event RemoveRoleFromAllWorldsCompleted As RemoveRoleFromAllWorldsCompletedEventHandler
        
        Public Event GetRolesForWorldCompleted As GetRolesForWorldCompletedEventHandler
        
        Public Event GetWorldsInRoleCompleted As GetWorldsInRoleCompletedEventHandler
        
        Public Event SetWorldRolesCompleted As SetWorldRolesCompletedEventHandler
        
        Public Event SetRoleForWorldsCompleted As SetRoleForWorldsCompletedEventHandler
        
        Public Event GetWorldsUserHasAccessToCompleted As GetWorldsUserHasAccessToCompletedEventHandler
        
        Public Event GetWorldIDsUserHasAccessToCompleted As GetWorldIDsUserHasAccessToCompletedEventHandler
        
        Public Event GetWorldIDsDesignerHasAccessToCompleted As GetWorldIDsDesignerHasAccessToCompletedEventHandler
        
        Public Event GetWorldLocationsDesignerHasAccessToCompleted As GetWorldLocationsDesignerHasAccessToCompletedEventHandler
        
        Public Event GetWorldLocationsUserHasAccessToCompleted As GetWorldLocationsUserHasAccessToCompletedEventHandler
        
        ''' <summary>
        ''' AddQueryToRoleCompleted and RemoveQueryFromRoleCompleted are declared here, after the
        ''' world events, rather than beside RemoveQueryFromAllRolesCompleted near the start of the
        ''' event list.
        ''' </summary>
        Public Event AddQueryToRoleCompleted As AddQueryToRoleCompletedEventHandler
        
        Public Event RemoveQueryFromRoleCompleted As RemoveQueryFromRoleCompletedEventHandler
        
        Public Event GetQueryPathCompleted As GetQueryPathCompletedEventHandler
        
        Public Event GetQueryIdFromPathCompleted As GetQueryIdFromPathCompletedEventHandler
        
        Public Event GetQueryRecordCompleted As GetQueryRecordCompletedEventHandler
        
        Public Event GetSourceFromQueryCompleted As GetSourceFromQueryCompletedEventHandler
        
        Public Event GetQueryCompleted As GetQueryCompletedEventHandler
        
        Public Event DoesQueryExistCompleted As DoesQueryExistCompletedEventHandler
        
        Public Event DeleteQueryCompleted As DeleteQueryCompletedEventHandler
        
        Public Event GetQueriesBasedOnSourceCompleted As GetQueriesBasedOnSourceCompletedEventHandler
        
        Public Event MoveQueryCompleted As MoveQueryCompletedEventHandler
        
        ''' <summary>
        ''' RunNonQueryCompleted and RunNonQueryViaConnectStringCompleted are two events. The
        ''' ViaConnectString suffix is part of the name, not a parameter that selects a form.
        ''' </summary>
        Public Event RunNonQueryCompleted As RunNonQueryCompletedEventHandler
        
        Public Event RunNonQueryViaConnectStringCompleted As RunNonQueryViaConnectStringCompletedEventHandler
        
        Public Event RunQueryCompleted As RunQueryCompletedEventHandler
        
        Public Event RunQueryViaConnectStringCompleted As RunQueryViaConnectStringCompletedEventHandler
        
        Public Event RunQueryViaWorldCompleted As RunQueryViaWorldCompletedEventHandler
        
        Public Event GetQuerySchemaCompleted As GetQuerySchemaCompletedEventHandler
        
        Public Event GetQuerySchemaViaWorldCompleted As GetQuerySchemaViaWorldCompletedEventHandler
        
        Public Event GetTableSchemaCompleted As GetTableSchemaCompletedEventHandler
        
        Public Event GetTableSchemaViaWorldCompleted As GetTableSchemaViaWorldCompletedEventHandler
        
        Public Event GetWorldConnectionObjectCompleted As GetWorldConnectionObjectCompletedEventHandler
        
        Public Event PublishQueryCompleted As PublishQueryCompletedEventHandler
        
        Public Event UnPublishQueryCompleted As UnPublishQueryCompletedEventHandler
        
        Public Event GetPublishedQueriesCompleted As GetPublishedQueriesCompletedEventHandler
        
        Public Event GetPublishedQueriesForFlexCompleted As GetPublishedQueriesForFlexCompletedEventHandler
        
        Public Event RunQueryGroupCompleted As RunQueryGroupCompletedEventHandler
        
        Public Event RunQueryGroupQueryOnlyCompleted As RunQueryGroupQueryOnlyCompletedEventHandler
        
        ''' <summary>
        ''' RunBlueSkyQueryCompleted stands apart from RunQueryCompleted and RunQueryGroupCompleted.
        ''' A single handler for every query run needs an AddHandler for each event.
        ''' </summary>
        Public Event RunBlueSkyQueryCompleted As RunBlueSkyQueryCompletedEventHandler
        
        ''' <summary>
        ''' The query-group log events run from AddQueryGroupLogEntryCompleted to
        ''' PurgeQueryGroupLogCompleted. They are followed by GetQueryGroupInfoCompleted and
        ''' GetQueryGroupLogInfoCompleted, which differ only by Log.
        ''' </summary>
        Public Event AddQueryGroupLogEntryCompleted As AddQueryGroupLogEntryCompletedEventHandler
        
        Public Event ResetQueryGroupLogStatusCompleted As ResetQueryGroupLogStatusCompletedEventHandler
        
        Public Event GetQueryGroupLogEntriesForGroupCompleted As GetQueryGroupLogEntriesForGroupCompletedEventHandler
        
        Public Event GetQueryGroupLogEntriesForQueryCompleted As GetQueryGroupLogEntriesForQueryCompletedEventHandler
        
        Public Event PurgeQueryGroupLogCompleted As PurgeQueryGroupLogCompletedEventHandler
        
        Public Event GetQueryGroupInfoCompleted As GetQueryGroupInfoCompletedEventHandler
        
        Public Event GetQueryGroupLogInfoCompleted As GetQueryGroupLogInfoCompletedEventHandler
        
        ''' <summary>
        ''' Dataset events start the stored-kind runs: dataset, application doc, editor, dashboard,
        ''' then widget. This order follows the field list and has no effect at run time.
        ''' </summary>
        Public Event SaveDatasetCompleted As SaveDatasetCompletedEventHandler
        
        Public Event GetDatasetPathCompleted As GetDatasetPathCompletedEventHandler
        
        Public Event GetDatasetOwnerCompleted As GetDatasetOwnerCompletedEventHandler
        
        Public Event GetDatasetDescriptionCompleted As GetDatasetDescriptionCompletedEventHandler
        
        Public Event GetDatasetIdFromPathCompleted As GetDatasetIdFromPathCompletedEventHandler
        
        Public Event GetDatasetRecordCompleted As GetDatasetRecordCompletedEventHandler
        
        Public Event RunDatasetQueryCompleted As RunDatasetQueryCompletedEventHandler
        
        Public Event GetDatasetCompleted As GetDatasetCompletedEventHandler
        
        Public Event DoesDatasetExistCompleted As DoesDatasetExistCompletedEventHandler
        
        Public Event DeleteDatasetCompleted As DeleteDatasetCompletedEventHandler
        
        Public Event MoveDatasetCompleted As MoveDatasetCompletedEventHandler
        
        Public Event GetDatasetSharesBySharedWithCompleted As GetDatasetSharesBySharedWithCompletedEventHandler
        
        Public Event GetUserRolesSharedWithDatasetCompleted As GetUserRolesSharedWithDatasetCompletedEventHandler
        
        Public Event GetAllUsersWhoHaveAccessToDatasetCompleted As GetAllUsersWhoHaveAccessToDatasetCompletedEventHandler
        
        Public Event GetDatasetShareRecordCompleted As GetDatasetShareRecordCompletedEventHandler
        
        Public Event DeleteDatasetShareRecordsCompleted As DeleteDatasetShareRecordsCompletedEventHandler
        
        Public Event UpdateDatasetShareFieldCompleted As UpdateDatasetShareFieldCompletedEventHandler
        
        Public Event GetDatasetShareFieldValueAsStringCompleted As GetDatasetShareFieldValueAsStringCompletedEventHandler
        
        Public Event SetDatasetSharesForUsersCompleted As SetDatasetSharesForUsersCompletedEventHandler
        
        Public Event SaveApplicationDocCompleted As SaveApplicationDocCompletedEventHandler
        
        Public Event GetApplicationDocPathCompleted As GetApplicationDocPathCompletedEventHandler
        
        Public Event GetApplicationDocOwnerCompleted As GetApplicationDocOwnerCompletedEventHandler
        
        Public Event GetApplicationDocDescriptionCompleted As GetApplicationDocDescriptionCompletedEventHandler
        
        Public Event GetApplicationDocIdFromPathCompleted As GetApplicationDocIdFromPathCompletedEventHandler
        
        Public Event GetApplicationDocRecordCompleted As GetApplicationDocRecordCompletedEventHandler
        
        Public Event GetApplicationDocCompleted As GetApplicationDocCompletedEventHandler
        
        Public Event DoesApplicationDocExistCompleted As DoesApplicationDocExistCompletedEventHandler
        
        Public Event DeleteApplicationDocCompleted As DeleteApplicationDocCompletedEventHandler
        
        Public Event MoveApplicationDocCompleted As MoveApplicationDocCompletedEventHandler
        
        Public Event GetApplicationDocSharesBySharedWithCompleted As GetApplicationDocSharesBySharedWithCompletedEventHandler
        
        Public Event GetUserRolesSharedWithApplicationDocCompleted As GetUserRolesSharedWithApplicationDocCompletedEventHandler
        
        Public Event GetAllUsersWhoHaveAccessToApplicationDocCompleted As GetAllUsersWhoHaveAccessToApplicationDocCompletedEventHandler
        
        Public Event SetApplicationDocShareCompleted As SetApplicationDocShareCompletedEventHandler
        
        Public Event IsApplicationDocSharedCompleted As IsApplicationDocSharedCompletedEventHandler
        
        Public Event GetApplicationDocShareRecordCompleted As GetApplicationDocShareRecordCompletedEventHandler
        
        Public Event DeleteApplicationDocShareRecordsCompleted As DeleteApplicationDocShareRecordsCompletedEventHandler
        
        Public Event UpdateApplicationDocShareFieldCompleted As UpdateApplicationDocShareFieldCompletedEventHandler
        
        Public Event GetApplicationDocShareFieldValueAsStringCompleted As GetApplicationDocShareFieldValueAsStringCompletedEventHandler
        
        Public Event SetApplicationDocSharesForUsersCompleted As SetApplicationDocSharesForUsersCompletedEventHandler
        
        ''' <summary>
        ''' Editor events add GetEditorRecordsCompleted, GetEditorGroupListCompleted and
        ''' DoesUserHaveAccessToEditorCompleted to the stored-kind shape.
        ''' </summary>
        Public Event SaveEditorCompleted As SaveEditorCompletedEventHandler
        
        Public Event GetEditorPathCompleted As GetEditorPathCompletedEventHandler
        
        Public Event GetEditorOwnerCompleted As GetEditorOwnerCompletedEventHandler
        
        Public Event GetEditorDescriptionCompleted As GetEditorDescriptionCompletedEventHandler
        
        Public Event GetEditorIdFromPathCompleted As GetEditorIdFromPathCompletedEventHandler
        
        Public Event GetEditorRecordCompleted As GetEditorRecordCompletedEventHandler
        
        Public Event GetEditorRecordsCompleted As GetEditorRecordsCompletedEventHandler
        
        Public Event GetEditorGroupListCompleted As GetEditorGroupListCompletedEventHandler
        
        Public Event GetEditorCompleted As GetEditorCompletedEventHandler
        
        Public Event DoesEditorExistCompleted As DoesEditorExistCompletedEventHandler
        
        Public Event DeleteEditorCompleted As DeleteEditorCompletedEventHandler
        
        Public Event MoveEditorCompleted As MoveEditorCompletedEventHandler
        
        Public Event GetEditorSharesBySharedWithCompleted As GetEditorSharesBySharedWithCompletedEventHandler
        
        Public Event GetUserRolesSharedWithEditorCompleted As GetUserRolesSharedWithEditorCompletedEventHandler
        
        Public Event GetAllUsersWhoHaveAccessToEditorCompleted As GetAllUsersWhoHaveAccessToEditorCompletedEventHandler
        
        Public Event DoesUserHaveAccessToEditorCompleted As DoesUserHaveAccessToEditorCompletedEventHandler
        
        Public Event GetEditorShareRecordCompleted As GetEditorShareRecordCompletedEventHandler
        
        Public Event DeleteEditorShareRecordsCompleted As DeleteEditorShareRecordsCompletedEventHandler
        
        Public Event UpdateEditorShareFieldCompleted As UpdateEditorShareFieldCompletedEventHandler
        
        Public Event GetEditorShareFieldValueAsStringCompleted As GetEditorShareFieldValueAsStringCompletedEventHandler
        
        Public Event SetEditorSharesForUsersCompleted As SetEditorSharesForUsersCompletedEventHandler
        
        ''' <summary>
        ''' SetEditorSharesForUserCompleted, singular, is declared after the plural form. With
        ''' Handles, the trailing s decides which event a method is bound to.
        ''' </summary>
        Public Event SetEditorSharesForUserCompleted As SetEditorSharesForUserCompletedEventHandler
        
        Public Event SaveDashboardCompleted As SaveDashboardCompletedEventHandler
        
        Public Event GetDashboardsCompleted As GetDashboardsCompletedEventHandler
        
        Public Event GetDashboardsCountCompleted As GetDashboardsCountCompletedEventHandler
        
        Public Event GetDashboardPathCompleted As GetDashboardPathCompletedEventHandler
        
        Public Event GetDashboardOwnerCompleted As GetDashboardOwnerCompletedEventHandler
        
        Public Event GetDashboardDescriptionCompleted As GetDashboardDescriptionCompletedEventHandler
        
        Public Event GetDashboardIdFromPathCompleted As GetDashboardIdFromPathCompletedEventHandler
        
        Public Event GetDashboardRecordCompleted As GetDashboardRecordCompletedEventHandler
        
        Public Event GetDashboardCompleted As GetDashboardCompletedEventHandler
        
        Public Event DoesDashboardExistCompleted As DoesDashboardExistCompletedEventHandler
        
        Public Event DeleteDashboardCompleted As DeleteDashboardCompletedEventHandler
        
        Public Event MoveDashboardCompleted As MoveDashboardCompletedEventHandler
        
        Public Event GetDashboardSharesBySharedWithCompleted As GetDashboardSharesBySharedWithCompletedEventHandler
        
        Public Event GetUserRolesSharedWithDashboardCompleted As GetUserRolesSharedWithDashboardCompletedEventHandler
        
        Public Event GetAllUsersWhoHaveAccessToDashboardCompleted As GetAllUsersWhoHaveAccessToDashboardCompletedEventHandler
        
        Public Event GetDashboardShareRecordCompleted As GetDashboardShareRecordCompletedEventHandler
        
        Public Event DeleteDashboardShareRecordsCompleted As DeleteDashboardShareRecordsCompletedEventHandler
        
        Public Event UpdateDashboardShareFieldCompleted As UpdateDashboardShareFieldCompletedEventHandler
        
        Public Event GetDashboardShareFieldValueAsStringCompleted As GetDashboardShareFieldValueAsStringCompletedEventHandler
        
        Public Event SetDashboardSharesForUsersCompleted As SetDashboardSharesForUsersCompletedEventHandler
        
        ''' <summary>
        ''' SaveWidgetCompleted starts the second widget event run, which ends with
        ''' DoesWidgetExistCompleted just before the ping events.
        ''' </summary>
        Public Event SaveWidgetCompleted As SaveWidgetCompletedEventHandler
        
        Public Event GetWidgetsCompleted As GetWidgetsCompletedEventHandler
        
        Public Event GetWidgetPathCompleted As GetWidgetPathCompletedEventHandler
        
        Public Event GetWidgetOwnerCompleted As GetWidgetOwnerCompletedEventHandler
        
        Public Event GetWidgetDescriptionCompleted As GetWidgetDescriptionCompletedEventHandler
        
        Public Event GetWidgetNameCompleted As GetWidgetNameCompletedEventHandler
        
        Public Event GetWidgetIdFromPathCompleted As GetWidgetIdFromPathCompletedEventHandler
        
        Public Event GetWidgetRecordCompleted As GetWidgetRecordCompletedEventHandler
        
        Public Event GetWidgetByIdCompleted As GetWidgetByIdCompletedEventHandler
        
        Public Event GetWidgetCompleted As GetWidgetCompletedEventHandler
        
        Public Event DoesWidgetExistCompleted As DoesWidgetExistCompletedEventHandler
        
        ''' <summary>
        ''' PingSimpleCompleted opens the system events. GetServerBitnessCompleted, between it and
        ''' PingRepositoryCompleted, is not a ping event despite its position.
        ''' </summary>
        Public Event PingSimpleCompleted As PingSimpleCompletedEventHandler
        
        Public Event GetServerBitnessCompleted As GetServerBitnessCompletedEventHandler
        
        Public Event PingRepositoryCompleted As PingRepositoryCompletedEventHandler
        
        Public Event PingCompleted As PingCompletedEventHandler
        
        Public Event TestWriteCapabilityCompleted As TestWriteCapabilityCompletedEventHandler
        
        Public Event TestPathIsWritableCompleted As TestPathIsWritableCompletedEventHandler
        
        Public Event GetSystemLineSeparatorCompleted As GetSystemLineSeparatorCompletedEventHandler
        
        Public Event GetSystemFieldSeparatorCompleted As GetSystemFieldSeparatorCompletedEventHandler
        
        Public Event GetRunModesPermittedCompleted As GetRunModesPermittedCompletedEventHandler
        
        Public Event GetSystemInformationCompleted As GetSystemInformationCompletedEventHandler
        
        Public Event GetZENTAVIOInformationCompleted As GetZENTAVIOInformationCompletedEventHandler
        
        ''' <summary>
        ''' SetZENTAVIOInformationCompleted pairs by name with GetZENTAVIOInformationCompleted on
        ''' the line before. They are still two events with two handler lists.
        ''' </summary>
        Public Event SetZENTAVIOInformationCompleted As SetZENTAVIOInformationCompletedEventHandler
        
        Public Event ValidateBasicSettingsCompleted As ValidateBasicSettingsCompletedEventHandler
        
        Public Event SetBlueSkyHomeCompleted As SetBlueSkyHomeCompletedEventHandler
        
        Public Event SetPerformanceBooksHomeCompleted As SetPerformanceBooksHomeCompletedEventHandler
        
        Public Event SetServerFileTimeoutCompleted As SetServerFileTimeoutCompletedEventHandler
        
        Public Event SetUseCompressionCompleted As SetUseCompressionCompletedEventHandler
        
        Public Event SetBlueSkyAnalyticsURLCompleted As SetBlueSkyAnalyticsURLCompletedEventHandler
        
        Public Event SetBlueSkyAnalyticsViewerURLCompleted As SetBlueSkyAnalyticsViewerURLCompletedEventHandler
        
        Public Event SetBlueSkyControlCenterURLCompleted As SetBlueSkyControlCenterURLCompletedEventHandler
        
        Public Event GetBlueSkyAnalyticsURLCompleted As GetBlueSkyAnalyticsURLCompletedEventHandler
        
        Public Event GetBlueSkyAnalyticsViewerURLCompleted As GetBlueSkyAnalyticsViewerURLCompletedEventHandler
        
        Public Event GetBlueSkyControlCenterURLCompleted As GetBlueSkyControlCenterURLCompletedEventHandler
        
        ''' <summary>
        ''' Like the other events, IsNorteNixCustomerCompleted keeps its handlers in its own hidden
        ''' field, IsNorteNixCustomerCompletedEvent. That field is Nothing until the first handler
        ''' is added.
        ''' </summary>
        Public Event IsNorteNixCustomerCompleted As IsNorteNixCustomerCompletedEventHandler
        
        Public Event GetAppSettingsParameterCompleted As GetAppSettingsParameterCompletedEventHandler
        
        Public Event GetSystemSettingCompleted As GetSystemSettingCompletedEventHandler
        
        Public Event GetBlueSkyHomeCompleted As GetBlueSkyHomeCompletedEventHandler
        
        Public Event GetBlueSkyHomesCompleted As GetBlueSkyHomesCompletedEventHandler
        
        Public Event GetConnectionInformationCompleted As GetConnectionInformationCompletedEventHandler
        
        Public Event GetUniqueIdCompleted As GetUniqueIdCompletedEventHandler
        
        ''' <summary>
        ''' SetAppSettingsParameterCompleted comes well after GetAppSettingsParameterCompleted. The
        ''' Get and Set halves are not adjacent in the list, so look for both by name.
        ''' </summary>
        Public Event SetAppSettingsParameterCompleted As SetAppSettingsParameterCompletedEventHandler
        
        Public Event ReadFromTextFileCompleted As ReadFromTextFileCompletedEventHandler
        
        Public Event WriteToTextFileCompleted As WriteToTextFileCompletedEventHandler
        
        Public Event DoesFileExistCompleted As DoesFileExistCompletedEventHandler
        
        Public Event DoesFolderExistCompleted As DoesFolderExistCompletedEventHandler
        
        Public Event FileUploadCompleted As FileUploadCompletedEventHandler
        
        ''' <summary>
        ''' sysSendEmailCompleted is distinct from zentavioSendAlertEmailCompleted. The lowercase
        ''' prefixes in these names are part of the identifier and must be written, in any casing,
        ''' when attaching.
        ''' </summary>
        Public Event sysSendEmailCompleted As sysSendEmailCompletedEventHandler
        
        Public Event sysGetDirectoryTreeCompleted As sysGetDirectoryTreeCompletedEventHandler
        
        Public Event sysCreateFolderCompleted As sysCreateFolderCompletedEventHandler
        
        Public Event sysRemoveFolderCompleted As sysRemoveFolderCompletedEventHandler
        
        Public Event sysRenameFolderCompleted As sysRenameFolderCompletedEventHandler
        
        ''' <summary>
        ''' The zentavio events keep the prefix of their fields, so the field
        ''' zentavioGetScheduleOperationCompleted pairs with zentavioGetScheduleCompleted.
        ''' </summary>
        Public Event zentavioGetScheduledOlapWorkingPathCompleted As zentavioGetScheduledOlapWorkingPathCompletedEventHandler
        
        Public Event zentavioGetZENTAVIOServerPathCompleted As zentavioGetZENTAVIOServerPathCompletedEventHandler
        
        Public Event zentavioGetScheduleCompleted As zentavioGetScheduleCompletedEventHandler
        
        Public Event zentavioGetScheduleExCompleted As zentavioGetScheduleExCompletedEventHandler
        
        Public Event zentavioIsScheduledCompleted As zentavioIsScheduledCompletedEventHandler
        
        Public Event zentavioIsScheduledExCompleted As zentavioIsScheduledExCompletedEventHandler
        
        Public Event zentavioClearScheduleCompleted As zentavioClearScheduleCompletedEventHandler
        
        Public Event zentavioSaveScheduleCompleted As zentavioSaveScheduleCompletedEventHandler
        
        Public Event zentavioGetJobQueueDataTableCompleted As zentavioGetJobQueueDataTableCompletedEventHandler
        
        Public Event zentavioCompileDatasetJobCompleted As zentavioCompileDatasetJobCompletedEventHandler
        
        Public Event zentavioStopJobInFileCompleted As zentavioStopJobInFileCompletedEventHandler
        
        Public Event zentavioGetFileLastWriteDateAsFormattedStringCompleted As zentavioGetFileLastWriteDateAsFormattedStringCompletedEventHandler
        
        Public Event zentavioGetFileLastWriteDateAsDateCompleted As zentavioGetFileLastWriteDateAsDateCompletedEventHandler
        
        Public Event zentavioDoesFileExistCompleted As zentavioDoesFileExistCompletedEventHandler
        
        Public Event zentavioDownloadCompressedFileCompleted As zentavioDownloadCompressedFileCompletedEventHandler
        
        Public Event zentavioGetJobLogEventsInFileCompleted As zentavioGetJobLogEventsInFileCompletedEventHandler
        
        Public Event zentavioGetJobStatisticsInFileCompleted As zentavioGetJobStatisticsInFileCompletedEventHandler
        
        Public Event zentavioGetJobStatusInFileCompleted As zentavioGetJobStatusInFileCompletedEventHandler
        
        Public Event zentavioCleanupReportCacheCompleted As zentavioCleanupReportCacheCompletedEventHandler
        
        Public Event zentavioRunProgramAndNoWaitCompleted As zentavioRunProgramAndNoWaitCompletedEventHandler
        
        Public Event zentavioGetBlueSkyEmailAlertConfigDataCompleted As zentavioGetBlueSkyEmailAlertConfigDataCompletedEventHandler
        
        Public Event zentavioSaveBlueSkyEmailAlertConfigDataCompleted As zentavioSaveBlueSkyEmailAlertConfigDataCompletedEventHandler
        
        Public Event zentavioSendAlertEmailCompleted As zentavioSendAlertEmailCompletedEventHandler
        
        Public Event zentavioReadTextFileCompleted As zentavioReadTextFileCompletedEventHandler
        
        Public Event SetZENTAVIOBlueSkyWebServiceURLCompleted As SetZENTAVIOBlueSkyWebServiceURLCompletedEventHandler
        
        Public Event GetZENTAVIOBlueSkyWebServiceURLCompleted As GetZENTAVIOBlueSkyWebServiceURLCompletedEventHandler
        
        ''' <summary>
        ''' World events run from SaveWorldCompleted to MoveWorldCompleted, eight events with no
        ''' share events among them.
        ''' </summary>
        Public Event SaveWorldCompleted As SaveWorldCompletedEventHandler
        
        Public Event GetWorldPathCompleted As GetWorldPathCompletedEventHandler
        
        Public Event GetWorldRecordCompleted As GetWorldRecordCompletedEventHandler
        
        Public Event GetWorldIdFromPathCompleted As GetWorldIdFromPathCompletedEventHandler
        
        Public Event GetWorldCompleted As GetWorldCompletedEventHandler
        
        Public Event DoesWorldExistCompleted As DoesWorldExistCompletedEventHandler
        
        Public Event DeleteWorldCompleted As DeleteWorldCompletedEventHandler
        
        Public Event MoveWorldCompleted As MoveWorldCompletedEventHandler
        
        ''' <summary>
        ''' Olap report events include UpdateOlapReportOwnerCompleted, the only owner-update event
        ''' in the class, and a share run that ends with DeleteOlapReportShareRecordsCompleted.
        ''' </summary>
        Public Event SaveOlapReportCompleted As SaveOlapReportCompletedEventHandler
        
        Public Event GetOlapReportPathByIdCompleted As GetOlapReportPathByIdCompletedEventHandler
        
        Public Event GetOlapReportNameByIdCompleted As GetOlapReportNameByIdCompletedEventHandler
        
        Public Event GetOlapReportOwnerInfoCompleted As GetOlapReportOwnerInfoCompletedEventHandler
        
        Public Event GetOlapReportRecordCompleted As GetOlapReportRecordCompletedEventHandler
        
        Public Event GetOlapReportIdFromPathCompleted As GetOlapReportIdFromPathCompletedEventHandler
        
        Public Event UpdateOlapReportOwnerCompleted As UpdateOlapReportOwnerCompletedEventHandler
        
        Public Event GetOlapReportCompleted As GetOlapReportCompletedEventHandler
        
        Public Event DoesOlapReportExistCompleted As DoesOlapReportExistCompletedEventHandler
        
        Public Event DeleteOlapReportCompleted As DeleteOlapReportCompletedEventHandler
        
        Public Event MoveOlapReportCompleted As MoveOlapReportCompletedEventHandler
        
        Public Event GetOlapReportSharesBySharedWithCompleted As GetOlapReportSharesBySharedWithCompletedEventHandler
        
        Public Event GetOlapReportSharesByOwnerCompleted As GetOlapReportSharesByOwnerCompletedEventHandler
        
        Public Event GetOlapReportSharedWithUsersCompleted As GetOlapReportSharedWithUsersCompletedEventHandler
        
        ''' <summary>
        ''' SetShareForUsersCompleted has no kind in its name although it belongs to the olap report
        ''' run. It is not the same event as SetStaticReportShareForUsersCompleted.
        ''' </summary>
        Public Event SetShareForUsersCompleted As SetShareForUsersCompletedEventHandler
        
        Public Event CreateNewOlapReportShareRecordCompleted As CreateNewOlapReportShareRecordCompletedEventHandler
        
        Public Event DeleteOlapReportShareRecordCompleted As DeleteOlapReportShareRecordCompletedEventHandler
        
        Public Event DeleteOlapReportShareRecordsCompleted As DeleteOlapReportShareRecordsCompletedEventHandler
        
        ''' <summary>
        ''' Static report events mirror the olap report events, minus the name, owner-info and
        ''' owner-update events.
        ''' </summary>
        Public Event SaveStaticReportCompleted As SaveStaticReportCompletedEventHandler
        
        Public Event GetStaticReportPathByIdCompleted As GetStaticReportPathByIdCompletedEventHandler
        
        Public Event GetStaticReportRecordCompleted As GetStaticReportRecordCompletedEventHandler
        
        Public Event GetStaticReportIdFromPathCompleted As GetStaticReportIdFromPathCompletedEventHandler
        
        Public Event GetStaticReportCompleted As GetStaticReportCompletedEventHandler
        
        Public Event DoesStaticReportExistCompleted As DoesStaticReportExistCompletedEventHandler
        
        Public Event DeleteStaticReportCompleted As DeleteStaticReportCompletedEventHandler
        
        Public Event MoveStaticReportCompleted As MoveStaticReportCompletedEventHandler
        
        Public Event GetStaticReportSharesBySharedWithCompleted As GetStaticReportSharesBySharedWithCompletedEventHandler
        
        Public Event GetStaticReportSharesByOwnerCompleted As GetStaticReportSharesByOwnerCompletedEventHandler
        
        Public Event GetStaticReportSharedWithUsersCompleted As GetStaticReportSharedWithUsersCompletedEventHandler
        
        Public Event SetStaticReportShareForUsersCompleted As SetStaticReportShareForUsersCompletedEventHandler
        
        Public Event CreateNewStaticReportShareRecordCompleted As CreateNewStaticReportShareRecordCompletedEventHandler
        
        Public Event DeleteStaticReportShareRecordCompleted As DeleteStaticReportShareRecordCompletedEventHandler
        
        ''' <summary>
        ''' DeleteStaticReportShareRecordsCompleted is the last event declared. Adding an operation
        ''' needs a new callback field and a new event with the same stem, and their positions in
        ''' the class do not matter to the compiler.
        ''' </summary>
        Public Event DeleteStaticReportShareRecordsCompleted As DeleteStaticReportShareRecordsCompletedEventHandler
        
    End Class
    
End Namespace
