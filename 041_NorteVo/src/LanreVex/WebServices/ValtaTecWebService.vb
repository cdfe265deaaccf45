' Declares one public delegate type per remote operation. Each is a Sub that takes the raising
' object as sender and an operation-specific completion argument type as e, the form that
' System.Web.Services client code uses for its Completed events. Nothing here holds state or runs
' logic; the types relate only through that common shape, a shared naming rule and a single sorted
' order. A subscriber picks the delegate for the operation it cares about, attaches a handler, and
' reads the outcome from e; a handler attached after a raise does not see that raise. Since every
' e type differs, a handler written for one operation does not match another operation's delegate
' unless its parameters are widened.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System

Namespace LanreVex

    ''' <summary>
    ''' Every declaration in this file carries this same attribute with the same tool name and
    ''' version text. The arguments only describe the code and change nothing at run time, but
    ''' analyzers and coverage tools use the attribute to recognise tool-produced code. The
    ''' attribute is written with its full namespace, so no Imports of System.CodeDom.Compiler is
    ''' needed. The trailing underscore joins it to the Delegate statement on the next line, so it
    ''' applies to that delegate.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetComparableItemReportCompletedEventHandler(ByVal sender As Object, ByVal e As GetComparableItemReportCompletedEventArgs)
    
    ''' <summary>
    ''' A Delegate Sub statement produces a class deriving from System.MulticastDelegate, with an
    ''' Invoke method of the declared signature plus BeginInvoke and EndInvoke. Because it is a Sub,
    ''' invoking it yields no value, so anything a raiser passes to subscribers has to travel inside
    ''' sender or e.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetConnectionInformationCompletedEventHandler(ByVal sender As Object, ByVal e As GetConnectionInformationCompletedEventArgs)
    
    ''' <summary>
    ''' Every declaration keeps one naming rule. Remove CompletedEventHandler from the delegate name
    ''' and CompletedEventArgs from the type of e, and the two remaining operation names are
    ''' identical, here GetDashboard in both. A new delegate should keep that pairing so the
    ''' argument type can be found from the handler type and the other way round.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetDashboardCompletedEventHandler(ByVal sender As Object, ByVal e As GetDashboardCompletedEventArgs)
    
    ''' <summary>
    ''' Declarations are sorted by operation name in ordinal, character-code order. GetDashboard
    ''' comes before GetDashboardDescription because it is a prefix of it. Keeping that order when
    ''' inserting makes an existing delegate easy to find before declaring it again, and a second
    ''' type of the same name in this namespace would not compile.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetDashboardDescriptionCompletedEventHandler(ByVal sender As Object, ByVal e As GetDashboardDescriptionCompletedEventArgs)
    
    ''' <summary>
    ''' Relaxed delegate conversion in Visual Basic lets a handler for this type be written with no
    ''' parameters, or with both parameters declared As Object, and still be attached with
    ''' AddHandler or Handles. The compiler then builds a wrapper delegate of this exact type around
    ''' that method.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetDashboardIdFromPathCompletedEventHandler(ByVal sender As Object, ByVal e As GetDashboardIdFromPathCompletedEventArgs)
    
    ''' <summary>
    ''' sender is typed Object, so a handler that needs the raising instance must cast it.
    ''' DirectCast throws InvalidCastException when the object is of another type, while TryCast
    ''' returns Nothing, which the handler must then check before using the result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetDashboardOwnerCompletedEventHandler(ByVal sender As Object, ByVal e As GetDashboardOwnerCompletedEventArgs)
    
    ''' <summary>
    ''' Both parameters are ByVal. A handler that assigns a new object to sender or e changes only
    ''' its own local reference; the invoker and every handler called after it still receive the
    ''' original references.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetDashboardPathCompletedEventHandler(ByVal sender As Object, ByVal e As GetDashboardPathCompletedEventArgs)
    
    ''' <summary>
    ''' Invoking a combined instance of this type calls each attached handler in the order the
    ''' handlers were added, on the thread doing the invoking. If one handler throws, the exception
    ''' propagates to the invoker and the handlers later in the list are not called.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetDashboardRecordCompletedEventHandler(ByVal sender As Object, ByVal e As GetDashboardRecordCompletedEventArgs)
    
    ''' <summary>
    ''' RemoveHandler detaches only a delegate that compares equal to one already in the list,
    ''' meaning the same method on the same target object. Writing the same lambda expression a
    ''' second time creates an unequal delegate, so removing with it does nothing and the first
    ''' handler stays attached.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetDashboardShareFieldValueAsStringCompletedEventHandler(ByVal sender As Object, ByVal e As GetDashboardShareFieldValueAsStringCompletedEventArgs)
    
    ''' <summary>
    ''' Each declaration is its own class, so a variable of this type cannot hold an instance of the
    ''' neighbouring SharesBySharedWith handler type. Converting between two of these types needs a
    ''' new delegate built from the old one's Invoke method, such as New TargetHandler(AddressOf
    ''' existing.Invoke), where TargetHandler is a second delegate type with the same parameters.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetDashboardShareRecordCompletedEventHandler(ByVal sender As Object, ByVal e As GetDashboardShareRecordCompletedEventArgs)
    
    ''' <summary>
    ''' Delegate.Combine needs all its arguments to be of one delegate type. Combining an instance
    ''' of this type with an instance of any other type declared here throws ArgumentException, even
    ''' though both list parameters named sender and e.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetDashboardSharesBySharedWithCompletedEventHandler(ByVal sender As Object, ByVal e As GetDashboardSharesBySharedWithCompletedEventArgs)
    
    ''' <summary>
    ''' Ordinal order is why this comes after the three Share declarations. The character after
    ''' GetDashboard is lowercase s, code 115, which sorts after uppercase S, code 83. Compared
    ''' case-insensitively, GetDashboards is a prefix of GetDashboardShareFieldValueAsString and
    ''' would sort before all three, so new entries must be placed by character code.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetDashboardsCompletedEventHandler(ByVal sender As Object, ByVal e As GetDashboardsCompletedEventArgs)
    
    ''' <summary>
    ''' A name sorts directly after any name it extends, which is why GetDashboardsCount follows
    ''' GetDashboards. The same prefix rule places GetEditorRecords after GetEditorRecord and
    ''' GetQuerySchemaViaWorld after GetQuerySchema.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetDashboardsCountCompletedEventHandler(ByVal sender As Object, ByVal e As GetDashboardsCountCompletedEventArgs)
    
    ''' <summary>
    ''' The dataset family repeats the dashboard family's suffixes in the same sorted order:
    ''' Description, IdFromPath, Owner, Path, Record, ShareFieldValueAsString, ShareRecord and
    ''' SharesBySharedWith. When a suffix is added to one family, the parallel families can be
    ''' checked at the same position, though nothing in the code forces them to stay in step.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetDatasetCompletedEventHandler(ByVal sender As Object, ByVal e As GetDatasetCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetDatasetDescriptionCompletedEventHandler(ByVal sender As Object, ByVal e As GetDatasetDescriptionCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetDatasetIdFromPathCompletedEventHandler(ByVal sender As Object, ByVal e As GetDatasetIdFromPathCompletedEventArgs)
    
    ''' <summary>
    ''' An event declared As this delegate type, instead of with its own parameter list, reuses this
    ''' signature. RaiseEvent on such an event does nothing when no handler is attached, so the
    ''' raiser needs no Nothing check before raising.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetDatasetOwnerCompletedEventHandler(ByVal sender As Object, ByVal e As GetDatasetOwnerCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetDatasetPathCompletedEventHandler(ByVal sender As Object, ByVal e As GetDatasetPathCompletedEventArgs)
    
    ''' <summary>
    ''' Public at namespace level makes this type usable from other assemblies that reference this
    ''' one. Narrowing it to Friend would break any such code that declares a variable, parameter or
    ''' event of this type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetDatasetRecordCompletedEventHandler(ByVal sender As Object, ByVal e As GetDatasetRecordCompletedEventArgs)
    
    ''' <summary>
    ''' The delegate fixes no thread: a handler runs on whichever thread invokes it. A handler that
    ''' updates a user interface must marshal to that interface's thread whenever the invoker runs
    ''' on a different one.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetDatasetShareFieldValueAsStringCompletedEventHandler(ByVal sender As Object, ByVal e As GetDatasetShareFieldValueAsStringCompletedEventArgs)
    
    ''' <summary>
    ''' Handles wires a handler of this type only through a class-level WithEvents field. AddHandler
    ''' also works for objects held in local variables or collections, and it can attach or detach
    ''' at any point at run time.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetDatasetShareRecordCompletedEventHandler(ByVal sender As Object, ByVal e As GetDatasetShareRecordCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetDatasetSharesBySharedWithCompletedEventHandler(ByVal sender As Object, ByVal e As GetDatasetSharesBySharedWithCompletedEventArgs)
    
    ''' <summary>
    ''' GetDirectoryTree sits between the dataset and editor families because comparison stops at
    ''' the first differing character. After GetD, the a of Dataset (97) precedes the i of Directory
    ''' (105), and the D of Directory (68) precedes the E that starts Editor (69).
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetDirectoryTreeCompletedEventHandler(ByVal sender As Object, ByVal e As GetDirectoryTreeCompletedEventArgs)
    
    ''' <summary>
    ''' The editor family carries the dataset suffixes plus GroupList and Records. GroupList falls
    ''' between Description and IdFromPath because G, code 71, precedes I, code 73.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetEditorCompletedEventHandler(ByVal sender As Object, ByVal e As GetEditorCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetEditorDescriptionCompletedEventHandler(ByVal sender As Object, ByVal e As GetEditorDescriptionCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetEditorGroupListCompletedEventHandler(ByVal sender As Object, ByVal e As GetEditorGroupListCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetEditorIdFromPathCompletedEventHandler(ByVal sender As Object, ByVal e As GetEditorIdFromPathCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetEditorOwnerCompletedEventHandler(ByVal sender As Object, ByVal e As GetEditorOwnerCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetEditorPathCompletedEventHandler(ByVal sender As Object, ByVal e As GetEditorPathCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetEditorRecordCompletedEventHandler(ByVal sender As Object, ByVal e As GetEditorRecordCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetEditorRecordsCompletedEventHandler(ByVal sender As Object, ByVal e As GetEditorRecordsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetEditorShareFieldValueAsStringCompletedEventHandler(ByVal sender As Object, ByVal e As GetEditorShareFieldValueAsStringCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetEditorShareRecordCompletedEventHandler(ByVal sender As Object, ByVal e As GetEditorShareRecordCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetEditorSharesBySharedWithCompletedEventHandler(ByVal sender As Object, ByVal e As GetEditorSharesBySharedWithCompletedEventArgs)
    
    ''' <summary>
    ''' The GetExisting declarations sort on their full names. All NewProduct ones come first, then
    ''' all Promotion ones, and ReplacedProductItems comes last, because N, P and R have increasing
    ''' character codes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetExistingNewProductDetailsCompletedEventHandler(ByVal sender As Object, ByVal e As GetExistingNewProductDetailsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetExistingNewProductItemsCompletedEventHandler(ByVal sender As Object, ByVal e As GetExistingNewProductItemsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetExistingNewProductRetailersCompletedEventHandler(ByVal sender As Object, ByVal e As GetExistingNewProductRetailersCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetExistingNewProductStoresCompletedEventHandler(ByVal sender As Object, ByVal e As GetExistingNewProductStoresCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetExistingPromotionDetailsCompletedEventHandler(ByVal sender As Object, ByVal e As GetExistingPromotionDetailsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetExistingPromotionItemsCompletedEventHandler(ByVal sender As Object, ByVal e As GetExistingPromotionItemsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetExistingPromotionRetailersCompletedEventHandler(ByVal sender As Object, ByVal e As GetExistingPromotionRetailersCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetExistingPromotionStoresCompletedEventHandler(ByVal sender As Object, ByVal e As GetExistingPromotionStoresCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetExistingReplacedProductItemsCompletedEventHandler(ByVal sender As Object, ByVal e As GetExistingReplacedProductItemsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetKPISpreadsheetPackageCompletedEventHandler(ByVal sender As Object, ByVal e As GetKPISpreadsheetPackageCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetLatestSharedWorkbooksCompletedEventHandler(ByVal sender As Object, ByVal e As GetLatestSharedWorkbooksCompletedEventArgs)
    
    ''' <summary>
    ''' GetMSOfficeQueriesDirectoryTree precedes GetMetadataDescriptions only under ordinal
    ''' comparison: the second letters are uppercase S (83) and lowercase e (101). A
    ''' case-insensitive sort would swap them, which is a quick test of which ordering a new entry
    ''' must follow.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetMSOfficeQueriesDirectoryTreeCompletedEventHandler(ByVal sender As Object, ByVal e As GetMSOfficeQueriesDirectoryTreeCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetMetadataDescriptionsCompletedEventHandler(ByVal sender As Object, ByVal e As GetMetadataDescriptionsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetNewProductComparableItemReportCompletedEventHandler(ByVal sender As Object, ByVal e As GetNewProductComparableItemReportCompletedEventArgs)
    
    ''' <summary>
    ''' After GetNewProductItem, uppercase B (66) sorts before lowercase s (115), so the
    ''' BrandsCategories declaration comes ahead of GetNewProductItems.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetNewProductItemBrandsCategoriesCompletedEventHandler(ByVal sender As Object, ByVal e As GetNewProductItemBrandsCategoriesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetNewProductItemsCompletedEventHandler(ByVal sender As Object, ByVal e As GetNewProductItemsCompletedEventArgs)
    
    ''' <summary>
    ''' ReplacementItems precedes Report because after Rep the characters are l (108) and o (111).
    ''' The whole remaining word plays no part once one character differs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetNewProductReplacementItemsCompletedEventHandler(ByVal sender As Object, ByVal e As GetNewProductReplacementItemsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetNewProductReportCompletedEventHandler(ByVal sender As Object, ByVal e As GetNewProductReportCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetNewProductRetailersCompletedEventHandler(ByVal sender As Object, ByVal e As GetNewProductRetailersCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetNewProductStoreStateRegDMACompletedEventHandler(ByVal sender As Object, ByVal e As GetNewProductStoreStateRegDMACompletedEventArgs)
    
    ''' <summary>
    ''' After NewProductStore, uppercase S (83) precedes lowercase s (115), so StoreStateRegDMA
    ''' comes before Stores. After NewProduct, the same comparison puts Stores before sStats. The
    ''' promotion family below repeats StoreStateRegDMA followed by Stores.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetNewProductStoresCompletedEventHandler(ByVal sender As Object, ByVal e As GetNewProductStoresCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetNewProductsStatsCompletedEventHandler(ByVal sender As Object, ByVal e As GetNewProductsStatsCompletedEventArgs)
    
    ''' <summary>
    ''' The OLAP report family uses NameById, PathById and OwnerInfo where the dashboard and dataset
    ''' families use Path and Owner. Each suffix names its own argument type, so a handler cannot be
    ''' moved to another family by renaming the delegate it is attached through.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetOlapReportCompletedEventHandler(ByVal sender As Object, ByVal e As GetOlapReportCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetOlapReportIdFromPathCompletedEventHandler(ByVal sender As Object, ByVal e As GetOlapReportIdFromPathCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetOlapReportNameByIdCompletedEventHandler(ByVal sender As Object, ByVal e As GetOlapReportNameByIdCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetOlapReportOwnerInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetOlapReportOwnerInfoCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetOlapReportPathByIdCompletedEventHandler(ByVal sender As Object, ByVal e As GetOlapReportPathByIdCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetOlapReportRecordCompletedEventHandler(ByVal sender As Object, ByVal e As GetOlapReportRecordCompletedEventArgs)
    
    ''' <summary>
    ''' After Share, lowercase d (100) precedes lowercase s (115), so SharedWithUsers comes before
    ''' both Shares declarations. Between those two, O (79) precedes S (83), which puts
    ''' SharesByOwner before SharesBySharedWith.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetOlapReportSharedWithUsersCompletedEventHandler(ByVal sender As Object, ByVal e As GetOlapReportSharedWithUsersCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetOlapReportSharesByOwnerCompletedEventHandler(ByVal sender As Object, ByVal e As GetOlapReportSharesByOwnerCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetOlapReportSharesBySharedWithCompletedEventHandler(ByVal sender As Object, ByVal e As GetOlapReportSharesBySharedWithCompletedEventArgs)
    
    ''' <summary>
    ''' This closes the OLAP family. The old product declarations follow because after GetOl the
    ''' characters a (97) and d (100) decide the order, whatever the rest of the words say.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetOlapReportsDirectoryTreeCompletedEventHandler(ByVal sender As Object, ByVal e As GetOlapReportsDirectoryTreeCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetOldProductReportCompletedEventHandler(ByVal sender As Object, ByVal e As GetOldProductReportCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetOldProductsStatsCompletedEventHandler(ByVal sender As Object, ByVal e As GetOldProductsStatsCompletedEventArgs)
    
    ''' <summary>
    ''' Uppercase D (68) sorts before lowercase d (100), so both IDs declarations of the performance
    ''' book family precede GetPerformanceBookIdFromPath. The query family below follows the same
    ''' pattern with its IDs and IdFromPath declarations.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetPerformanceBookIDsDesignerHasAccessToCompletedEventHandler(ByVal sender As Object, ByVal e As GetPerformanceBookIDsDesignerHasAccessToCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetPerformanceBookIDsUserHasAccessToCompletedEventHandler(ByVal sender As Object, ByVal e As GetPerformanceBookIDsUserHasAccessToCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetPerformanceBookIdFromPathCompletedEventHandler(ByVal sender As Object, ByVal e As GetPerformanceBookIdFromPathCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetPerformanceBookLocationsDesignerHasAccessToCompletedEventHandler(ByVal sender As Object, ByVal e As GetPerformanceBookLocationsDesignerHasAccessToCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetPerformanceBookNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetPerformanceBookNameCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetPerformanceBookReportIdFromPathCompletedEventHandler(ByVal sender As Object, ByVal e As GetPerformanceBookReportIdFromPathCompletedEventArgs)
    
    ''' <summary>
    ''' After PerformanceBook, uppercase R (82) precedes lowercase s (115), so both Report
    ''' declarations come before GetPerformanceBooks and its InRole and UserHasAccessTo variants.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetPerformanceBookReportsCompletedEventHandler(ByVal sender As Object, ByVal e As GetPerformanceBookReportsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetPerformanceBooksCompletedEventHandler(ByVal sender As Object, ByVal e As GetPerformanceBooksCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetPerformanceBooksInRoleCompletedEventHandler(ByVal sender As Object, ByVal e As GetPerformanceBooksInRoleCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetPerformanceBooksUserHasAccessToCompletedEventHandler(ByVal sender As Object, ByVal e As GetPerformanceBooksUserHasAccessToCompletedEventArgs)
    
    ''' <summary>
    ''' The portal declarations follow the performance book ones because after GetP the letters e
    ''' (101) and o (111) decide the order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetPortalFlashReportByGroupUserCompletedEventHandler(ByVal sender As Object, ByVal e As GetPortalFlashReportByGroupUserCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetPortalFlashReportByUserCompletedEventHandler(ByVal sender As Object, ByVal e As GetPortalFlashReportByUserCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetPortalFlashReportGroupsCompletedEventHandler(ByVal sender As Object, ByVal e As GetPortalFlashReportGroupsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetPortalLayoutFileCompletedEventHandler(ByVal sender As Object, ByVal e As GetPortalLayoutFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetProfileAssignmentCountTableCompletedEventHandler(ByVal sender As Object, ByVal e As GetProfileAssignmentCountTableCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetProfileByIdCompletedEventHandler(ByVal sender As Object, ByVal e As GetProfileByIdCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetProfileByNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetProfileByNameCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetProfileCountForRoleInWorldsCompletedEventHandler(ByVal sender As Object, ByVal e As GetProfileCountForRoleInWorldsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetProfileCountForUserInWorldsCompletedEventHandler(ByVal sender As Object, ByVal e As GetProfileCountForUserInWorldsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetProfileIdCompletedEventHandler(ByVal sender As Object, ByVal e As GetProfileIdCompletedEventArgs)
    
    ''' <summary>
    ''' After GetProfile, lowercase d (100) sorts after every uppercase letter, which places the
    ''' three ProfiledXML declarations after GetProfileId. Because d also precedes lowercase s, they
    ''' come before the GetProfiles declarations.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetProfiledXMLCompletedEventHandler(ByVal sender As Object, ByVal e As GetProfiledXMLCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetProfiledXMLDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetProfiledXMLDataCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetProfiledXMLPathCompletedEventHandler(ByVal sender As Object, ByVal e As GetProfiledXMLPathCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetProfilesCompletedEventHandler(ByVal sender As Object, ByVal e As GetProfilesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetProfilesForPerformanceBookCompletedEventHandler(ByVal sender As Object, ByVal e As GetProfilesForPerformanceBookCompletedEventArgs)
    
    ''' <summary>
    ''' ForRole comes directly before ForRoleInWorlds, and ForUser directly before ForUserInWorlds,
    ''' because each shorter name is a prefix of the longer one.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetProfilesForRoleCompletedEventHandler(ByVal sender As Object, ByVal e As GetProfilesForRoleCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetProfilesForRoleInWorldsCompletedEventHandler(ByVal sender As Object, ByVal e As GetProfilesForRoleInWorldsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetProfilesForUserCompletedEventHandler(ByVal sender As Object, ByVal e As GetProfilesForUserCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetProfilesForUserInWorldsCompletedEventHandler(ByVal sender As Object, ByVal e As GetProfilesForUserInWorldsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetProfilesViewCompletedEventHandler(ByVal sender As Object, ByVal e As GetProfilesViewCompletedEventArgs)
    
    ''' <summary>
    ''' The promotion family mirrors the new product suffixes ItemBrandsCategories, Items, Report,
    ''' Retailers, StoreStateRegDMA and Stores in the same order. It has no ComparableItemReport,
    ''' ReplacementItems or sStats counterpart.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetPromotionItemBrandsCategoriesCompletedEventHandler(ByVal sender As Object, ByVal e As GetPromotionItemBrandsCategoriesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetPromotionItemsCompletedEventHandler(ByVal sender As Object, ByVal e As GetPromotionItemsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetPromotionReportCompletedEventHandler(ByVal sender As Object, ByVal e As GetPromotionReportCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetPromotionRetailersCompletedEventHandler(ByVal sender As Object, ByVal e As GetPromotionRetailersCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetPromotionStoreStateRegDMACompletedEventHandler(ByVal sender As Object, ByVal e As GetPromotionStoreStateRegDMACompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetPromotionStoresCompletedEventHandler(ByVal sender As Object, ByVal e As GetPromotionStoresCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetPublishedQueriesCompletedEventHandler(ByVal sender As Object, ByVal e As GetPublishedQueriesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetPublishedQueriesForFlexCompletedEventHandler(ByVal sender As Object, ByVal e As GetPublishedQueriesForFlexCompletedEventArgs)
    
    ''' <summary>
    ''' The GetQueries declarations precede GetQuery and its variants because after GetQuer the
    ''' characters are i (105) and y (121).
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetQueriesBasedOnSourceCompletedEventHandler(ByVal sender As Object, ByVal e As GetQueriesBasedOnSourceCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetQueriesInGroupCompletedEventHandler(ByVal sender As Object, ByVal e As GetQueriesInGroupCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetQueriesInRoleCompletedEventHandler(ByVal sender As Object, ByVal e As GetQueriesInRoleCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetQueriesUserHasAccessToCompletedEventHandler(ByVal sender As Object, ByVal e As GetQueriesUserHasAccessToCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetQueryCompletedEventHandler(ByVal sender As Object, ByVal e As GetQueryCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetQueryGroupInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetQueryGroupInfoCompletedEventArgs)
    
    ''' <summary>
    ''' The two GroupLogEntries declarations come before GroupLogInfo because E (69) precedes I
    ''' (73). Within them, ForGroup precedes ForQuery because G precedes Q.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetQueryGroupLogEntriesForGroupCompletedEventHandler(ByVal sender As Object, ByVal e As GetQueryGroupLogEntriesForGroupCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetQueryGroupLogEntriesForQueryCompletedEventHandler(ByVal sender As Object, ByVal e As GetQueryGroupLogEntriesForQueryCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetQueryGroupLogInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetQueryGroupLogInfoCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetQueryIDsDesignerHasAccessToCompletedEventHandler(ByVal sender As Object, ByVal e As GetQueryIDsDesignerHasAccessToCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetQueryIDsUserHasAccessToCompletedEventHandler(ByVal sender As Object, ByVal e As GetQueryIDsUserHasAccessToCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetQueryIdFromPathCompletedEventHandler(ByVal sender As Object, ByVal e As GetQueryIdFromPathCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetQueryLocationsDesignerHasAccessToCompletedEventHandler(ByVal sender As Object, ByVal e As GetQueryLocationsDesignerHasAccessToCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetQueryPathCompletedEventHandler(ByVal sender As Object, ByVal e As GetQueryPathCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetQueryRecordCompletedEventHandler(ByVal sender As Object, ByVal e As GetQueryRecordCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetQuerySchemaCompletedEventHandler(ByVal sender As Object, ByVal e As GetQuerySchemaCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetQuerySchemaViaWorldCompletedEventHandler(ByVal sender As Object, ByVal e As GetQuerySchemaViaWorldCompletedEventArgs)
    
    ''' <summary>
    ''' AssignmentCountTable, ById and ByName precede GetRoleId because A (65) and B (66) come
    ''' before I (73). GetRoles and its variants follow, since lowercase s sorts after every
    ''' uppercase letter.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetRoleAssignmentCountTableCompletedEventHandler(ByVal sender As Object, ByVal e As GetRoleAssignmentCountTableCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetRoleByIdCompletedEventHandler(ByVal sender As Object, ByVal e As GetRoleByIdCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetRoleByNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetRoleByNameCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetRoleIdCompletedEventHandler(ByVal sender As Object, ByVal e As GetRoleIdCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetRolesCompletedEventHandler(ByVal sender As Object, ByVal e As GetRolesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetRolesForPerformanceBookCompletedEventHandler(ByVal sender As Object, ByVal e As GetRolesForPerformanceBookCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetRolesForQueryCompletedEventHandler(ByVal sender As Object, ByVal e As GetRolesForQueryCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetRolesForUserCompletedEventHandler(ByVal sender As Object, ByVal e As GetRolesForUserCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetRolesForWorldCompletedEventHandler(ByVal sender As Object, ByVal e As GetRolesForWorldCompletedEventArgs)
    
    ''' <summary>
    ''' This is the last declaration. A new delegate belongs after it only if its operation name
    ''' sorts ordinally after GetRolesSharedWithOlapReport, for example a name starting with GetS;
    ''' any other name goes at its sorted place above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetRolesSharedWithOlapReportCompletedEventHandler(ByVal sender As Object, ByVal e As GetRolesSharedWithOlapReportCompletedEventArgs)
    
End Namespace
