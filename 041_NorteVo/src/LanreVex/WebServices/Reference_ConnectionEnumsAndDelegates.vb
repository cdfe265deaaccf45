Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum ConnectionTypes
        
        '''<remarks/>
        Odbc
        
        '''<remarks/>
        Oledb
        
        '''<remarks/>
        MsSql
        
        '''<remarks/>
        Oracle
        
        '''<remarks/>
        SqlLite
        
        '''<remarks/>
        Excel
        
        '''<remarks/>
        Access
        
        '''<remarks/>
        MySQL
        
        '''<remarks/>
        PostgreSQL
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum CompileToLocations
        
        '''<remarks/>
        CACHE
        
        '''<remarks/>
        SCHEDULED
        
        '''<remarks/>
        SHAREDSCHEDULED
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum DefaultAggrFunctions
        
        '''<remarks/>
        AsDefined
        
        '''<remarks/>
        GROUP
        
        '''<remarks/>
        SUM
        
        '''<remarks/>
        AVG
        
        '''<remarks/>
        COUNT
        
        '''<remarks/>
        MIN
        
        '''<remarks/>
        MAX
        
        '''<remarks/>
        STDEV
        
        '''<remarks/>
        STDDEV
        
        '''<remarks/>
        VAR
        
        '''<remarks/>
        VARIANCE
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetCleanUserNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetCleanUserNameCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetChartLayoutFileCompletedEventHandler(ByVal sender As Object, ByVal e As GetChartLayoutFileCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetBlueSkyHomesCompletedEventHandler(ByVal sender As Object, ByVal e As GetBlueSkyHomesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetBlueSkyHomeCompletedEventHandler(ByVal sender As Object, ByVal e As GetBlueSkyHomeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetBlueSkyGroupListCompletedEventHandler(ByVal sender As Object, ByVal e As GetBlueSkyGroupListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetBlueSkyGroupCompletedEventHandler(ByVal sender As Object, ByVal e As GetBlueSkyGroupCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CopyBlueSkyGroupCompletedEventHandler(ByVal sender As Object, ByVal e As CopyBlueSkyGroupCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetBlueSkyAnalyticsViewerURLCompletedEventHandler(ByVal sender As Object, ByVal e As GetBlueSkyAnalyticsViewerURLCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetBlueSkyAnalyticsURLCompletedEventHandler(ByVal sender As Object, ByVal e As GetBlueSkyAnalyticsURLCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetBlueSkyControlCenterURLCompletedEventHandler(ByVal sender As Object, ByVal e As GetBlueSkyControlCenterURLCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetZENTAVIOInformationCompletedEventHandler(ByVal sender As Object, ByVal e As GetZENTAVIOInformationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetZENTAVIOBlueSkyWebServiceURLCompletedEventHandler(ByVal sender As Object, ByVal e As GetZENTAVIOBlueSkyWebServiceURLCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetAppSettingsParameterCompletedEventHandler(ByVal sender As Object, ByVal e As GetAppSettingsParameterCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DoesFolderExistCompletedEventHandler(ByVal sender As Object, ByVal e As DoesFolderExistCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DoesFileExistCompletedEventHandler(ByVal sender As Object, ByVal e As DoesFileExistCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreateFolderCompletedEventHandler(ByVal sender As Object, ByVal e As CreateFolderCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetApplicationDocShareFieldValueAsStringCompletedEventHandler(ByVal sender As Object, ByVal e As GetApplicationDocShareFieldValueAsStringCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetApplicationDocShareRecordCompletedEventHandler(ByVal sender As Object, ByVal e As GetApplicationDocShareRecordCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetAllUsersWhoHaveAccessToApplicationDocCompletedEventHandler(ByVal sender As Object, ByVal e As GetAllUsersWhoHaveAccessToApplicationDocCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DoesApplicationDocExistCompletedEventHandler(ByVal sender As Object, ByVal e As DoesApplicationDocExistCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetApplicationDocSharesBySharedWithCompletedEventHandler(ByVal sender As Object, ByVal e As GetApplicationDocSharesBySharedWithCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetApplicationDocIdFromPathCompletedEventHandler(ByVal sender As Object, ByVal e As GetApplicationDocIdFromPathCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetApplicationDocOwnerCompletedEventHandler(ByVal sender As Object, ByVal e As GetApplicationDocOwnerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetApplicationDocPathCompletedEventHandler(ByVal sender As Object, ByVal e As GetApplicationDocPathCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetApplicationDocDescriptionCompletedEventHandler(ByVal sender As Object, ByVal e As GetApplicationDocDescriptionCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetApplicationDocCompletedEventHandler(ByVal sender As Object, ByVal e As GetApplicationDocCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetApplicationDocRecordCompletedEventHandler(ByVal sender As Object, ByVal e As GetApplicationDocRecordCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteApplicationDocShareRecordsCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteApplicationDocShareRecordsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteApplicationDocCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteApplicationDocCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreateFolderInMSOfficeQueriesCompletedEventHandler(ByVal sender As Object, ByVal e As CreateFolderInMSOfficeQueriesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreateFolderInOlapReportsCompletedEventHandler(ByVal sender As Object, ByVal e As CreateFolderInOlapReportsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetAlertUserDetailForEmailSummaryCompletedEventHandler(ByVal sender As Object, ByVal e As GetAlertUserDetailForEmailSummaryCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetAlertUserDetailForStartPageCompletedEventHandler(ByVal sender As Object, ByVal e As GetAlertUserDetailForStartPageCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteDashboardShareRecordsCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteDashboardShareRecordsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DoesDashboardExistCompletedEventHandler(ByVal sender As Object, ByVal e As DoesDashboardExistCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteDashboardCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteDashboardCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteWidgetShareRecordsCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteWidgetShareRecordsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DoesWidgetExistCompletedEventHandler(ByVal sender As Object, ByVal e As DoesWidgetExistCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteWidgetCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteWidgetCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub ClearStatsEventLogOlderThanCompletedEventHandler(ByVal sender As Object, ByVal e As ClearStatsEventLogOlderThanCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteAlertUserDetailRecordsCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteAlertUserDetailRecordsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteAlertUserDetailRecordCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteAlertUserDetailRecordCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteAlertShareRecordsCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteAlertShareRecordsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteAlertRecordCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteAlertRecordCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreateAlertUserDetailRecordsCompletedEventHandler(ByVal sender As Object, ByVal e As CreateAlertUserDetailRecordsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetAlertUserDetailRecordsCompletedEventHandler(ByVal sender As Object, ByVal e As GetAlertUserDetailRecordsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetAlertUserDetailFieldValueAsStringCompletedEventHandler(ByVal sender As Object, ByVal e As GetAlertUserDetailFieldValueAsStringCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetAlertUserDetailRecordCompletedEventHandler(ByVal sender As Object, ByVal e As GetAlertUserDetailRecordCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetAlertShareFieldValueAsStringCompletedEventHandler(ByVal sender As Object, ByVal e As GetAlertShareFieldValueAsStringCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetAlertShareRecordCompletedEventHandler(ByVal sender As Object, ByVal e As GetAlertShareRecordCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetAlertRecordCompletedEventHandler(ByVal sender As Object, ByVal e As GetAlertRecordCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub FilterPerformanceBookDataCompletedEventHandler(ByVal sender As Object, ByVal e As FilterPerformanceBookDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreatePerformanceBookReportRecordCompletedEventHandler(ByVal sender As Object, ByVal e As CreatePerformanceBookReportRecordCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DoesPerformanceBookReportExistCompletedEventHandler(ByVal sender As Object, ByVal e As DoesPerformanceBookReportExistCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeletePerformanceBookReportCompletedEventHandler(ByVal sender As Object, ByVal e As DeletePerformanceBookReportCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeletePerformanceBookCompletedEventHandler(ByVal sender As Object, ByVal e As DeletePerformanceBookCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreatePerformanceBookCompletedEventHandler(ByVal sender As Object, ByVal e As CreatePerformanceBookCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub ExportQueryToPerformanceBooksXMLCompletedEventHandler(ByVal sender As Object, ByVal e As ExportQueryToPerformanceBooksXMLCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub FetchPromotionStoresCompletedEventHandler(ByVal sender As Object, ByVal e As FetchPromotionStoresCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub FetchPromotionRetailersCompletedEventHandler(ByVal sender As Object, ByVal e As FetchPromotionRetailersCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub FetchPromotionNotesCompletedEventHandler(ByVal sender As Object, ByVal e As FetchPromotionNotesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub FetchPromotionItemsCompletedEventHandler(ByVal sender As Object, ByVal e As FetchPromotionItemsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub FetchPromotionDetailsCompletedEventHandler(ByVal sender As Object, ByVal e As FetchPromotionDetailsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeletePromotionChildTablesCompletedEventHandler(ByVal sender As Object, ByVal e As DeletePromotionChildTablesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreatePromotionStoresCompletedEventHandler(ByVal sender As Object, ByVal e As CreatePromotionStoresCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreatePromotionRetailersCompletedEventHandler(ByVal sender As Object, ByVal e As CreatePromotionRetailersCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreatePromotionItemsCompletedEventHandler(ByVal sender As Object, ByVal e As CreatePromotionItemsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreatePromotionMainCompletedEventHandler(ByVal sender As Object, ByVal e As CreatePromotionMainCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeletePromotionComparableItemsCompletedEventHandler(ByVal sender As Object, ByVal e As DeletePromotionComparableItemsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub FetchComparableItemsCompletedEventHandler(ByVal sender As Object, ByVal e As FetchComparableItemsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeletePromotionCompletedEventHandler(ByVal sender As Object, ByVal e As DeletePromotionCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreateNewProductStoresCompletedEventHandler(ByVal sender As Object, ByVal e As CreateNewProductStoresCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreateNewProductRetailersCompletedEventHandler(ByVal sender As Object, ByVal e As CreateNewProductRetailersCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreateNewProductItemsCompletedEventHandler(ByVal sender As Object, ByVal e As CreateNewProductItemsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreateNewProductMainCompletedEventHandler(ByVal sender As Object, ByVal e As CreateNewProductMainCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteNewProductChildTablesCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteNewProductChildTablesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub FetchNewProductStoresCompletedEventHandler(ByVal sender As Object, ByVal e As FetchNewProductStoresCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub FetchNewProductRetailersCompletedEventHandler(ByVal sender As Object, ByVal e As FetchNewProductRetailersCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub FetchNewProductNotesCompletedEventHandler(ByVal sender As Object, ByVal e As FetchNewProductNotesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub FetchNewProductItemsCompletedEventHandler(ByVal sender As Object, ByVal e As FetchNewProductItemsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub FetchNewProductDetailsCompletedEventHandler(ByVal sender As Object, ByVal e As FetchNewProductDetailsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteNewProductComparableItemsCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteNewProductComparableItemsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteNewProductCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteNewProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub FetchNewProductComparableItemsCompletedEventHandler(ByVal sender As Object, ByVal e As FetchNewProductComparableItemsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub FetchNewProdPromoShipmentsExportGridCompletedEventHandler(ByVal sender As Object, ByVal e As FetchNewProdPromoShipmentsExportGridCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub FetchNewProdPromoShipmentsCompletedEventHandler(ByVal sender As Object, ByVal e As FetchNewProdPromoShipmentsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub FileUploadCompletedEventHandler(ByVal sender As Object, ByVal e As FileUploadCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DoesStaticReportExistCompletedEventHandler(ByVal sender As Object, ByVal e As DoesStaticReportExistCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteStaticReportShareRecordsCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteStaticReportShareRecordsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteStaticReportShareRecordCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteStaticReportShareRecordCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteStaticReportCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteStaticReportCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreateNewStaticReportShareRecordCompletedEventHandler(ByVal sender As Object, ByVal e As CreateNewStaticReportShareRecordCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreateNewOlapReportShareRecordCompletedEventHandler(ByVal sender As Object, ByVal e As CreateNewOlapReportShareRecordCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DoesOlapReportExistCompletedEventHandler(ByVal sender As Object, ByVal e As DoesOlapReportExistCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteOlapReportShareRecordsCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteOlapReportShareRecordsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteOlapReportCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteOlapReportCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteOlapReportShareRecordCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteOlapReportShareRecordCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DoesBlueSkyGroupExistCompletedEventHandler(ByVal sender As Object, ByVal e As DoesBlueSkyGroupExistCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteBlueSkyGroupCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteBlueSkyGroupCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetAllUsersWhoHaveAccessToDatasetCompletedEventHandler(ByVal sender As Object, ByVal e As GetAllUsersWhoHaveAccessToDatasetCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetAllUsersWhoHaveAccessToDashboardCompletedEventHandler(ByVal sender As Object, ByVal e As GetAllUsersWhoHaveAccessToDashboardCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetAllUsersToRunAlertForCompletedEventHandler(ByVal sender As Object, ByVal e As GetAllUsersToRunAlertForCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DoesRoleExistByNameCompletedEventHandler(ByVal sender As Object, ByVal e As DoesRoleExistByNameCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DoesRoleExistByIdCompletedEventHandler(ByVal sender As Object, ByVal e As DoesRoleExistByIdCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreateRoleCompletedEventHandler(ByVal sender As Object, ByVal e As CreateRoleCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteRoleCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteRoleCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetAllUsersWhoHaveAccessToEditorCompletedEventHandler(ByVal sender As Object, ByVal e As GetAllUsersWhoHaveAccessToEditorCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DoesUserExistByNameCompletedEventHandler(ByVal sender As Object, ByVal e As DoesUserExistByNameCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DoesUserExistByIdCompletedEventHandler(ByVal sender As Object, ByVal e As DoesUserExistByIdCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreateUserCompletedEventHandler(ByVal sender As Object, ByVal e As CreateUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteUserCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DoesProfileExistByNameCompletedEventHandler(ByVal sender As Object, ByVal e As DoesProfileExistByNameCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DoesProfileExistByIdCompletedEventHandler(ByVal sender As Object, ByVal e As DoesProfileExistByIdCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CreateProfileCompletedEventHandler(ByVal sender As Object, ByVal e As CreateProfileCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteProfileCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteProfileCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DoesWorldExistCompletedEventHandler(ByVal sender As Object, ByVal e As DoesWorldExistCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteWorldCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteWorldCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DoesQueryExistCompletedEventHandler(ByVal sender As Object, ByVal e As DoesQueryExistCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteQueryCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteQueryCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteDatasetShareRecordsCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteDatasetShareRecordsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DoesDatasetExistCompletedEventHandler(ByVal sender As Object, ByVal e As DoesDatasetExistCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteDatasetCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteDatasetCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DoesEditorExistCompletedEventHandler(ByVal sender As Object, ByVal e As DoesEditorExistCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteEditorShareRecordsCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteEditorShareRecordsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DeleteEditorCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteEditorCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub DoesUserHaveAccessToEditorCompletedEventHandler(ByVal sender As Object, ByVal e As DoesUserHaveAccessToEditorCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GetAllUsersWhoHaveAccessToWidgetCompletedEventHandler(ByVal sender As Object, ByVal e As GetAllUsersWhoHaveAccessToWidgetCompletedEventArgs)
    
End Namespace
