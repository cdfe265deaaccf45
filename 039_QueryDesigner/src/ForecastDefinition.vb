' Holds the settings of one forecast definition: data source and connection, the group, date and
' measure fields, bucket size and history span, the chosen forecast model, and the chart and grid
' display state. A new definition draws its id from the sequence table in Init, which also sets
' the defaults. A saved one is rebuilt by the deserialization constructor, which reads each field
' back under the key GetObjectData wrote and falls back to a default when a key is missing or
' unreadable. The XmlInclude list and the XmlIgnore attributes shape the XML form of the same
' object. The Get... helpers inspect the runtime type of Model and turn its settings into
' ForecastLogic enums and values.
Imports VIS.VISUtils
Imports QueryDesigner.Documents
Imports BrasaZa
Imports BrasaZa.DatabaseClasses

''' <summary>
''' XmlSerializer only knows declared types, so Model (typed Object) and HistoryBuckets need these
''' includes to be written and read as their concrete classes; a model class missing from this list
''' makes XmlSerializer reject a definition that holds it.
''' </summary>
<Serializable(), _
 Xml.Serialization.XmlInclude(GetType(ForecastModelBase)), _
 Xml.Serialization.XmlInclude(GetType(fmCurveFit)), _
 Xml.Serialization.XmlInclude(GetType(HistoryBuckets)), _
 Xml.Serialization.XmlInclude(GetType(fmBoxJenkins)), _
 Xml.Serialization.XmlInclude(GetType(fmDiscrete)), _
 Xml.Serialization.XmlInclude(GetType(fmSimpleMovingAverage)), _
 Xml.Serialization.XmlInclude(GetType(fmIntermittent)), _
 Xml.Serialization.XmlInclude(GetType(fmVerySimpleModels)), _
 Xml.Serialization.XmlInclude(GetType(fmExpertSelection)), _
 Xml.Serialization.XmlInclude(GetType(fmExponentialSmoothing))> _
Public Class ForecastDefinition
    Implements System.Runtime.Serialization.ISerializable

    ' used to identify what type of data set we are processing...
    ' which will determine how we pivot the data and how we extract the data
    ' and what we the data set look like
    Public Enum DataPivotTypes
        ''' <summary>
        ''' RowBased has value 0, so a DataPivotTypes field that is never assigned reads as
        ''' RowBased, the same value Init and the deserialization fallback choose.
        ''' </summary>
        PrePivoted = 1
        RowBased = 0
    End Enum

    Private m_Id As String
    Private m_IdNumber As Integer
    Private m_CreatedDate As String
    Private m_LDS As LocalDataSourceObject
    Private m_Dataset As DatasetDocument

    Private m_WebServiceURL As String
    Private m_UserName As String
    Private m_UserId As Integer
    Private m_Password As String

    ''' <summary>
    ''' None is the last member, so an unassigned field would hold LocalDataSource (value 0); Init
    ''' and the deserialization fallback both set None explicitly.
    ''' </summary>
    Public Enum DataSourceConnectionTypes
        LocalDataSource
        BlueSkyEnterprise
        None
    End Enum

    Private m_ConnectionType As DataSourceConnectionTypes

    ' object variable set at runtime based on the type of model that is selected
    Private m_Model As Object

    ''' <summary>
    ''' GroupFields.Count decides where the date columns start in GetStartingIndexForDateColumns, so
    ''' the group columns come first in that column layout.
    ''' </summary>
    Private m_GroupFields As ArrayList ' array of VIC_GROUPS
    Private m_DateField As String
    Private m_MeasureFields As ArrayList 'array of VIC_MEASURES
    Private m_DataPivotType As DataPivotTypes

    ' the number of years of possible history to include in the forecast
    Private m_YearsOfHistory As Integer
    ''' <summary>
    ''' DailyBuckets is 0 and is what the deserialization fallback picks, while Init starts new
    ''' definitions at MonthlyBuckets.
    ''' </summary>
    Public Enum GroupedIntoTypes
        DailyBuckets
        WeeklyBuckets
        MonthlyBuckets
        QuarterlyBuckets
        YearlyBuckets
    End Enum
    Private m_GroupedIntoType As GroupedIntoTypes

    ''' <summary>
    ''' Init pairs 12 and 12 with MonthlyBuckets; the GroupedIntoType setter does not touch these
    ''' two, so a caller changing the bucket size sets PPY and PPC itself.
    ''' </summary>
    Private m_PPY As Integer ' periods per year
    Private m_PPC As Integer ' periods per cycle
    ''' <summary>
    ''' Date is a value type, so assigning Nothing here stores Date.MinValue (year 1), not an absent
    ''' value; a test for "no date" has to compare against that.
    ''' </summary>
    Private m_StartingDate As Date
    Private m_EndingDate As Date

    ''' <summary>
    ''' These hold column names; the setters accept any string without checking it against the
    ''' dataset's columns.
    ''' </summary>
    Private m_CustomerIdField As String
    Private m_ProductIdField As String
    Private m_SalesDollarsField As String
    Private m_SalesUnitsField As String
    Private m_SalesCostField As String
    Private m_PriceList As String

    ''' <summary>
    ''' Init and the deserialization fallback both start these at "Units"; nothing in this class
    ''' copies LastMeasureSelected into PreviousMeasureSelected when it changes.
    ''' </summary>
    Private m_LastMeasureSelected As String
    Private m_PreviousMeasureSelected As String

    ' set this to automatically pad the history buckets with zeros if any memeber of the array is null or equal to zero
    ' the purpose is to ensure continuation of any multi-sets curve fits that require contiguous time series
    ' so we just get zeros when there is no bucket of historical data
    Private m_PadMissingBucketsWithZeros As Boolean

    ' the caller can set the months past the last update to calc the forecast for
    Private m_Horizon As Integer

    ' will contain the list of historical dates
    Private m_HistoryDates As HistoryBuckets
    ' denote if we will calc the optimistic and pessimistic forecasts
    Private m_CalcOptimisticForecast As Boolean
    Private m_CalcPessimisticForecast As Boolean

    ' indicates the name of the file which stores the definition...
    ' it is also used as the name of the display tab window
    Private m_CurrentFileName As String

    ' // used by the designer/viewer to control
    '   how many save/rebuild operations are required at the user's request
    Private m_IsDirty As Boolean

    ' to assign new sticky note ids when the NoteType.ForecastDefinition
    Private m_StickyNoteCounter As Integer

    ' retain the context of the lqast palette used in the chart
    Private m_LastChartPaletteName As String

    '// new 1/12/2011
    ' used to store the state of the chart's hisotry/optimistic/pessimistic forecast check state
    Private m_ChartShowForecast As Boolean
    Private m_ChartShowHistory As Boolean
    Private m_ChartShowOptimisticPessimistic As Boolean
    Private m_LastCustomerSelected As String
    ' used to store the last re-generation date
    Private m_LastReGenerationDate As DateTime

    ' // 3/14/2011
    ' allows a cell to be selected with a double click
    ' rather than having to single click on a cell
    ' then double click on the cell to edit it
    Private m_UseDblClickToActivateCell As Boolean

    ''' <summary>
    ''' Created empty by Init and by the deserialization fallback, so Views is non-null after either
    ''' path unless a caller assigns Nothing or a stored null is read back.
    ''' </summary>
    Private m_Views As BlueSkyOlapReportViews

    ''' <summary>
    ''' Passes Nothing as the connection, so both the sequence generator and
    ''' ForecastConnectionObject receive Nothing; the id still comes from the generator.
    ''' </summary>
    Public Sub New()
        m_ForecastConnectionObject = Nothing
        Init(m_ForecastConnectionObject)
    End Sub

    Public Sub New(ByVal connObj As DBInstance.DatabaseClasses.ConnectionObject)
        Init(connObj)
    End Sub
    ''' <summary>
    ''' Resets the definition to its defaults and draws a fresh id from the sequence table; the
    ''' constructors call it, and calling it again on an existing instance draws another id and
    ''' discards the prior settings, the model included.
    ''' </summary>
    Public Sub Init(ByVal connObj As DBInstance.DatabaseClasses.ConnectionObject)
        Dim objSequenceGen As ForecastSequenceGenerator
        Dim iNextId As Integer
        ' The generator lives only for this call and is released through Cleanup at the end of
        ' Init, after the id has been read.
        objSequenceGen = New ForecastSequenceGenerator(connObj)
        ' The sequence table is made and seeded on a forecast database that has none yet.
        objSequenceGen.ValidateTable()

        ' Kept so the definition retains the connection it was created against; neither
        ' GetObjectData nor the XML form carries it.
        m_ForecastConnectionObject = connObj
        ' retrieve the next id from the table
        ' the question is...
        ' how can we serialize this DB write to ensure that we get a unique entry
        iNextId = objSequenceGen.GetNextId

        ' With a next sequence value of 57 the id becomes "F57"; m_IdNumber is kept separately and
        ' starts at -1 rather than taking the sequence value.
        m_Id = "F" & iNextId.ToString.Trim
        m_IdNumber = -1
        ' Stored as text in the current culture's short date format, so the same day gives
        ' different strings on machines with different regional settings.
        m_CreatedDate = Now.Date.ToShortDateString
        m_LDS = Nothing
        m_Dataset = Nothing
        m_ConnectionType = DataSourceConnectionTypes.None

        ' object variable set at runtime based on the type of model that is selected
        m_Model = Nothing


        ' Group and measure lists start empty rather than Nothing, so
        ' GetStartingIndexForDateColumns returns 0 on a new definition.
        m_GroupFields = New ArrayList
        m_DateField = ""
        m_MeasureFields = New ArrayList
        m_DataPivotType = DataPivotTypes.RowBased

        ' Together these defaults describe two years of monthly history forecast twelve periods
        ' ahead.
        Me.m_YearsOfHistory = 2
        Me.m_GroupedIntoType = GroupedIntoTypes.MonthlyBuckets

        Me.m_PPY = 12
        Me.m_PPC = 12
        Me.m_Horizon = 12
        Me.m_StartingDate = Nothing
        Me.m_EndingDate = Nothing

        Me.m_CustomerIdField = ""
        Me.m_ProductIdField = ""
        ' Dollar and cost fields default to the literal "None" while units starts as an empty
        ' string, so the two kinds of unset field differ.
        Me.m_SalesDollarsField = "None"
        Me.m_SalesUnitsField = ""
        Me.m_SalesCostField = "None"

        ' Only Init sets IsNew; a deserialized instance never runs Init and keeps m_OpenType at
        ' Opened, the enum's zero value.
        m_OpenType = OpenTypes.IsNew
        m_CurrentFileName = ""
        m_HistoryDates = New HistoryBuckets
        Me.m_PadMissingBucketsWithZeros = True

        m_WebServiceURL = ""
        m_UserName = ""
        m_Password = ""

        m_IsDirty = False

        ' initialized to  revenue units, revenue units
        m_PriceList = "None"
        m_LastMeasureSelected = "Units"
        m_PreviousMeasureSelected = "Units"

        m_CalcOptimisticForecast = False
        m_CalcPessimisticForecast = False
        m_Views = New BlueSkyOlapReportViews
        m_StickyNoteCounter = 0

        ' initialized to Chameleon...default set with cyrovia.rsibarchart
        m_LastChartPaletteName = "Chameleon"
        m_ChartShowForecast = True
        m_ChartShowHistory = True
        m_ChartShowOptimisticPessimistic = True
        m_LastCustomerSelected = ""

        ' As with the start and end dates, this is DateTime.MinValue until a regeneration date is
        ' stored.
        m_LastReGenerationDate = Nothing
        ' 3/14/2011
        m_UseDblClickToActivateCell = False

        ' //cleanup
        If Not objSequenceGen Is Nothing Then
            objSequenceGen.Cleanup()
            objSequenceGen = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds a definition from a serialization stream without calling Init, so no new id is
    ''' drawn and ForecastConnectionObject, CurrentFileName, IsDirty and OpenType stay at their type
    ''' defaults. Each key is read in its own Try because GetValue throws when a key is absent from
    ''' the stream; a missing key then resets only that field. Several fallbacks differ from Init's
    ''' defaults, as noted below.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        Try
            m_Id = CType(info.GetValue("m_Id", GetType(String)), String)
        Catch e As Exception
            m_Id = ""
        End Try

        Try
            m_IdNumber = CType(info.GetValue("m_IdNumber", GetType(Integer)), Integer)
        Catch e As Exception
            m_IdNumber = -1
        End Try

        Try
            m_CreatedDate = CType(info.GetValue("m_CreatedDate", GetType(String)), String)
        Catch e As Exception
            m_CreatedDate = Now.ToShortDateString
        End Try

        Try
            ' A missing LDS or dataset comes back as a new empty object, whereas Init leaves both
            ' Nothing, so after loading these are non-null unless a null was stored.
            m_LDS = CType(info.GetValue("m_LDS", GetType(LocalDataSourceObject)), LocalDataSourceObject)
        Catch e As Exception
            m_LDS = New LocalDataSourceObject
        End Try

        Try
            m_Dataset = CType(info.GetValue("m_Dataset", GetType(DatasetDocument)), DatasetDocument)
        Catch e As Exception
            m_Dataset = New DatasetDocument
        End Try

        Try
            ' Fallback None matches Init.
            m_ConnectionType = CType(info.GetValue("m_ConnectionType", GetType(DataSourceConnectionTypes)), DataSourceConnectionTypes)
        Catch e As Exception
            m_ConnectionType = DataSourceConnectionTypes.None
        End Try

        Try
            ' A missing model leaves Nothing, which GetModelType reads as ExpertSelection and the
            ' other Get... helpers read as Automatic, SameAsLastYear or zero.
            m_Model = CType(info.GetValue("m_Model", GetType(Object)), Object)
        Catch e As Exception
            m_Model = Nothing
        End Try

        Try
            ' The ArrayList created first is replaced by GetValue's result; if the stream holds a
            ' null list, the field ends up Nothing rather than empty, since no exception reaches
            ' the Catch.
            m_GroupFields = New ArrayList
            m_GroupFields = CType(info.GetValue("m_GroupFields", GetType(ArrayList)), ArrayList)
        Catch e As Exception
            m_GroupFields = New ArrayList
        End Try

        Try
            m_DateField = CType(info.GetValue("m_DateField", GetType(String)), String)
        Catch e As Exception
            m_DateField = ""
        End Try

        Try
            m_MeasureFields = New ArrayList
            m_MeasureFields = CType(info.GetValue("m_MeasureFields", GetType(ArrayList)), ArrayList)
        Catch e As Exception
            m_MeasureFields = New ArrayList
        End Try

        Try
            m_DataPivotType = DataPivotTypes.RowBased
            m_DataPivotType = CType(info.GetValue("m_DataPivotType", GetType(DataPivotTypes)), DataPivotTypes)
        Catch e As Exception
            m_DataPivotType = DataPivotTypes.RowBased
        End Try

        Try
            ' Falls back to 0 years, not Init's 2.
            m_YearsOfHistory = CType(info.GetValue("m_YearsOfHistory", GetType(Integer)), Integer)
        Catch e As Exception
            m_YearsOfHistory = 0
        End Try

        Try
            m_GroupedIntoType = GroupedIntoTypes.DailyBuckets
            m_GroupedIntoType = CType(info.GetValue("m_GroupedIntoType", GetType(GroupedIntoTypes)), GroupedIntoTypes)
        Catch e As Exception
            m_GroupedIntoType = GroupedIntoTypes.DailyBuckets
        End Try

        Try
            ' PPY and PPC fall back to 0, not the 12 Init uses.
            m_PPY = CType(info.GetValue("m_PPY", GetType(Integer)), Integer)
        Catch e As Exception
            m_PPY = 0
        End Try

        Try
            m_PPC = CType(info.GetValue("m_PPC", GetType(Integer)), Integer)
        Catch e As Exception
            m_PPC = 0
        End Try

        Try
            m_StartingDate = Nothing
            m_StartingDate = CType(info.GetValue("m_StartingDate", GetType(Date)), Date)
        Catch e As Exception
            m_StartingDate = Nothing
        End Try
        Try
            m_EndingDate = Nothing
            m_EndingDate = CType(info.GetValue("m_EndingDate", GetType(Date)), Date)
        Catch e As Exception
            m_EndingDate = Nothing
        End Try

        Try
            m_Horizon = CType(info.GetValue("m_Horizon", GetType(Integer)), Integer)
        Catch e As Exception
            ' Falls back to 12 periods, matching Init.
            m_Horizon = 12
        End Try

        Try
            ' A missing history list comes back as a new empty HistoryBuckets, the same as Init
            ' creates.
            m_HistoryDates = CType(info.GetValue("m_HistoryDates", GetType(HistoryBuckets)), HistoryBuckets)
        Catch e As Exception
            m_HistoryDates = New HistoryBuckets
        End Try

        Try
            ' Falls back to True, matching Init, so a stream without this key still pads empty
            ' buckets with zeros.
            m_PadMissingBucketsWithZeros = CType(info.GetValue("m_PadMissingBucketsWithZeros", GetType(Boolean)), Boolean)
        Catch e As Exception
            m_PadMissingBucketsWithZeros = True
        End Try

        Try
            m_WebServiceURL = CType(info.GetValue("m_WebServiceURL", GetType(String)), String)
        Catch e As Exception
            m_WebServiceURL = ""
        End Try

        Try
            m_UserName = CType(info.GetValue("m_UserName", GetType(String)), String)
        Catch e As Exception
            m_UserName = ""
        End Try

        Try
            ' The stored text comes back unchanged; if it was set through SetEncryptedPassword it
            ' is still the encrypted form and is read through GetDecryptedPassword.
            m_Password = CType(info.GetValue("m_Password", GetType(String)), String)
        Catch e As Exception
            m_Password = ""
        End Try

        Try
            ' Falls back to -1, while Init never assigns m_UserId, so a new definition holds 0.
            m_UserId = CType(info.GetValue("m_UserId", GetType(Integer)), Integer)
        Catch e As Exception
            m_UserId = -1
        End Try

        Try
            m_CustomerIdField = CType(info.GetValue("m_CustomerIdField", GetType(String)), String)
        Catch e As Exception
            m_CustomerIdField = ""
        End Try
        Try
            m_ProductIdField = CType(info.GetValue("m_ProductIdField", GetType(String)), String)
        Catch e As Exception
            m_ProductIdField = ""
        End Try
        Try
            m_SalesDollarsField = CType(info.GetValue("m_SalesDollarsField", GetType(String)), String)
        Catch e As Exception
            m_SalesDollarsField = "None"
        End Try
        Try
            ' Falls back to "None", although Init starts this field as an empty string.
            m_SalesUnitsField = CType(info.GetValue("m_SalesUnitsField", GetType(String)), String)
        Catch e As Exception
            m_SalesUnitsField = "None"
        End Try
        Try
            m_SalesCostField = CType(info.GetValue("m_SalesCostField", GetType(String)), String)
        Catch e As Exception
            m_SalesCostField = "None"
        End Try

        Try
            m_PriceList = CType(info.GetValue("m_PriceList", GetType(String)), String)
        Catch e As Exception
            m_PriceList = "None"
        End Try
        Try
            m_LastMeasureSelected = CType(info.GetValue("m_LastMeasureSelected", GetType(String)), String)
        Catch e As Exception
            m_LastMeasureSelected = "Units"
        End Try
        Try
            m_PreviousMeasureSelected = CType(info.GetValue("m_PreviousMeasureSelected", GetType(String)), String)
        Catch e As Exception
            m_PreviousMeasureSelected = "Units"
        End Try
        Try
            m_CalcOptimisticForecast = CType(info.GetValue("m_CalcOptimisticForecast", GetType(Boolean)), Boolean)
        Catch e As Exception
            m_CalcOptimisticForecast = False
        End Try
        Try
            m_CalcPessimisticForecast = CType(info.GetValue("m_CalcPessimisticForecast", GetType(Boolean)), Boolean)
        Catch e As Exception
            m_CalcPessimisticForecast = False
        End Try

        Try
            m_Views = CType(info.GetValue("m_Views", GetType(BlueSkyOlapReportViews)), BlueSkyOlapReportViews)
        Catch e As Exception
            m_Views = New BlueSkyOlapReportViews
        End Try

        Try
            ' Restoring the counter lets sticky note ids handed out after loading continue past
            ' those already used.
            m_StickyNoteCounter = CType(info.GetValue("m_StickyNoteCounter", GetType(Integer)), Integer)
        Catch e As Exception
            m_StickyNoteCounter = 0
        End Try

        Try
            m_LastChartPaletteName = CType(info.GetValue("m_LastChartPaletteName", GetType(String)), String)
        Catch e As Exception
            m_LastChartPaletteName = "Chameleon"
        End Try


        Try
            m_ChartShowForecast = CType(info.GetValue("m_ChartShowForecast", GetType(Boolean)), Boolean)
        Catch e As Exception
            m_ChartShowForecast = True
        End Try

        Try
            m_ChartShowHistory = CType(info.GetValue("m_ChartShowHistory", GetType(Boolean)), Boolean)
        Catch e As Exception
            m_ChartShowHistory = True
        End Try

        Try
            m_ChartShowOptimisticPessimistic = CType(info.GetValue("m_ChartShowOptimisticPessimistic", GetType(Boolean)), Boolean)
        Catch e As Exception
            m_ChartShowOptimisticPessimistic = True
        End Try

        Try
            m_LastCustomerSelected = CType(info.GetValue("m_LastCustomerSelected", GetType(String)), String)
        Catch e As Exception
            m_LastCustomerSelected = ""
        End Try


        Try
            m_LastReGenerationDate = Nothing
            m_LastReGenerationDate = CType(info.GetValue("m_LastReGenerationDate", GetType(Date)), Date)
        Catch e As Exception
            m_LastReGenerationDate = Nothing
        End Try

        Try
            m_UseDblClickToActivateCell = CType(info.GetValue("m_UseDblClickToActivateCell", GetType(Boolean)), Boolean)
        Catch e As Exception
            m_UseDblClickToActivateCell = False
        End Try
    End Sub

    ''' <summary>
    ''' Writes each persisted field under the same key string the deserialization constructor reads;
    ''' renaming a key on only one side makes that field load as its fallback instead of raising an
    ''' error. CurrentFileName, IsDirty, OpenType and the connection object are not written.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData

        info.AddValue("m_Id", m_Id)
        info.AddValue("m_IdNumber", m_IdNumber)
        info.AddValue("m_CreatedDate", m_CreatedDate)
        info.AddValue("m_LDS", m_LDS)
        info.AddValue("m_Dataset", m_Dataset)
        info.AddValue("m_ConnectionType", m_ConnectionType)

        ' Model is written as whatever concrete object it holds, so that object's class has to be
        ' serializable by the formatter in use.
        info.AddValue("m_Model", m_Model)
        info.AddValue("m_GroupFields", m_GroupFields)
        info.AddValue("m_DateField", m_DateField)
        info.AddValue("m_MeasureFields", m_MeasureFields)
        info.AddValue("m_DataPivotType", m_DataPivotType)

        info.AddValue("m_YearsOfHistory", m_YearsOfHistory)
        info.AddValue("m_GroupedIntoType", m_GroupedIntoType)
        info.AddValue("m_PPY", m_PPY)
        info.AddValue("m_PPC", m_PPC)
        info.AddValue("m_StartingDate", m_StartingDate)
        info.AddValue("m_EndingDate", m_EndingDate)
        info.AddValue("m_Horizon", m_Horizon)
        info.AddValue("m_HistoryDates", m_HistoryDates)
        info.AddValue("m_PadMissingBucketsWithZeros", m_PadMissingBucketsWithZeros)

        info.AddValue("m_WebServiceURL", m_WebServiceURL)
        info.AddValue("m_UserName", m_UserName)
        info.AddValue("m_Password", m_Password)
        info.AddValue("m_UserId", m_UserId)

        info.AddValue("m_CustomerIdField", m_CustomerIdField)
        info.AddValue("m_ProductIdField", m_ProductIdField)
        info.AddValue("m_SalesDollarsField", m_SalesDollarsField)
        info.AddValue("m_SalesUnitsField", m_SalesUnitsField)
        info.AddValue("m_SalesCostField", m_SalesCostField)

        info.AddValue("m_PriceList", m_PriceList)
        info.AddValue("m_LastMeasureSelected", m_LastMeasureSelected)
        info.AddValue("m_PreviousMeasureSelected", m_PreviousMeasureSelected)
        info.AddValue("m_CalcOptimisticForecast", m_CalcOptimisticForecast)
        info.AddValue("m_CalcPessimisticForecast", m_CalcPessimisticForecast)

        info.AddValue("m_Views", m_Views)

        info.AddValue("m_StickyNoteCounter", m_StickyNoteCounter)

        info.AddValue("m_LastChartPaletteName", m_LastChartPaletteName)

        info.AddValue("m_ChartShowForecast", m_ChartShowForecast)
        info.AddValue("m_ChartShowHistory", m_ChartShowHistory)
        info.AddValue("m_ChartShowOptimisticPessimistic", m_ChartShowOptimisticPessimistic)
        info.AddValue("m_LastCustomerSelected", m_LastCustomerSelected)

        info.AddValue("m_LastReGenerationDate", m_LastReGenerationDate)

        info.AddValue("m_UseDblClickToActivateCell", m_UseDblClickToActivateCell)


    End Sub

    Private m_ForecastConnectionObject As DBInstance.DatabaseClasses.ConnectionObject
    ''' <summary>
    ''' Excluded from XML and from GetObjectData, so after any load this is Nothing until the caller
    ''' assigns it.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property ForecastConnectionObject() As DBInstance.DatabaseClasses.ConnectionObject
        Get
            Return m_ForecastConnectionObject
        End Get
        Set(ByVal value As DBInstance.DatabaseClasses.ConnectionObject)
            m_ForecastConnectionObject = value
        End Set
    End Property

    Public Property Id() As String
        Get
            Return Me.m_Id
        End Get
        Set(ByVal Value As String)
            Me.m_Id = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of Id: Init sets -1 and nothing here derives it from the numeric part of Id.
    ''' </summary>
    Public Property IdNumber() As Integer
        Get
            Return Me.m_IdNumber
        End Get
        Set(ByVal Value As Integer)
            Me.m_IdNumber = Value
        End Set
    End Property
    Public Property CreatedDate() As String
        Get
            Return Me.m_CreatedDate
        End Get
        Set(ByVal Value As String)
            Me.m_CreatedDate = Value
        End Set
    End Property

    Public Property PadMissingBucketsWithZeros() As Boolean
        Get
            Return Me.m_PadMissingBucketsWithZeros
        End Get
        Set(ByVal Value As Boolean)
            Me.m_PadMissingBucketsWithZeros = Value
        End Set
    End Property

    Public Property HistoryDates() As HistoryBuckets
        Get
            Return Me.m_HistoryDates
        End Get
        Set(ByVal Value As HistoryBuckets)
            Me.m_HistoryDates = Value
        End Set
    End Property


    Public Property LDS() As LocalDataSourceObject
        Get
            Return Me.m_LDS
        End Get
        Set(ByVal Value As LocalDataSourceObject)
            Me.m_LDS = Value
        End Set
    End Property
    Public Property Dataset() As DatasetDocument
        Get
            Return Me.m_Dataset
        End Get
        Set(ByVal Value As DatasetDocument)
            Me.m_Dataset = Value
        End Set
    End Property
    Public Property ConnectionType() As DataSourceConnectionTypes
        Get
            Return Me.m_ConnectionType
        End Get
        Set(ByVal Value As DataSourceConnectionTypes)
            Me.m_ConnectionType = Value
        End Set
    End Property

    ''' <summary>
    ''' Typed Object so any of the included model classes can be held; GetModelType maps the held
    ''' type back to a ForecastLogic model, and an unrecognized type maps to ExpertSelection.
    ''' </summary>
    Public Property Model() As Object
        Get
            Return Me.m_Model
        End Get
        Set(ByVal Value As Object)
            Me.m_Model = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the list itself, not a copy, so callers adding or removing items change the
    ''' definition directly; the same holds for MeasureFields.
    ''' </summary>
    Public Property GroupFields() As ArrayList
        Get
            Return Me.m_GroupFields
        End Get
        Set(ByVal Value As ArrayList)
            Me.m_GroupFields = Value
        End Set
    End Property
    Public Property DateField() As String
        Get
            Return Me.m_DateField
        End Get
        Set(ByVal Value As String)
            Me.m_DateField = Value
        End Set
    End Property
    Public Property MeasureFields() As ArrayList
        Get
            Return Me.m_MeasureFields
        End Get
        Set(ByVal Value As ArrayList)
            Me.m_MeasureFields = Value
        End Set
    End Property

    Public Property DataPivotType() As DataPivotTypes
        Get
            Return Me.m_DataPivotType
        End Get
        Set(ByVal Value As DataPivotTypes)
            Me.m_DataPivotType = Value
        End Set
    End Property

    Public Property YearsOfHistory() As Integer
        Get
            Return Me.m_YearsOfHistory
        End Get
        Set(ByVal Value As Integer)
            Me.m_YearsOfHistory = Value
        End Set
    End Property
    Public Property GroupedIntoType() As GroupedIntoTypes
        Get
            Return Me.m_GroupedIntoType
        End Get
        Set(ByVal Value As GroupedIntoTypes)
            Me.m_GroupedIntoType = Value
        End Set
    End Property
    Public Property PPY() As Integer
        Get
            Return Me.m_PPY
        End Get
        Set(ByVal Value As Integer)
            Me.m_PPY = Value
        End Set
    End Property
    Public Property PPC() As Integer
        Get
            Return Me.m_PPC
        End Get
        Set(ByVal Value As Integer)
            Me.m_PPC = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads as Date.MinValue for a definition whose dates were never set, whether it came from
    ''' Init or from the fallback.
    ''' </summary>
    Public Property StartingDate() As Date
        Get
            Return Me.m_StartingDate
        End Get
        Set(ByVal Value As Date)
            Me.m_StartingDate = Value
        End Set
    End Property

    Public Property EndingDate() As Date
        Get
            Return Me.m_EndingDate
        End Get
        Set(ByVal Value As Date)
            Me.m_EndingDate = Value
        End Set
    End Property

    ''' <summary>
    ''' No range check is applied; Init and the deserialization fallback both use 12.
    ''' </summary>
    Public Property Horizon() As Integer
        Get
            Return Me.m_Horizon
        End Get
        Set(ByVal Value As Integer)
            Me.m_Horizon = Value
        End Set
    End Property

    ''' <summary>
    ''' Not persisted in either format; after a binary load it is Nothing until the caller sets it.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property CurrentFileName() As String
        Get
            Return Me.m_CurrentFileName
        End Get
        Set(ByVal Value As String)
            Me.m_CurrentFileName = Value
        End Set
    End Property

    ''' <summary>
    ''' Not saved, so a freshly loaded definition reports False.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property IsDirty() As Boolean
        Get
            Return Me.m_IsDirty
        End Get
        Set(ByVal Value As Boolean)
            Me.m_IsDirty = Value
        End Set
    End Property

    Private m_OpenType As OpenTypes
    <Xml.Serialization.XmlIgnore()> _
    Public Property OpenType() As OpenTypes
        Get
            Return Me.m_OpenType
        End Get
        Set(ByVal Value As OpenTypes)
            Me.m_OpenType = Value
        End Set
    End Property

    ''' <summary>
    ''' Opened is 0, the value any instance not built through Init keeps.
    ''' </summary>
    Public Enum OpenTypes
        Opened
        IsNew
    End Enum

    Public Property WebServiceURL() As String
        Get
            Return Me.m_WebServiceURL
        End Get
        Set(ByVal Value As String)
            Me.m_WebServiceURL = Value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return Me.m_UserName
        End Get
        Set(ByVal Value As String)
            Me.m_UserName = Value
        End Set
    End Property
    Public Property UserId() As Integer
        Get
            Return Me.m_UserId
        End Get
        Set(ByVal Value As Integer)
            Me.m_UserId = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores the string exactly as given, with no encryption; SetEncryptedPassword is the path
    ''' whose result GetDecryptedPassword can read.
    ''' </summary>
    Public Property Password() As String
        Get
            Return Me.m_Password
        End Get
        Set(ByVal Value As String)
            Me.m_Password = Value
        End Set
    End Property

    Public Property CustomerIdField() As String
        Get
            Return Me.m_CustomerIdField
        End Get
        Set(ByVal Value As String)
            Me.m_CustomerIdField = Value
        End Set
    End Property
    Public Property ProductIdField() As String
        Get
            Return Me.m_ProductIdField
        End Get
        Set(ByVal Value As String)
            Me.m_ProductIdField = Value
        End Set
    End Property
    Public Property SalesDollarsField() As String
        Get
            Return Me.m_SalesDollarsField
        End Get
        Set(ByVal Value As String)
            Me.m_SalesDollarsField = Value
        End Set
    End Property
    Public Property SalesUnitsField() As String
        Get
            Return Me.m_SalesUnitsField
        End Get
        Set(ByVal Value As String)
            Me.m_SalesUnitsField = Value
        End Set
    End Property

    Public Property SalesCostField() As String
        Get
            Return Me.m_SalesCostField
        End Get
        Set(ByVal Value As String)
            Me.m_SalesCostField = Value
        End Set
    End Property

    Public Property PriceList() As String
        Get
            Return Me.m_PriceList
        End Get
        Set(ByVal Value As String)
            ' Nothing is checked first so Trim is never called on a null reference; Nothing, ""
            ' and "   " all become "None", while " A " is stored untrimmed.
            If Value Is Nothing Then Value = "None"
            If Value.Trim = "" Then Value = "None"
            Me.m_PriceList = Value
        End Set
    End Property

    Public Property LastMeasureSelected() As String
        Get
            Return Me.m_LastMeasureSelected
        End Get
        Set(ByVal Value As String)
            Me.m_LastMeasureSelected = Value
        End Set
    End Property

    Public Property PreviousMeasureSelected() As String
        Get
            Return Me.m_PreviousMeasureSelected
        End Get
        Set(ByVal Value As String)
            Me.m_PreviousMeasureSelected = Value
        End Set
    End Property

    Public Property CalcOptimisticForecast() As Boolean
        Get
            Return Me.m_CalcOptimisticForecast
        End Get
        Set(ByVal Value As Boolean)
            Me.m_CalcOptimisticForecast = Value
        End Set
    End Property

    Public Property CalcPessimisticForecast() As Boolean
        Get
            Return Me.m_CalcPessimisticForecast
        End Get
        Set(ByVal Value As Boolean)
            Me.m_CalcPessimisticForecast = Value
        End Set
    End Property

    Public Property Views() As BlueSkyOlapReportViews
        Get
            Return Me.m_Views
        End Get
        Set(ByVal Value As BlueSkyOlapReportViews)
            Me.m_Views = Value
        End Set
    End Property

    <Xml.Serialization.XmlIgnore()> _
    Public Property StickyNoteCounter() As Integer
        Get
            ' Every read advances the counter and returns the new value, so read this once per new
            ' sticky note; a second read, even just to inspect it, skips an id. After Init the
            ' first read returns 1. GetObjectData and the XML save both store the field directly,
            ' so saving does not advance it.
            m_StickyNoteCounter += 1
            Return m_StickyNoteCounter
        End Get
        Set(ByVal Value As Integer)
            m_StickyNoteCounter = Value
        End Set
    End Property

    ' Carries the counter in XML under the same element name without advancing it.
    <Xml.Serialization.XmlElement("StickyNoteCounter"), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Property StickyNoteCounterValue() As Integer
        Get
            Return m_StickyNoteCounter
        End Get
        Set(ByVal Value As Integer)
            m_StickyNoteCounter = Value
        End Set
    End Property

    Public Property LastChartPaletteName() As String
        Get
            Return Me.m_LastChartPaletteName
        End Get
        Set(ByVal Value As String)
            m_LastChartPaletteName = Value
        End Set
    End Property
    Public Property ChartShowForecast() As Boolean
        Get
            Return Me.m_ChartShowForecast
        End Get
        Set(ByVal Value As Boolean)
            m_ChartShowForecast = Value
        End Set
    End Property
    Public Property ChartShowHistory() As Boolean
        Get
            Return Me.m_ChartShowHistory
        End Get
        Set(ByVal Value As Boolean)
            m_ChartShowHistory = Value
        End Set
    End Property
    Public Property ChartShowOptimisticPessimistic() As Boolean
        Get
            Return Me.m_ChartShowOptimisticPessimistic
        End Get
        Set(ByVal Value As Boolean)
            m_ChartShowOptimisticPessimistic = Value
        End Set
    End Property

    Public Property LastCustomerSelected() As String
        Get
            Return Me.m_LastCustomerSelected
        End Get
        Set(ByVal Value As String)
            m_LastCustomerSelected = Value
        End Set
    End Property

    Public Property LastReGenerationDate() As DateTime
        Get
            Return Me.m_LastReGenerationDate
        End Get
        Set(ByVal Value As DateTime)
            Me.m_LastReGenerationDate = Value
        End Set
    End Property


    Public Property UseDblClickToActivateCell() As Boolean
        Get
            Return Me.m_UseDblClickToActivateCell
        End Get
        Set(ByVal Value As Boolean)
            m_UseDblClickToActivateCell = Value
        End Set
    End Property

    ''' <summary>
    ''' Encrypts with a key string fixed in this class and overwrites m_Password;
    ''' GetDecryptedPassword builds the Crypto object with the identical key, so the two must change
    ''' together or stored passwords no longer decrypt.
    ''' </summary>
    Public Sub SetEncryptedPassword(ByVal Pwd As String)
        Dim objExport As BrasaZa.CryptographyServices.Crypto

        objExport = New BrasaZa.CryptographyServices.Crypto("ENCRYPTION_KEY_PLACEHOLDER")
        m_Password = objExport.EncryptString(Pwd)
        objExport = Nothing
    End Sub
    ''' <summary>
    ''' Expects m_Password to hold output of EncryptString; a value set through the plain Password
    ''' property, or the empty default, is handed to DecryptString as is.
    ''' </summary>
    Public Function GetDecryptedPassword() As String
        Dim objExport As BrasaZa.CryptographyServices.Crypto

        Dim strPwd As String = ""
        objExport = New BrasaZa.CryptographyServices.Crypto("ENCRYPTION_KEY_PLACEHOLDER")
        strPwd = objExport.DecryptString(m_Password)
        objExport = Nothing
        Return strPwd
    End Function

    ''' <summary>
    ''' Ensures Dataset, its DatasetArray and at least one DatasetQuery exist, in that order because
    ''' each step dereferences the result of the one before; afterwards DatasetArray(0) can be
    ''' indexed. An existing non-empty array is left untouched.
    ''' </summary>
    Public Sub ValidateDataset()
        ' if the connnection type is NOT an LDS object
        ' and the dataset array is not initialized
        If m_Dataset Is Nothing Then
            m_Dataset = New DatasetDocument
        End If

        If m_Dataset.DatasetArray Is Nothing Then
            m_Dataset.DatasetArray = New DatasetQueryCollection
        End If

        If m_Dataset.DatasetArray.Count = 0 Then
            m_Dataset.DatasetArray.Add(New QueryDesignObjects.DatasetQuery)
        End If

    End Sub
    ''' <summary>
    ''' Delegates to the dataset and does nothing when Dataset is Nothing, which is the state Init
    ''' leaves.
    ''' </summary>
    Public Sub SyncronizeSerializedMembers()
        If m_Dataset Is Nothing = False Then
            m_Dataset.SyncronizeSerializedMembers()
        End If
    End Sub
    ''' <summary>
    ''' Same null guard as SyncronizeSerializedMembers; only the dataset's own members are touched,
    ''' none of this class's fields.
    ''' </summary>
    Public Sub InitializeSerializedMembers()
        If m_Dataset Is Nothing = False Then
            m_Dataset.InitializeSerializedMembers()
        End If
    End Sub

    ''' <summary>
    ''' Returns the zero-based column index just past the group columns. With three group fields: 3,
    ''' plus 1 is 4, minus 1 returns 3; with GroupFields Nothing or empty it returns 0. The +1 and
    ''' -1 cancel, so the result always equals the group count.
    ''' </summary>
    Public Function GetStartingIndexForDateColumns() As Integer
        Dim startingColumnIdx As Integer = 0

        If Not GroupFields Is Nothing Then
            startingColumnIdx = GroupFields.Count
        End If

        startingColumnIdx = startingColumnIdx + 1

        Return startingColumnIdx - 1
    End Function

    ''' <summary>
    ''' Checks the model's runtime type in a fixed order and returns the first match, so if one
    ''' model class derives from another, the earlier check decides. Nothing and any unlisted type
    ''' both map to ExpertSelection; fmIntermittent maps to CrostinIntermittent and fmCurveFit to
    ''' CurveFitting.
    ''' </summary>
    Public Function GetModelType() As ForecastLogic.ForecastModels
        ' if null, set it to Expert Selection
        If m_Model Is Nothing Then
            Return ForecastLogic.ForecastModels.ExpertSelection
        End If

        If TypeOf m_Model Is fmExpertSelection Then
            Return ForecastLogic.ForecastModels.ExpertSelection
        End If
        If TypeOf m_Model Is fmExponentialSmoothing Then
            Return ForecastLogic.ForecastModels.ExponentialSmoothing
        End If
        If TypeOf m_Model Is fmBoxJenkins Then
            Return ForecastLogic.ForecastModels.BoxJenkins
        End If

        If TypeOf m_Model Is fmCurveFit Then
            Return ForecastLogic.ForecastModels.CurveFitting
        End If
        If TypeOf m_Model Is fmDiscrete Then
            Return ForecastLogic.ForecastModels.Discrete
        End If
        If TypeOf m_Model Is fmIntermittent Then
            Return ForecastLogic.ForecastModels.CrostinIntermittent
        End If
        If TypeOf m_Model Is fmSimpleMovingAverage Then
            Return ForecastLogic.ForecastModels.SimpleMovingAverage
        End If
        If TypeOf m_Model Is fmVerySimpleModels Then
            Return ForecastLogic.ForecastModels.VerySimpleModel
        End If
        Return ForecastLogic.ForecastModels.ExpertSelection

    End Function


    ''' <summary>
    ''' Only an fmExponentialSmoothing model carries a smoothing type; any other model, Nothing, or
    ''' a SmoothingTypes value without a matching branch gives Automatic.
    ''' </summary>
    Public Function GetExponentialSmoothingType() As ForecastLogic.ExponentialSmoothingTypes
        ' if null, set it to Automatic
        If m_Model Is Nothing Then
            Return ForecastLogic.ExponentialSmoothingTypes.Automatic
        End If

        If TypeOf m_Model Is fmExponentialSmoothing Then
            Dim smoothModel As fmExponentialSmoothing = CType(m_Model, fmExponentialSmoothing)

            If smoothModel.SmoothingType = fmExponentialSmoothing.SmoothingTypes.Automatic Then
                Return ForecastLogic.ExponentialSmoothingTypes.Automatic
            End If
            If smoothModel.SmoothingType = fmExponentialSmoothing.SmoothingTypes.Simple Then
                Return ForecastLogic.ExponentialSmoothingTypes.Simple
            End If
            If smoothModel.SmoothingType = fmExponentialSmoothing.SmoothingTypes.Holt Then
                Return ForecastLogic.ExponentialSmoothingTypes.Holt
            End If
            If smoothModel.SmoothingType = fmExponentialSmoothing.SmoothingTypes.Winters Then
                Return ForecastLogic.ExponentialSmoothingTypes.Winters
            End If
            If smoothModel.SmoothingType = fmExponentialSmoothing.SmoothingTypes.WintersAdditive Then
                Return ForecastLogic.ExponentialSmoothingTypes.WintersAdditive
            End If
        End If
        Return ForecastLogic.ExponentialSmoothingTypes.Automatic
    End Function

    ''' <summary>
    ''' Same pattern for fmVerySimpleModels; FixedForecastValue on the model side maps to FixedValue
    ''' in ForecastLogic, and each unmatched case gives SameAsLastYear.
    ''' </summary>
    Public Function GetVerySimpleModelType() As ForecastLogic.VerySimpleModelTypes
        If m_Model Is Nothing Then
            Return ForecastLogic.VerySimpleModelTypes.SameAsLastYear
        End If

        If TypeOf m_Model Is fmVerySimpleModels Then
            Dim VerySimpleModel As fmVerySimpleModels = CType(m_Model, fmVerySimpleModels)

            If VerySimpleModel.VerySimpleModelType = fmVerySimpleModels.VerySimpleModelTypes.SameAsLastYear Then
                Return ForecastLogic.VerySimpleModelTypes.SameAsLastYear
            End If
            If VerySimpleModel.VerySimpleModelType = fmVerySimpleModels.VerySimpleModelTypes.SameAsLastYearPlusPercent Then
                Return ForecastLogic.VerySimpleModelTypes.SameAsLastYearPlusPercent
            End If
            If VerySimpleModel.VerySimpleModelType = fmVerySimpleModels.VerySimpleModelTypes.SameAsLastYearPlusIncrement Then
                Return ForecastLogic.VerySimpleModelTypes.SameAsLastYearPlusIncrement
            End If
            If VerySimpleModel.VerySimpleModelType = fmVerySimpleModels.VerySimpleModelTypes.FixedForecastValue Then
                Return ForecastLogic.VerySimpleModelTypes.FixedValue
            End If
        End If

        Return ForecastLogic.VerySimpleModelTypes.SameAsLastYear
    End Function

    ''' <summary>
    ''' Returns the model's PlusPercent, or 0 when Model is Nothing or another model type, so a 0
    ''' result cannot tell a real zero percent from no such model.
    ''' </summary>
    Public Function GetVerySimpleModelSALYP() As Decimal
        Dim val As Decimal = 0D
        If m_Model Is Nothing Then
            Return val
        End If

        If TypeOf m_Model Is fmVerySimpleModels Then
            Dim VerySimpleModel As fmVerySimpleModels = CType(m_Model, fmVerySimpleModels)

            val = VerySimpleModel.PlusPercent

        End If


        Return val
    End Function
    ''' <summary>
    ''' Returns PlusIncrement under the same rule: 0 for Nothing or any other model type.
    ''' </summary>
    Public Function GetVerySimpleModelSALYI() As Decimal
        Dim val As Decimal = 0D
        If m_Model Is Nothing Then
            Return val
        End If

        If TypeOf m_Model Is fmVerySimpleModels Then
            Dim VerySimpleModel As fmVerySimpleModels = CType(m_Model, fmVerySimpleModels)

            val = VerySimpleModel.PlusIncrement

        End If


        Return val
    End Function

    ''' <summary>
    ''' Returns FixedForecastValue under the same rule: 0 for Nothing or any other model type.
    ''' </summary>
    Public Function GetVerySimpleModelFIXED() As Decimal
        Dim val As Decimal = 0D
        If m_Model Is Nothing Then
            Return val
        End If

        If TypeOf m_Model Is fmVerySimpleModels Then
            Dim VerySimpleModel As fmVerySimpleModels = CType(m_Model, fmVerySimpleModels)

            val = VerySimpleModel.FixedForecastValue

        End If


        Return val
    End Function


    ''' <summary>
    ''' CurveFittingType is checked first: when it is Automatic the result is Automatic whatever
    ''' CurveFittingCustomType holds. Otherwise the custom type picks Exponential, GrowthCurve,
    ''' Quadratic or StraightLine, and an unmatched custom type falls back to Automatic. For
    ''' example, a non-Automatic fitting type with custom type Quadratic returns Quadratic.
    ''' </summary>
    Public Function GetCurveFitType() As ForecastLogic.CurveFitTypes
        ' if null, set it to Automatic
        If m_Model Is Nothing Then
            Return ForecastLogic.CurveFitTypes.Automatic
        End If

        If TypeOf m_Model Is fmCurveFit Then
            Dim curvefit As fmCurveFit = CType(m_Model, fmCurveFit)

            If curvefit.CurveFittingType = fmCurveFit.CurveFittingTypes.Automatic Then
                Return ForecastLogic.CurveFitTypes.Automatic
            End If
            If curvefit.CurveFittingCustomType = fmCurveFit.CurveFittingCustomTypes.Exponential Then
                Return ForecastLogic.CurveFitTypes.Exponential
            End If
            If curvefit.CurveFittingCustomType = fmCurveFit.CurveFittingCustomTypes.GrowthCurve Then
                Return ForecastLogic.CurveFitTypes.GrowthCurve
            End If
            If curvefit.CurveFittingCustomType = fmCurveFit.CurveFittingCustomTypes.Quadratic Then
                Return ForecastLogic.CurveFitTypes.Quadratic
            End If
            If curvefit.CurveFittingCustomType = fmCurveFit.CurveFittingCustomTypes.StraightLine Then
                Return ForecastLogic.CurveFitTypes.StraightLine
            End If
        End If
        Return ForecastLogic.CurveFitTypes.Automatic
    End Function

End Class
