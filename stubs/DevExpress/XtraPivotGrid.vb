' Stand-in for DevExpress.XtraPivotGrid and DevExpress.Data.PivotGrid (no registry serves DevExpress): the pivot
' grid's fields, options, appearances, event arguments, drill-down rows and view-info types with the members the parts
' call. The control itself, which pivots its DataSource and draws the result, is in XtraPivotGrid.Control.vb.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Data.PivotGrid
Imports DevExpress.Utils
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.XtraPivotGrid.ViewInfo

Namespace DevExpress.Data.PivotGrid
    Public Enum PivotSummaryType
        Count
        Sum
        Min
        Max
        Average
        StdDev
        StdDevp
        Var
        Varp
        Custom
    End Enum

    ''' <summary>How a data cell shows its summary: as it is, as the change from the previous column, or as a share of
    ''' its column's or row's grand total.</summary>
    Public Enum PivotSummaryDisplayType
        [Default]
        AbsoluteVariation
        PercentVariation
        PercentOfColumn
        PercentOfRow
    End Enum
End Namespace

Namespace DevExpress.XtraPivotGrid
    Public Enum PivotArea
        RowArea
        ColumnArea
        FilterArea
        DataArea
    End Enum

    ''' <summary>A KPI graphic draws a cell whose value is -1, 0 or 1 as a small glyph instead of the number.</summary>
    Public Enum PivotKPIGraphic
        None
        ServerDefined
        Shapes
        TrafficLights
        RoadSigns
        Gauge
        ReversedGauge
        Thermometer
        ReversedThermometer
        Cylinder
        ReversedCylinder
        Faces
        VarianceArrow
        StandardArrow
        StatusArrow
        ReversedStatusArrow
    End Enum

    ''' <summary>How a row or column field groups its values; Default keeps each value as it is.</summary>
    Public Enum PivotGroupInterval
        [Default]
        [Date]
        DateDay
        DateDayOfWeek
        DateDayOfYear
        DateWeekOfMonth
        DateWeekOfYear
        DateMonth
        DateQuarter
        DateYear
        YearAge
        MonthAge
        WeekAge
        DayAge
        Hour
    End Enum

    Public Enum PivotSortOrder
        Ascending
        Descending
    End Enum

    ''' <summary>Value and Default sort by the field's values; Custom asks the CustomFieldSort event.</summary>
    Public Enum PivotSortMode
        [Default]
        Value
        Custom
    End Enum

    Public Enum PivotGridValueType
        Value
        Total
        GrandTotal
    End Enum

    Public Enum PivotTotalsLocation
        Near
        Far
    End Enum

    ''' <summary>Tree shows a group's totals on the group's own line, before its members (as Near).</summary>
    Public Enum PivotRowTotalsLocation
        Near
        Far
        Tree
    End Enum

    ''' <summary>Where several data fields are laid out: as the innermost column level or the innermost row level.</summary>
    Public Enum PivotDataArea
        None
        ColumnArea
        RowArea
    End Enum

    Public Enum PivotTopValueType
        Absolute
        Percent
    End Enum

    Public Enum AllowHideFieldsType
        Never
        Always
    End Enum

    Public Enum PivotGridMenuType
        Header
        FieldValue
    End Enum

    Public Enum PivotGridScrolling
        CellsArea
        Control
    End Enum

    Public Enum PivotFilterType
        Excluded
        Included
    End Enum

#Region "Fields"
    Public Class PivotGridFieldOptions
        Public Property AllowEdit As Boolean = True
        Public Property AllowSort As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowFilter As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowDrag As DefaultBoolean = DefaultBoolean.Default
        ''' <summary>Kept: a variation that cannot be worked out (the first column) shows no value whatever it says.</summary>
        Public Property HideEmptyVariationItems As Boolean
    End Class

    Public Class PivotGridFieldAppearances
        ''' <summary>The field's header button.</summary>
        Public ReadOnly Property Header As New AppearanceObject
        ''' <summary>The field's values in the row or column area.</summary>
        Public ReadOnly Property Value As New AppearanceObject
        ''' <summary>The field's total values in the row or column area.</summary>
        Public ReadOnly Property ValueTotal As New AppearanceObject
    End Class

    ''' <summary>The values a field shows or hides: with FilterType Excluded the listed values are hidden, with Included
    ''' only they are shown; ShowBlanks shows or hides rows whose value is empty.</summary>
    Public Class PivotGridFieldFilterValues
        Private ReadOnly m_Field As PivotGridField
        Private ReadOnly m_Values As New List(Of Object)
        Private m_FilterType As PivotFilterType = PivotFilterType.Excluded
        Private m_ShowBlanks As Boolean = True

        Friend Sub New(field As PivotGridField)
            m_Field = field
        End Sub

        Friend Property FilterType As PivotFilterType
            Get
                Return m_FilterType
            End Get
            Set(value As PivotFilterType)
                m_FilterType = value : Changed()
            End Set
        End Property

        Public Property ShowBlanks As Boolean
            Get
                Return m_ShowBlanks
            End Get
            Set(value As Boolean)
                m_ShowBlanks = value : Changed()
            End Set
        End Property

        Public Property ValuesExcluded As Object()
            Get
                Return If(m_FilterType = PivotFilterType.Excluded, m_Values.ToArray(), New Object() {})
            End Get
            Set(value As Object())
                SetValues(value, PivotFilterType.Excluded, m_ShowBlanks)
            End Set
        End Property

        Public Property ValuesIncluded As Object()
            Get
                Return If(m_FilterType = PivotFilterType.Included, m_Values.ToArray(), New Object() {})
            End Get
            Set(value As Object())
                SetValues(value, PivotFilterType.Included, m_ShowBlanks)
            End Set
        End Property

        Public Sub Add(value As Object)
            m_Values.Add(PivotValues.Normalize(value)) : Changed()
        End Sub

        Public Sub Clear()
            m_Values.Clear()
            m_FilterType = PivotFilterType.Excluded
            m_ShowBlanks = True
            Changed()
        End Sub

        Public Sub SetValues(values As Object(), filterType As PivotFilterType, showBlanks As Boolean)
            m_Values.Clear()
            If values IsNot Nothing Then
                For Each v As Object In values
                    m_Values.Add(PivotValues.Normalize(v))
                Next
            End If
            m_FilterType = filterType
            m_ShowBlanks = showBlanks
            Changed()
        End Sub

        Friend Function ToArray() As Object()
            Return m_Values.ToArray()
        End Function

        ''' <summary>True when a row whose (grouped) value is v passes this filter.</summary>
        Friend Function Passes(v As Object) As Boolean
            If v Is Nothing Then Return m_ShowBlanks
            If m_Values.Count = 0 Then Return m_FilterType = PivotFilterType.Excluded
            Dim listed As Boolean = m_Values.Exists(Function(x) PivotValues.AreEqual(x, v))
            Return If(m_FilterType = PivotFilterType.Excluded, Not listed, listed)
        End Function

        Friend ReadOnly Property IsEmpty As Boolean
            Get
                Return m_Values.Count = 0 AndAlso m_FilterType = PivotFilterType.Excluded AndAlso m_ShowBlanks
            End Get
        End Property

        Private Sub Changed()
            If m_Field IsNot Nothing Then m_Field.OnFilterChanged()
        End Sub
    End Class

    ''' <summary>Picks the column whose summary a sort by summary reads: the data field's value where each condition
    ''' field has the condition's value.</summary>
    Public Class PivotGridFieldSortCondition
        Public Sub New(field As PivotGridField, value As Object)
            Me.Field = field
            Me.Value = value
        End Sub
        Public ReadOnly Property Field As PivotGridField
        Public ReadOnly Property Value As Object
    End Class

    ''' <summary>Sorts a row or column field's values by the summary of a data field instead of by the values.</summary>
    Public Class PivotGridFieldSortBySummaryInfo
        Private ReadOnly m_Owner As PivotGridField
        Private m_Field As PivotGridField
        Private m_FieldName As String = ""
        Public ReadOnly Property Conditions As New List(Of PivotGridFieldSortCondition)

        Friend Sub New(owner As PivotGridField)
            m_Owner = owner
        End Sub

        Public Property Field As PivotGridField
            Get
                Return m_Field
            End Get
            Set(value As PivotGridField)
                m_Field = value
                m_FieldName = If(value Is Nothing, "", value.FieldName)
                m_Owner.OnLayoutChanged()
            End Set
        End Property

        Public Property FieldName As String
            Get
                Return m_FieldName
            End Get
            Set(value As String)
                m_FieldName = If(value, "")
                m_Field = Nothing
                m_Owner.OnLayoutChanged()
            End Set
        End Property

        ''' <summary>The data field to sort by: the one set, else the grid's field of that name.</summary>
        Friend Function Resolve(grid As PivotGridControl) As PivotGridField
            If m_Field IsNot Nothing Then Return m_Field
            If m_FieldName = "" OrElse grid Is Nothing Then Return Nothing
            Return grid.Fields.GetFieldByName(m_FieldName)
        End Function
    End Class

    ''' <summary>A field of the pivot grid: a column of the data source (or an unbound value) placed in the row, column,
    ''' filter or data area.</summary>
    Public Class PivotGridField
        Private m_Grid As PivotGridControl
        Private m_Area As PivotArea = PivotArea.FilterArea
        Private m_AreaIndex As Integer = -1
        Private m_Visible As Boolean = True
        Private m_FieldName As String = ""
        Private m_SummaryType As PivotSummaryType = PivotSummaryType.Sum
        Private m_SummaryDisplayType As PivotSummaryDisplayType = PivotSummaryDisplayType.Default
        Private m_GroupInterval As PivotGroupInterval = PivotGroupInterval.Default
        Private m_SortOrder As PivotSortOrder = PivotSortOrder.Ascending
        Private m_SortMode As PivotSortMode = PivotSortMode.Default
        Private m_TopValueCount As Integer
        Private m_TopValueType As PivotTopValueType = PivotTopValueType.Absolute
        Private m_TopValueShowOthers As Boolean
        Private m_UnboundType As DevExpress.Data.UnboundColumnType = DevExpress.Data.UnboundColumnType.Bound
        Private m_Width As Integer = 100

        Public Sub New()
            FilterValues = New PivotGridFieldFilterValues(Me)
            SortBySummaryInfo = New PivotGridFieldSortBySummaryInfo(Me)
        End Sub

        Public Sub New(fieldName As String, area As PivotArea)
            Me.New()
            m_FieldName = If(fieldName, "")
            m_Area = area
        End Sub

        Public Property Name As String = ""
        Public Property Caption As String = ""
        Public Property ImageIndex As Integer = -1
        ''' <summary>An unbound field's values as a DataColumn expression over the data source's columns (e.g.
        ''' "[Dollars] - [Cost]"); without one the CustomUnboundFieldData event gives them.</summary>
        Public Property UnboundExpression As String = ""
        Public Property KPIGraphic As PivotKPIGraphic = PivotKPIGraphic.None
        ''' <summary>Formats values with the cell and value formats (False) or shows them as the data holds them.</summary>
        Public Property UseNativeFormat As DefaultBoolean = DefaultBoolean.Default
        Public Property FieldEdit As DevExpress.XtraEditors.Repository.RepositoryItem
        Public ReadOnly Property CellFormat As New FormatInfo
        Public ReadOnly Property ValueFormat As New FormatInfo
        Public ReadOnly Property Appearance As New PivotGridFieldAppearances
        Public ReadOnly Property Options As New PivotGridFieldOptions
        Public ReadOnly Property FilterValues As PivotGridFieldFilterValues
        Public ReadOnly Property SortBySummaryInfo As PivotGridFieldSortBySummaryInfo

        ''' <summary>The grid that holds the field, Nothing before it is added.</summary>
        Public ReadOnly Property PivotGrid As PivotGridControl
            Get
                Return m_Grid
            End Get
        End Property

        Friend Sub SetGrid(grid As PivotGridControl)
            m_Grid = grid
        End Sub

        ''' <summary>The position of the field in the grid's Fields collection.</summary>
        Public ReadOnly Property Index As Integer
            Get
                Return If(m_Grid Is Nothing, -1, m_Grid.Fields.IndexOf(Me))
            End Get
        End Property

        Public Property FieldName As String
            Get
                Return m_FieldName
            End Get
            Set(value As String)
                m_FieldName = If(value, "") : OnLayoutChanged()
            End Set
        End Property

        ''' <summary>The name an unbound field's values are known by; its FieldName when none is set.</summary>
        Public Property UnboundFieldName As String
            Get
                Return If(m_UnboundFieldName, m_FieldName)
            End Get
            Set(value As String)
                m_UnboundFieldName = value
            End Set
        End Property
        Private m_UnboundFieldName As String

        Public Property UnboundType As DevExpress.Data.UnboundColumnType
            Get
                Return m_UnboundType
            End Get
            Set(value As DevExpress.Data.UnboundColumnType)
                m_UnboundType = value : OnLayoutChanged()
            End Set
        End Property

        Public Property Area As PivotArea
            Get
                Return m_Area
            End Get
            Set(value As PivotArea)
                If m_Area = value Then Return
                m_Area = value
                If m_Grid Is Nothing Then Return
                m_AreaIndex = m_Grid.Fields.NextOrder()
                m_Grid.OnFieldAreaChanged(Me)
            End Set
        End Property

        ''' <summary>The field's position among the visible fields of its area (0 first), -1 when hidden.</summary>
        Public Property AreaIndex As Integer
            Get
                If Not m_Visible Then Return -1
                If m_Grid Is Nothing Then Return m_AreaIndex
                Return m_Grid.Fields.GetAreaFields(m_Area).IndexOf(Me)
            End Get
            Set(value As Integer)
                If m_Grid Is Nothing Then
                    m_AreaIndex = value
                    Return
                End If
                m_Visible = True
                m_Grid.Fields.MoveInArea(Me, value)
                m_Grid.OnFieldAreaChanged(Me)
            End Set
        End Property

        ''' <summary>The order key within the area (kept by the collection).</summary>
        Friend Property AreaOrder As Integer
            Get
                Return m_AreaIndex
            End Get
            Set(value As Integer)
                m_AreaIndex = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(value As Boolean)
                If m_Visible = value Then Return
                m_Visible = value
                If m_Grid IsNot Nothing Then m_Grid.OnFieldAreaChanged(Me)
            End Set
        End Property

        Friend Property Width As Integer
            Get
                Return m_Width
            End Get
            Set(value As Integer)
                m_Width = Math.Max(20, value) : OnViewChanged()
            End Set
        End Property

        ''' <summary>How many text lines a column value of this field shows (its header rows are that much taller).</summary>
        Public Property ColumnValueLineCount As Integer
            Get
                Return m_ColumnValueLineCount
            End Get
            Set(value As Integer)
                m_ColumnValueLineCount = Math.Max(1, value) : OnViewChanged()
            End Set
        End Property
        Private m_ColumnValueLineCount As Integer = 1

        Public Property SummaryType As PivotSummaryType
            Get
                Return m_SummaryType
            End Get
            Set(value As PivotSummaryType)
                m_SummaryType = value : OnLayoutChanged()
            End Set
        End Property

        Public Property SummaryDisplayType As PivotSummaryDisplayType
            Get
                Return m_SummaryDisplayType
            End Get
            Set(value As PivotSummaryDisplayType)
                m_SummaryDisplayType = value : OnLayoutChanged()
            End Set
        End Property

        Public Property GroupInterval As PivotGroupInterval
            Get
                Return m_GroupInterval
            End Get
            Set(value As PivotGroupInterval)
                m_GroupInterval = value : OnLayoutChanged()
            End Set
        End Property

        Public Property SortOrder As PivotSortOrder
            Get
                Return m_SortOrder
            End Get
            Set(value As PivotSortOrder)
                m_SortOrder = value : OnLayoutChanged()
            End Set
        End Property

        Public Property SortMode As PivotSortMode
            Get
                Return m_SortMode
            End Get
            Set(value As PivotSortMode)
                m_SortMode = value : OnLayoutChanged()
            End Set
        End Property

        ''' <summary>With a count above 0 only the first values (after sorting) are shown: that many, or that percent of
        ''' them; with TopValueShowOthers the rest are gathered under "Others".</summary>
        Public Property TopValueCount As Integer
            Get
                Return m_TopValueCount
            End Get
            Set(value As Integer)
                m_TopValueCount = Math.Max(0, value) : OnLayoutChanged()
            End Set
        End Property

        Public Property TopValueType As PivotTopValueType
            Get
                Return m_TopValueType
            End Get
            Set(value As PivotTopValueType)
                m_TopValueType = value : OnLayoutChanged()
            End Set
        End Property

        Public Property TopValueShowOthers As Boolean
            Get
                Return m_TopValueShowOthers
            End Get
            Set(value As Boolean)
                m_TopValueShowOthers = value : OnLayoutChanged()
            End Set
        End Property

        ''' <summary>The type of the field's values: the data source column's, the unbound type's, or Object; a date column
        ''' grouped by a part of its dates (year, month, ...) holds the type of that part, as GetFieldValue hands it back.</summary>
        Public ReadOnly Property DataType As Type
            Get
                Select Case m_UnboundType
                    Case DevExpress.Data.UnboundColumnType.Integer : Return GetType(Integer)
                    Case DevExpress.Data.UnboundColumnType.Decimal : Return GetType(Decimal)
                    Case DevExpress.Data.UnboundColumnType.DateTime : Return GetType(DateTime)
                    Case DevExpress.Data.UnboundColumnType.String : Return GetType(String)
                    Case DevExpress.Data.UnboundColumnType.Boolean : Return GetType(Boolean)
                    Case DevExpress.Data.UnboundColumnType.Object : Return GetType(Object)
                End Select
                Dim t As Type = If(m_Grid Is Nothing, Nothing, m_Grid.SourceType(m_FieldName))
                If t Is GetType(DateTime) AndAlso m_GroupInterval <> PivotGroupInterval.Default AndAlso m_GroupInterval <> PivotGroupInterval.Date Then
                    Return PivotEngine.GroupValue(Date.MinValue, m_GroupInterval).GetType()
                End If
                Return If(t, GetType(Object))
            End Get
        End Property

        ''' <summary>Collapses every value of this field, so the grid shows its totals only.</summary>
        Public Sub CollapseAll()
            If m_Grid IsNot Nothing Then m_Grid.SetFieldExpanded(Me, False)
        End Sub

        Friend Sub ExpandAll()
            If m_Grid IsNot Nothing Then m_Grid.SetFieldExpanded(Me, True)
        End Sub

        Public Overrides Function ToString() As String
            Return If(Caption <> "", Caption, m_FieldName)
        End Function

        ''' <summary>The caption the grid shows: Caption, else the field name.</summary>
        Friend ReadOnly Property HeaderText As String
            Get
                Return ToString()
            End Get
        End Property

        Friend Sub OnFilterChanged()
            If m_Grid IsNot Nothing Then m_Grid.OnFieldFilterChanged(Me)
        End Sub

        Friend Sub OnLayoutChanged()
            If m_Grid IsNot Nothing Then m_Grid.LayoutChanged()
        End Sub

        Friend Sub OnViewChanged()
            If m_Grid IsNot Nothing Then m_Grid.Invalidate()
        End Sub
    End Class

    ''' <summary>The grid's fields, in the order they were added; each area's visible fields are ordered by AreaIndex.</summary>
    Public Class PivotGridFieldCollection
        Inherits CollectionBase
        Private ReadOnly m_Grid As PivotGridControl
        Private m_NextOrder As Integer

        Friend Sub New(grid As PivotGridControl)
            m_Grid = grid
        End Sub

        ''' <summary>Adds a new field with no field name, in the filter area.</summary>
        Public Function Add() As PivotGridField
            Return Add("", PivotArea.FilterArea)
        End Function

        Public Function Add(fieldName As String, area As PivotArea) As PivotGridField
            Dim f As New PivotGridField(fieldName, area)
            Add(f)
            Return f
        End Function

        Public Function Add(field As PivotGridField) As Integer
            Dim requested As Integer = field.AreaOrder
            field.AreaOrder = NextOrder()
            Dim i As Integer = List.Add(field)
            field.SetGrid(m_Grid)
            If requested >= 0 Then MoveInArea(field, requested)
            m_Grid.LayoutChanged()
            Return i
        End Function

        Public Sub Remove(field As PivotGridField)
            If field Is Nothing OrElse Not List.Contains(field) Then Return
            List.Remove(field)
        End Sub

        Protected Overrides Sub OnRemoveComplete(index As Integer, value As Object)
            DirectCast(value, PivotGridField).SetGrid(Nothing)
            m_Grid.LayoutChanged()
        End Sub

        Protected Overrides Sub OnClear()
            For Each f As PivotGridField In List
                f.SetGrid(Nothing)
            Next
        End Sub

        Protected Overrides Sub OnClearComplete()
            m_Grid.LayoutChanged()
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As PivotGridField
            Get
                Return DirectCast(List(index), PivotGridField)
            End Get
        End Property

        ''' <summary>The field of this name (its Name, else its FieldName), Nothing when there is none.</summary>
        Default Public ReadOnly Property Item(name As String) As PivotGridField
            Get
                Return GetFieldByName(name)
            End Get
        End Property

        Friend Function IndexOf(field As PivotGridField) As Integer
            Return List.IndexOf(field)
        End Function

        Friend Function GetFieldByName(name As String) As PivotGridField
            For Each f As PivotGridField In List
                If f.Name = name Then Return f
            Next
            For Each f As PivotGridField In List
                If f.FieldName = name Then Return f
            Next
            Return Nothing
        End Function

        ''' <summary>The visible fields of an area in their order.</summary>
        Friend Function GetAreaFields(area As PivotArea) As List(Of PivotGridField)
            Dim l As New List(Of PivotGridField)
            For Each f As PivotGridField In List
                If f.Area = area AndAlso f.Visible Then l.Add(f)
            Next
            l.Sort(Function(a, b) a.AreaOrder.CompareTo(b.AreaOrder))
            Return l
        End Function

        ''' <summary>Puts a field at a position among its area's visible fields.</summary>
        Friend Sub MoveInArea(field As PivotGridField, index As Integer)
            Dim l As List(Of PivotGridField) = GetAreaFields(field.Area)
            l.Remove(field)
            l.Insert(Math.Max(0, Math.Min(index, l.Count)), field)
            For i As Integer = 0 To l.Count - 1
                l(i).AreaOrder = i
            Next
            m_NextOrder = Math.Max(m_NextOrder, l.Count)
        End Sub

        ''' <summary>An order key after every field's, so a field moved or added goes last in its area.</summary>
        Friend Function NextOrder() As Integer
            m_NextOrder += 1
            For Each f As PivotGridField In List
                m_NextOrder = Math.Max(m_NextOrder, f.AreaOrder + 1)
            Next
            Return m_NextOrder
        End Function
    End Class
#End Region

#Region "Options"
    Public Class PivotGridOptionsBase
        Protected ReadOnly m_Grid As PivotGridControl
        Friend Sub New(grid As PivotGridControl)
            m_Grid = grid
        End Sub
        Protected Sub Changed()
            If m_Grid IsNot Nothing Then m_Grid.LayoutChanged()
        End Sub
    End Class

    Public Class PivotGridOptionsView
        Inherits PivotGridOptionsBase
        Private m_ShowRowTotals As Boolean = True
        Private m_ShowColumnTotals As Boolean = True
        Private m_ShowRowGrandTotals As Boolean = True
        Private m_ShowColumnGrandTotals As Boolean = True
        Private m_ShowTotalsForSingleValues As Boolean
        Private m_ShowGrandTotalsForSingleValues As Boolean
        Private m_RowTotalsLocation As PivotRowTotalsLocation = PivotRowTotalsLocation.Far
        Private m_ColumnTotalsLocation As PivotTotalsLocation = PivotTotalsLocation.Far

        Friend Sub New(grid As PivotGridControl)
            MyBase.New(grid)
        End Sub

        Public Property ShowFilterHeaders As Boolean = True
        Public Property ShowDataHeaders As Boolean = True
        Public Property ShowColumnHeaders As Boolean = True
        Public Property ShowRowHeaders As Boolean = True
        Public Property ShowHorzLines As Boolean = True
        Public Property ShowVertLines As Boolean = True
        Public Property ShowFilterSeparatorBar As Boolean = True
        Public Property ShowColumnGrandTotalHeader As Boolean = True
        Public Property ShowRowGrandTotalHeader As Boolean = True
        ''' <summary>Custom totals are not offered here; the setting is kept.</summary>
        Public Property ShowCustomTotalsForSingleValues As Boolean

        Public Property ShowRowTotals As Boolean
            Get
                Return m_ShowRowTotals
            End Get
            Set(value As Boolean)
                m_ShowRowTotals = value : Changed()
            End Set
        End Property

        Public Property ShowColumnTotals As Boolean
            Get
                Return m_ShowColumnTotals
            End Get
            Set(value As Boolean)
                m_ShowColumnTotals = value : Changed()
            End Set
        End Property

        Public Property ShowRowGrandTotals As Boolean
            Get
                Return m_ShowRowGrandTotals
            End Get
            Set(value As Boolean)
                m_ShowRowGrandTotals = value : Changed()
            End Set
        End Property

        Public Property ShowColumnGrandTotals As Boolean
            Get
                Return m_ShowColumnGrandTotals
            End Get
            Set(value As Boolean)
                m_ShowColumnGrandTotals = value : Changed()
            End Set
        End Property

        ''' <summary>Shows a group's total also when the group holds a single value.</summary>
        Public Property ShowTotalsForSingleValues As Boolean
            Get
                Return m_ShowTotalsForSingleValues
            End Get
            Set(value As Boolean)
                m_ShowTotalsForSingleValues = value : Changed()
            End Set
        End Property

        Public Property ShowGrandTotalsForSingleValues As Boolean
            Get
                Return m_ShowGrandTotalsForSingleValues
            End Get
            Set(value As Boolean)
                m_ShowGrandTotalsForSingleValues = value : Changed()
            End Set
        End Property

        Public Property RowTotalsLocation As PivotRowTotalsLocation
            Get
                Return m_RowTotalsLocation
            End Get
            Set(value As PivotRowTotalsLocation)
                m_RowTotalsLocation = value : Changed()
            End Set
        End Property

        Public Property ColumnTotalsLocation As PivotTotalsLocation
            Get
                Return m_ColumnTotalsLocation
            End Get
            Set(value As PivotTotalsLocation)
                m_ColumnTotalsLocation = value : Changed()
            End Set
        End Property

        ''' <summary>The column totals' location (the row totals follow it through SetBothTotalsLocation).</summary>
        Public Property TotalsLocation As PivotTotalsLocation
            Get
                Return m_ColumnTotalsLocation
            End Get
            Set(value As PivotTotalsLocation)
                ColumnTotalsLocation = value
            End Set
        End Property

        Public Sub SetBothTotalsLocation(location As PivotTotalsLocation)
            m_ColumnTotalsLocation = location
            m_RowTotalsLocation = If(location = PivotTotalsLocation.Near, PivotRowTotalsLocation.Near, PivotRowTotalsLocation.Far)
            Changed()
        End Sub

        ''' <summary>Back to the settings a new grid starts with.</summary>
        Public Sub Reset()
            ShowFilterHeaders = True : ShowDataHeaders = True : ShowColumnHeaders = True : ShowRowHeaders = True
            ShowHorzLines = True : ShowVertLines = True : ShowFilterSeparatorBar = True
            ShowColumnGrandTotalHeader = True : ShowRowGrandTotalHeader = True : ShowCustomTotalsForSingleValues = False
            m_ShowRowTotals = True : m_ShowColumnTotals = True : m_ShowRowGrandTotals = True : m_ShowColumnGrandTotals = True
            m_ShowTotalsForSingleValues = False : m_ShowGrandTotalsForSingleValues = False
            m_RowTotalsLocation = PivotRowTotalsLocation.Far : m_ColumnTotalsLocation = PivotTotalsLocation.Far
            Changed()
        End Sub
    End Class

    Public Class PivotGridOptionsCustomization
        Public Property AllowEdit As Boolean = True
        Public Property AllowDrag As Boolean = True
        Public Property AllowExpand As Boolean = True
        Public Property AllowPrefilter As Boolean = True
        Public Property AllowHideFields As AllowHideFieldsType = AllowHideFieldsType.Always
        Public Property CustomizationFormStyle As Customization.CustomizationFormStyle = Customization.CustomizationFormStyle.Simple
        ''' <summary>The customization form's moves take effect when its Update button is pressed.</summary>
        Public Property DeferredUpdates As Boolean
    End Class

    Public Class PivotGridOptionsBehavior
        Public Property CopyToClipboardWithFieldValues As Boolean
        Public Property EditorShowMode As EditorShowMode = EditorShowMode.Default
        Public Property HorizontalScrolling As PivotGridScrolling = PivotGridScrolling.CellsArea
        ''' <summary>The grid computes on the calling thread here; the setting is kept.</summary>
        Public Property UseAsyncMode As Boolean
    End Class

    Public Class PivotGridOptionsDataField
        Inherits PivotGridOptionsBase
        Private m_Area As PivotDataArea = PivotDataArea.None
        Friend Sub New(grid As PivotGridControl)
            MyBase.New(grid)
        End Sub
        ''' <summary>Where several data fields go; None puts them in the column area.</summary>
        Public Property Area As PivotDataArea
            Get
                Return m_Area
            End Get
            Set(value As PivotDataArea)
                m_Area = value : Changed()
            End Set
        End Property
    End Class

    Public Class PivotGridOptionsFilterPopup
        Public Property AllowFilterTypeChanging As Boolean = True
    End Class

    Public Class PivotGridOptionsData
        Inherits PivotGridOptionsBase
        Private m_AllowCrossGroupVariation As Boolean = True
        Friend Sub New(grid As PivotGridControl)
            MyBase.New(grid)
        End Sub
        ''' <summary>True: the first column of a group varies from the last column of the group before it; False: the
        ''' first column of each group shows no variation.</summary>
        Public Property AllowCrossGroupVariation As Boolean
            Get
                Return m_AllowCrossGroupVariation
            End Get
            Set(value As Boolean)
                m_AllowCrossGroupVariation = value : Changed()
            End Set
        End Property
    End Class

    Public Class PivotGridOptionsPrint
        Public Property UsePrintAppearance As Boolean
        Public Property PrintDataHeaders As DefaultBoolean = DefaultBoolean.Default
        Public Property PrintFilterHeaders As DefaultBoolean = DefaultBoolean.Default
    End Class

    Public Class PivotGridOptionsColumnLayout
        ''' <summary>Fields of the grid that a restored layout does not name are kept (True) or removed.</summary>
        Public Property AddNewColumns As Boolean = True
    End Class

    ''' <summary>What a saved layout holds: the fields (always), their data settings (area, order, summary, sort, filter,
    ''' grouping), their visual settings (widths, captions, formats, view options) and appearances.</summary>
    Public Class PivotGridOptionsLayout
        Inherits OptionsLayoutBase
        Public ReadOnly Property Columns As New PivotGridOptionsColumnLayout
        Public Property StoreAllOptions As Boolean
        Public Property StoreAppearance As Boolean
        Public Property StoreDataSettings As Boolean = True
        Public Property StoreVisualOptions As Boolean = True
    End Class
#End Region

#Region "Appearances"
    Public Class PivotGridAppearances
        Public ReadOnly Property Cell As New AppearanceObject
        Public ReadOnly Property TotalCell As New AppearanceObject
        Public ReadOnly Property GrandTotalCell As New AppearanceObject
        Public ReadOnly Property CustomTotalCell As New AppearanceObject
        Public ReadOnly Property SelectedCell As New AppearanceObject
        Public ReadOnly Property FieldHeader As New AppearanceObject
        Public ReadOnly Property FieldValue As New AppearanceObject
        Public ReadOnly Property FieldValueTotal As New AppearanceObject
        Public ReadOnly Property FieldValueGrandTotal As New AppearanceObject

        ''' <summary>Every appearance by name, as a saved layout keeps them.</summary>
        Friend Function All() As Dictionary(Of String, AppearanceObject)
            Return New Dictionary(Of String, AppearanceObject) From {
                {"Cell", Cell}, {"TotalCell", TotalCell}, {"GrandTotalCell", GrandTotalCell}, {"CustomTotalCell", CustomTotalCell},
                {"SelectedCell", SelectedCell}, {"FieldHeader", FieldHeader}, {"FieldValue", FieldValue},
                {"FieldValueTotal", FieldValueTotal}, {"FieldValueGrandTotal", FieldValueGrandTotal}}
        End Function
    End Class
#End Region

#Region "Format conditions"
    ''' <summary>Gives the data cells whose value meets the condition (between Value1 and Value2, equal to Value1, ...)
    ''' the condition's appearance; Field limits it to one data field, the ApplyTo settings to kinds of cells.</summary>
    Public Class PivotGridStyleFormatCondition
        Public ReadOnly Property Appearance As New AppearanceObject
        Public Property Condition As DevExpress.XtraGrid.FormatConditionEnum = DevExpress.XtraGrid.FormatConditionEnum.None
        Public Property Value1 As Object
        Public Property Value2 As Object
        Public Property Field As PivotGridField
        Public Property Tag As Object
        Public Property ApplyToCell As Boolean = True
        Public Property ApplyToTotalCell As Boolean = True
        Public Property ApplyToGrandTotalCell As Boolean = True
        Public Property ApplyToCustomTotalCell As Boolean = True

        Friend Function Applies(field As PivotGridField, valueType As PivotGridValueType, value As Object) As Boolean
            If Me.Field IsNot Nothing AndAlso field IsNot Me.Field Then Return False
            Select Case valueType
                Case PivotGridValueType.Value : If Not ApplyToCell Then Return False
                Case PivotGridValueType.Total : If Not ApplyToTotalCell Then Return False
                Case PivotGridValueType.GrandTotal : If Not ApplyToGrandTotalCell Then Return False
            End Select
            If value Is Nothing Then Return False
            Dim c1 As Integer = PivotValues.Compare(value, Value1)
            Select Case Condition
                Case DevExpress.XtraGrid.FormatConditionEnum.Equal : Return c1 = 0
                Case DevExpress.XtraGrid.FormatConditionEnum.NotEqual : Return c1 <> 0
                Case DevExpress.XtraGrid.FormatConditionEnum.Greater : Return c1 > 0
                Case DevExpress.XtraGrid.FormatConditionEnum.GreaterOrEqual : Return c1 >= 0
                Case DevExpress.XtraGrid.FormatConditionEnum.Less : Return c1 < 0
                Case DevExpress.XtraGrid.FormatConditionEnum.LessOrEqual : Return c1 <= 0
                Case DevExpress.XtraGrid.FormatConditionEnum.Between
                    Return c1 >= 0 AndAlso PivotValues.Compare(value, Value2) <= 0
                Case DevExpress.XtraGrid.FormatConditionEnum.NotBetween
                    Return c1 < 0 OrElse PivotValues.Compare(value, Value2) > 0
            End Select
            Return False
        End Function
    End Class

    Public Class PivotGridFormatConditionCollection
        Inherits CollectionBase
        Private ReadOnly m_Grid As PivotGridControl
        Friend Sub New(grid As PivotGridControl)
            m_Grid = grid
        End Sub
        Public Function Add(condition As PivotGridStyleFormatCondition) As Integer
            Dim i As Integer = List.Add(condition)
            m_Grid.Invalidate()
            Return i
        End Function
        Protected Overrides Sub OnClearComplete()
            m_Grid.Invalidate()
        End Sub
        Friend Function Items() As List(Of PivotGridStyleFormatCondition)
            Return New List(Of PivotGridStyleFormatCondition)(InnerList.Cast(Of PivotGridStyleFormatCondition)())
        End Function
    End Class
#End Region

#Region "Cells"
    ''' <summary>The data cells: their count, the focused cell, the selection and each cell's information. Cell (x, y) is
    ''' column x and row y of the data area.</summary>
    Public Class PivotGridCells
        Private ReadOnly m_Grid As PivotGridControl
        Friend Sub New(grid As PivotGridControl)
            m_Grid = grid
            MultiSelection = New PivotGridMultiSelection(grid)
        End Sub

        Public ReadOnly Property MultiSelection As PivotGridMultiSelection

        Public ReadOnly Property ColumnCount As Integer
            Get
                Return m_Grid.Engine.ColumnCount
            End Get
        End Property

        Public ReadOnly Property RowCount As Integer
            Get
                Return m_Grid.Engine.RowCount
            End Get
        End Property

        ''' <summary>Setting it moves the focus there and makes that cell the selection.</summary>
        Public Property FocusedCell As Point
            Get
                Return m_Grid.FocusedCellPoint
            End Get
            Set(value As Point)
                m_Grid.SetFocusedCell(value, False)
            End Set
        End Property

        ''' <summary>The rectangle of the block selection (columns x, rows y); empty when nothing is selected.</summary>
        Public ReadOnly Property Selection As Rectangle
            Get
                Return MultiSelection.Bounds
            End Get
        End Property

        Public Function GetCellInfo(columnIndex As Integer, rowIndex As Integer) As PivotCellEventArgs
            If Not m_Grid.Engine.IsCell(columnIndex, rowIndex) Then Return Nothing
            Return New PivotCellEventArgs(m_Grid, columnIndex, rowIndex)
        End Function

        Public Function GetFocusedCellInfo() As PivotCellEventArgs
            Dim p As Point = FocusedCell
            Return GetCellInfo(p.X, p.Y)
        End Function

        ''' <summary>Puts the selected cells' texts on the clipboard, tab between columns, a line a row (with the row and
        ''' column values when OptionsBehavior.CopyToClipboardWithFieldValues is set).</summary>
        Public Sub CopySelectionToClipboard()
            Dim text As String = m_Grid.SelectionText()
            If text <> "" Then Clipboard.SetText(text)
        End Sub
    End Class

    Public Class PivotGridMultiSelection
        Private ReadOnly m_Grid As PivotGridControl
        Private ReadOnly m_Cells As New List(Of Point)

        Friend Sub New(grid As PivotGridControl)
            m_Grid = grid
        End Sub

        Public ReadOnly Property SelectedCells As ReadOnlyCollection(Of Point)
            Get
                Return m_Cells.AsReadOnly()
            End Get
        End Property

        Public Sub SetSelection(cells As Point())
            m_Cells.Clear()
            If cells IsNot Nothing Then
                For Each p As Point In cells
                    If m_Grid.Engine.IsCell(p.X, p.Y) AndAlso Not m_Cells.Contains(p) Then m_Cells.Add(p)
                Next
            End If
            m_Grid.OnSelectionChanged()
        End Sub

        Friend Sub SetWithoutEvent(cells As IEnumerable(Of Point))
            m_Cells.Clear()
            m_Cells.AddRange(cells)
        End Sub

        Friend Function Contains(p As Point) As Boolean
            Return m_Cells.Contains(p)
        End Function

        Friend ReadOnly Property Bounds As Rectangle
            Get
                If m_Cells.Count = 0 Then Return Rectangle.Empty
                Dim l As Integer = Integer.MaxValue, t As Integer = Integer.MaxValue, r As Integer = -1, b As Integer = -1
                For Each p As Point In m_Cells
                    l = Math.Min(l, p.X) : t = Math.Min(t, p.Y) : r = Math.Max(r, p.X) : b = Math.Max(b, p.Y)
                Next
                Return Rectangle.FromLTRB(l, t, r + 1, b + 1)
            End Get
        End Property
    End Class

    ''' <summary>A field value cell of the row or column area: the value of Field spanning data rows (or columns) MinIndex
    ''' to MaxIndex and area levels StartLevel to EndLevel.</summary>
    Public Class FieldValueCell
        Friend Sub New(isColumn As Boolean, field As PivotGridField, value As Object, valueType As PivotGridValueType,
                       startLevel As Integer, endLevel As Integer, minIndex As Integer, maxIndex As Integer, node As Object, dataField As PivotGridField)
            Me.IsColumn = isColumn : Me.Field = field : Me.Value = value : Me.ValueType = valueType
            Me.StartLevel = startLevel : Me.EndLevel = endLevel : Me.MinIndex = minIndex : Me.MaxIndex = maxIndex
            Me.Node = node : Me.DataField = dataField
        End Sub
        Friend ReadOnly Field As PivotGridField
        Friend ReadOnly Value As Object
        Friend ReadOnly ValueType As PivotGridValueType
        Friend ReadOnly StartLevel As Integer
        Public ReadOnly Property EndLevel As Integer
        Friend ReadOnly MinIndex As Integer
        Public ReadOnly Property MaxIndex As Integer
        Friend ReadOnly IsColumn As Boolean
        Friend ReadOnly Node As Object
        Friend ReadOnly DataField As PivotGridField
        Friend Bounds As Rectangle
        Friend Text As String = ""
        Friend HasButton As Boolean
        Friend Collapsed As Boolean
    End Class
#End Region

#Region "Drill-down"
    ''' <summary>The data source rows behind a cell or field value; reading and writing a row's value goes to the data
    ''' source.</summary>
    Public Class PivotDrillDownDataSource
        Implements IEnumerable, IDisposable
        Private ReadOnly m_Grid As PivotGridControl
        Private ReadOnly m_Rows As List(Of Integer)

        Friend Sub New(grid As PivotGridControl, rows As List(Of Integer))
            m_Grid = grid
            m_Rows = rows
        End Sub

        Public ReadOnly Property RowCount As Integer
            Get
                Return m_Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As PivotDrillDownDataRow
            Get
                Return New PivotDrillDownDataRow(m_Grid, index, m_Rows(index))
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim l As New List(Of PivotDrillDownDataRow)
            For i As Integer = 0 To m_Rows.Count - 1
                l.Add(Item(i))
            Next
            Return l.GetEnumerator()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>A data source row: its values by column name or field; writing one writes the data source row.</summary>
    Public Class PivotDrillDownDataRow
        Private ReadOnly m_Grid As PivotGridControl
        Private ReadOnly m_Item As Object

        Friend Sub New(grid As PivotGridControl, index As Integer, listIndex As Integer)
            m_Grid = grid
            Me.Index = index
            ListSourceRowIndex = listIndex
            m_Item = grid.Engine.ListItem(listIndex)
        End Sub

        Friend ReadOnly Index As Integer
        Friend ReadOnly ListSourceRowIndex As Integer

        Default Public Property Item(fieldName As String) As Object
            Get
                Return m_Grid.Engine.GetItemValue(m_Item, fieldName)
            End Get
            Set(value As Object)
                m_Grid.Engine.SetItemValue(m_Item, fieldName, value)
            End Set
        End Property

        ''' <summary>A field's value in this row (an unbound field's as the grid last computed it).</summary>
        Default Public Property Item(field As PivotGridField) As Object
            Get
                If field.UnboundType <> DevExpress.Data.UnboundColumnType.Bound Then Return m_Grid.Engine.GetFieldValue(ListSourceRowIndex, field)
                Return m_Grid.Engine.GetItemValue(m_Item, field.FieldName)
            End Get
            Set(value As Object)
                m_Grid.Engine.SetItemValue(m_Item, field.FieldName, value)
            End Set
        End Property
    End Class
#End Region

#Region "Event arguments"
    ''' <summary>A data cell: its value as shown, its data, row and column fields, and the rows behind it.</summary>
    Public Class PivotCellEventArgs
        Inherits EventArgs
        Protected ReadOnly m_Grid As PivotGridControl

        Friend Sub New(grid As PivotGridControl, columnIndex As Integer, rowIndex As Integer)
            m_Grid = grid
            Me.ColumnIndex = columnIndex
            Me.RowIndex = rowIndex
        End Sub

        Friend ReadOnly ColumnIndex As Integer
        Friend ReadOnly RowIndex As Integer

        Public ReadOnly Property Value As Object
            Get
                Return m_Grid.Engine.GetCellValue(ColumnIndex, RowIndex)
            End Get
        End Property

        Public ReadOnly Property DisplayText As String
            Get
                Return m_Grid.Engine.GetCellText(ColumnIndex, RowIndex)
            End Get
        End Property

        Public ReadOnly Property DataField As PivotGridField
            Get
                Return m_Grid.Engine.CellDataField(ColumnIndex, RowIndex)
            End Get
        End Property

        ''' <summary>The innermost column field of the cell's column (Nothing for a grand total column).</summary>
        Public ReadOnly Property ColumnField As PivotGridField
            Get
                Return m_Grid.Engine.LineField(True, ColumnIndex)
            End Get
        End Property

        Public ReadOnly Property RowField As PivotGridField
            Get
                Return m_Grid.Engine.LineField(False, RowIndex)
            End Get
        End Property

        Public ReadOnly Property ColumnValueType As PivotGridValueType
            Get
                Return m_Grid.Engine.LineValueType(True, ColumnIndex)
            End Get
        End Property

        Public ReadOnly Property RowValueType As PivotGridValueType
            Get
                Return m_Grid.Engine.LineValueType(False, RowIndex)
            End Get
        End Property

        ''' <summary>The value of a row or column field for this cell, Nothing when the cell is not under one.</summary>
        Public Function GetFieldValue(field As PivotGridField) As Object
            Return m_Grid.Engine.CellFieldValue(ColumnIndex, RowIndex, field)
        End Function

        ''' <summary>The row fields of the cell's row, outermost first, down to the cell's row field.</summary>
        Public Function GetRowFields() As PivotGridField()
            Return m_Grid.Engine.LineFields(False, RowIndex)
        End Function

        Public Function CreateDrillDownDataSource() As PivotDrillDownDataSource
            Return New PivotDrillDownDataSource(m_Grid, m_Grid.Engine.CellRows(ColumnIndex, RowIndex))
        End Function
    End Class

    ''' <summary>Lets a handler set the value a data cell shows.</summary>
    Public Class PivotCellValueEventArgs
        Inherits PivotCellEventArgs
        Friend Sub New(grid As PivotGridControl, columnIndex As Integer, rowIndex As Integer, value As Object)
            MyBase.New(grid, columnIndex, rowIndex)
            Me.Value = value
        End Sub

        Public Shadows Property Value As Object

        ''' <summary>The summary of a data field at this cell's row and column, before any handler changed it.</summary>
        Public Function GetCellValue(dataField As PivotGridField) As Object
            Return m_Grid.Engine.SummaryAt(ColumnIndex, RowIndex, dataField)
        End Function
    End Class

    Public Class EditValueChangedEventArgs
        Inherits PivotCellEventArgs
        Friend Sub New(grid As PivotGridControl, columnIndex As Integer, rowIndex As Integer, editor As DevExpress.XtraEditors.TextEdit)
            MyBase.New(grid, columnIndex, rowIndex)
            Me.Editor = editor
        End Sub
        Public ReadOnly Property Editor As DevExpress.XtraEditors.TextEdit
    End Class

    Public Class PivotCustomDrawCellEventArgs
        Inherits PivotCellEventArgs
        Friend Sub New(grid As PivotGridControl, columnIndex As Integer, rowIndex As Integer, graphics As Graphics, bounds As Rectangle,
                       appearance As AppearanceObject, selected As Boolean, focused As Boolean)
            MyBase.New(grid, columnIndex, rowIndex)
            Me.Graphics = graphics
            GraphicsCache = New GraphicsCache(graphics)
            Me.Bounds = bounds
            Me.Appearance = appearance
            Me.Selected = selected
            Me.Focused = focused
        End Sub
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property GraphicsCache As GraphicsCache
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property Appearance As AppearanceObject
        Public ReadOnly Property Selected As Boolean
        Public ReadOnly Property Focused As Boolean
        ''' <summary>True: the handler drew the cell, the grid draws nothing.</summary>
        Public Property Handled As Boolean
    End Class

    ''' <summary>A field value cell: its field, value, kind and the rows behind it.</summary>
    Public Class PivotFieldValueEventArgs
        Inherits EventArgs
        Protected ReadOnly m_Grid As PivotGridControl
        Friend ReadOnly Cell As FieldValueCell

        Friend Sub New(grid As PivotGridControl, cell As FieldValueCell)
            m_Grid = grid
            Me.Cell = cell
        End Sub

        Public ReadOnly Property Field As PivotGridField
            Get
                Return Cell.Field
            End Get
        End Property

        Public ReadOnly Property Value As Object
            Get
                Return Cell.Value
            End Get
        End Property

        Public ReadOnly Property ValueType As PivotGridValueType
            Get
                Return Cell.ValueType
            End Get
        End Property

        Public ReadOnly Property DisplayText As String
            Get
                Return Cell.Text
            End Get
        End Property

        Public ReadOnly Property IsCollapsed As Boolean
            Get
                Return Cell.Collapsed
            End Get
        End Property

        ''' <summary>The grid's view-info data (its ViewInfo finds the cell under a point).</summary>
        Public ReadOnly Property Data As PivotGridViewInfoData
            Get
                Return m_Grid.Data
            End Get
        End Property

        Public Function CreateDrillDownDataSource() As PivotDrillDownDataSource
            Return New PivotDrillDownDataSource(m_Grid, m_Grid.Engine.ValueCellRows(Cell))
        End Function

        ''' <summary>The fields of the levels outside this value's, outermost first.</summary>
        Public Function GetHigherLevelFields() As PivotGridField()
            Dim l As New List(Of PivotGridField)
            Dim n As PivotNode = TryCast(Cell.Node, PivotNode)
            If n IsNot Nothing Then n = n.Parent
            While n IsNot Nothing AndAlso n.Level >= 0
                l.Insert(0, n.Field)
                n = n.Parent
            End While
            Return l.ToArray()
        End Function

        ''' <summary>The value of an outer level's field above this value, Nothing for other fields.</summary>
        Public Function GetHigherLevelFieldValue(field As PivotGridField) As Object
            Dim n As PivotNode = TryCast(Cell.Node, PivotNode)
            If n IsNot Nothing Then n = n.Parent
            While n IsNot Nothing AndAlso n.Level >= 0
                If n.Field Is field Then Return n.Value
                n = n.Parent
            End While
            Return Nothing
        End Function
    End Class

    Public Class PivotCustomDrawFieldValueEventArgs
        Inherits PivotFieldValueEventArgs
        Friend Sub New(grid As PivotGridControl, cell As FieldValueCell, graphics As Graphics, appearance As AppearanceObject, info As PivotFieldsAreaCellViewInfo)
            MyBase.New(grid, cell)
            Me.Graphics = graphics
            Me.Appearance = appearance
            Me.Info = info
        End Sub
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Appearance As AppearanceObject
        Public ReadOnly Property Info As PivotFieldsAreaCellViewInfo
        Public ReadOnly Property Painter As PivotHeaderPainter
            Get
                Return New PivotHeaderPainter(Graphics)
            End Get
        End Property
        Public Property Handled As Boolean
        Public ReadOnly Property Bounds As Rectangle
            Get
                Return Cell.Bounds
            End Get
        End Property
    End Class

    Public Class PivotFieldEventArgs
        Inherits EventArgs
        Friend Sub New(field As PivotGridField)
            Me.Field = field
        End Sub
        Friend ReadOnly Property Field As PivotGridField
    End Class

    Public Class PivotGridMenuEventArgs
        Inherits EventArgs
        Friend Sub New(menuType As PivotGridMenuType, menu As DevExpress.Utils.Menu.DXPopupMenu, field As PivotGridField, hitInfo As PivotGridHitInfo)
            Me.MenuType = menuType : Me.Menu = menu : Me.Field = field : Me.HitInfo = hitInfo
        End Sub
        Public ReadOnly Property MenuType As PivotGridMenuType
        Public ReadOnly Property Menu As DevExpress.Utils.Menu.DXPopupMenu
        Public ReadOnly Property Field As PivotGridField
        Public ReadOnly Property HitInfo As PivotGridHitInfo
    End Class

    ''' <summary>Lets a handler remove field value cells (with their rows or columns) once the grid has laid them out.</summary>
    Public Class PivotCustomFieldValueCellsEventArgs
        Inherits EventArgs
        Private ReadOnly m_Grid As PivotGridControl
        Friend Sub New(grid As PivotGridControl)
            m_Grid = grid
        End Sub

        Public ReadOnly Property ColumnCount As Integer
            Get
                Return m_Grid.Engine.ColumnCount
            End Get
        End Property

        Public ReadOnly Property RowCount As Integer
            Get
                Return m_Grid.Engine.RowCount
            End Get
        End Property

        Public Function GetCellCount(isColumn As Boolean) As Integer
            Return m_Grid.Engine.ValueCells(isColumn).Count
        End Function

        Public Function GetCell(isColumn As Boolean, index As Integer) As FieldValueCell
            Dim l As List(Of FieldValueCell) = m_Grid.Engine.ValueCells(isColumn)
            Return If(index >= 0 AndAlso index < l.Count, l(index), Nothing)
        End Function

        Public Function GetLevelCount(isColumn As Boolean) As Integer
            Return m_Grid.Engine.LevelCount(isColumn)
        End Function

        Public Function GetCellValue(columnIndex As Integer, rowIndex As Integer) As Object
            Return m_Grid.Engine.GetCellValue(columnIndex, rowIndex)
        End Function

        ''' <summary>Removes the cell and the rows (or columns) it spans.</summary>
        Public Sub Remove(cell As FieldValueCell)
            m_Grid.Engine.RemoveLines(cell)
        End Sub
    End Class

    Public Class PivotGridCustomFieldSortEventArgs
        Inherits EventArgs
        Private ReadOnly m_Grid As PivotGridControl
        Friend Sub New(grid As PivotGridControl, field As PivotGridField, value1 As Object, value2 As Object, row1 As Integer, row2 As Integer)
            m_Grid = grid : Me.Field = field : Me.Value1 = value1 : Me.Value2 = value2
            ListSourceRowIndex1 = row1 : ListSourceRowIndex2 = row2
        End Sub
        Public ReadOnly Property Field As PivotGridField
        Public ReadOnly Property Value1 As Object
        Public ReadOnly Property Value2 As Object
        Public ReadOnly Property ListSourceRowIndex1 As Integer
        Public ReadOnly Property ListSourceRowIndex2 As Integer
        Public Property Result As Integer
        Public Property Handled As Boolean
        Public Function GetListSourceColumnValue(listSourceRowIndex As Integer, columnName As String) As Object
            Return m_Grid.Engine.GetListValue(listSourceRowIndex, columnName)
        End Function
    End Class

    ''' <summary>Asks for an unbound field's value in one data source row.</summary>
    Public Class CustomFieldDataEventArgs
        Inherits EventArgs
        Private ReadOnly m_Grid As PivotGridControl
        Friend Sub New(grid As PivotGridControl, field As PivotGridField, listSourceRowIndex As Integer)
            m_Grid = grid : Me.Field = field : Me.ListSourceRowIndex = listSourceRowIndex
        End Sub
        Public ReadOnly Property Field As PivotGridField
        Friend ReadOnly ListSourceRowIndex As Integer
        Public Property Value As Object
        Public Function GetListSourceColumnValue(columnName As String) As Object
            Return m_Grid.Engine.GetListValue(ListSourceRowIndex, columnName)
        End Function
    End Class
#End Region

#Region "Hit information"
    ''' <summary>What lies under a point of the grid: a data cell (CellInfo), a field value (ValueInfo) or a field header.</summary>
    Public Class PivotGridHitInfo
        Friend Sub New(hitPoint As Point, cellInfo As PivotCellEventArgs, valueInfo As PivotFieldValueEventArgs, headerField As PivotGridField)
            Me.HitPoint = hitPoint : Me.CellInfo = cellInfo : Me.ValueInfo = valueInfo : Me.HeaderField = headerField
        End Sub
        Public ReadOnly Property HitPoint As Point
        Public ReadOnly Property CellInfo As PivotCellEventArgs
        Public ReadOnly Property ValueInfo As PivotFieldValueEventArgs
        Friend ReadOnly HeaderField As PivotGridField
    End Class
#End Region

    ''' <summary>Shared value rules: empty values (DBNull) as Nothing, equality and order of mixed values.</summary>
    Friend NotInheritable Class PivotValues
        Private Sub New()
        End Sub

        Friend Shared Function Normalize(v As Object) As Object
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
            Return v
        End Function

        Friend Shared Function AreEqual(a As Object, b As Object) As Boolean
            Return Compare(a, b) = 0
        End Function

        ''' <summary>Nothing first; numbers by value whatever their type; else the values' own order, then their text.</summary>
        Friend Shared Function Compare(a As Object, b As Object) As Integer
            a = Normalize(a) : b = Normalize(b)
            If a Is Nothing Then Return If(b Is Nothing, 0, -1)
            If b Is Nothing Then Return 1
            If IsNumber(a) AndAlso IsNumber(b) Then
                If TypeOf a Is Double OrElse TypeOf a Is Single OrElse TypeOf b Is Double OrElse TypeOf b Is Single Then Return Convert.ToDouble(a).CompareTo(Convert.ToDouble(b))
                Return Convert.ToDecimal(a).CompareTo(Convert.ToDecimal(b))
            End If
            If a.GetType() Is b.GetType() AndAlso TypeOf a Is IComparable Then Return DirectCast(a, IComparable).CompareTo(b)
            If IsNumber(a) OrElse IsNumber(b) Then
                Dim da, db As Decimal
                If Decimal.TryParse(a.ToString(), da) AndAlso Decimal.TryParse(b.ToString(), db) Then Return da.CompareTo(db)
            End If
            Return String.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCulture)
        End Function

        Friend Shared Function IsNumber(v As Object) As Boolean
            Select Case Type.GetTypeCode(v.GetType())
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                     TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    Return True
            End Select
            Return False
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraPivotGrid.Customization
    Public Enum CustomizationFormStyle
        Simple
        Excel2007
    End Enum

    ''' <summary>How the customization form arranges its lists: the hidden fields above the four areas, or the four areas
    ''' only, two by two.</summary>
    Public Enum CustomizationFormLayout
        StackedDefault
        BottomPanelOnly2by2
    End Enum
End Namespace

Namespace DevExpress.XtraPivotGrid.ViewInfo
    ''' <summary>The drawing state of the grid: the focused cell, the data area's size and what lies under a point.</summary>
    Public Class PivotGridViewInfo
        Private ReadOnly m_Data As PivotGridViewInfoData

        Public Sub New(data As PivotGridViewInfoData)
            m_Data = data
        End Sub

        Protected ReadOnly Property VisualItems As PivotVisualItems
            Get
                Return New PivotVisualItems(m_Data.Grid)
            End Get
        End Property

        Protected ReadOnly Property CellsArea As PivotGridCells
            Get
                Return m_Data.Grid.Cells
            End Get
        End Property

        ''' <summary>Moves the focus with the arrow, Home/End and Page keys; with Shift it extends the selection.</summary>
        Public Overridable Sub KeyDown(e As KeyEventArgs)
            m_Data.Grid.MoveFocusByKey(e)
        End Sub

        ''' <summary>The field value cell under a point of the grid, else Nothing.</summary>
        Public Function GetViewInfoAtPoint(pt As Point) As Object
            Dim cell As FieldValueCell = m_Data.Grid.ValueCellAt(pt)
            If cell Is Nothing Then Return Nothing
            Return New PivotFieldsAreaCellViewInfo(cell.Bounds, New AppearanceObject)
        End Function
    End Class

    Public Class PivotVisualItems
        Private ReadOnly m_Grid As PivotGridControl
        Friend Sub New(grid As PivotGridControl)
            m_Grid = grid
        End Sub

        Public Property FocusedCell As Point
            Get
                Return m_Grid.FocusedCellPoint
            End Get
            Set(value As Point)
                m_Grid.SetFocusedCell(value, m_Grid.ExtendSelection)
            End Set
        End Property

        ''' <summary>Starts a new selection at the next focused cell; True drops the cells selected so far.</summary>
        Public Sub StartSelection(clear As Boolean)
            m_Grid.ExtendSelection = False
            If clear Then m_Grid.Cells.MultiSelection.SetWithoutEvent(New Point() {})
        End Sub
    End Class

    ''' <summary>A field value cell as drawn: its bounds in the control, its caption's rectangle and appearance.</summary>
    Public Class PivotFieldsAreaCellViewInfo
        Friend Sub New(bounds As Rectangle, appearance As AppearanceObject)
            ControlBounds = bounds
            Me.Appearance = appearance
            CaptionRect = Rectangle.Inflate(bounds, -3, -2)
        End Sub
        Public ReadOnly Property ControlBounds As Rectangle
        Public ReadOnly Property CaptionRect As Rectangle
        Public ReadOnly Property Appearance As AppearanceObject
    End Class

    ''' <summary>Draws a field value's caption on the graphics it was made for.</summary>
    Public Class PivotHeaderPainter
        Private ReadOnly m_Graphics As Graphics
        Friend Sub New(graphics As Graphics)
            m_Graphics = graphics
        End Sub
        Public Sub DrawCaption(info As PivotFieldsAreaCellViewInfo, text As String, font As Font, brush As Brush, bounds As Rectangle, format As StringFormat)
            m_Graphics.DrawString(text, font, brush, bounds, format)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraPivotGrid.Data
    ''' <summary>A control that view-info data can belong to (the pivot grid).</summary>
    Public Interface IViewInfoControl
    End Interface

    ''' <summary>The grid's view data; it creates the view info (CreateViewInfo may give a derived one).</summary>
    Public Class PivotGridViewInfoData
        Private m_Grid As PivotGridControl
        Private m_ViewInfo As PivotGridViewInfo

        Public Sub New()
        End Sub

        Public Sub New(control As IViewInfoControl)
            m_Grid = TryCast(control, PivotGridControl)
        End Sub

        Protected Overridable Function CreateViewInfo() As PivotGridViewInfo
            Return New PivotGridViewInfo(Me)
        End Function

        Public ReadOnly Property ViewInfo As PivotGridViewInfo
            Get
                If m_ViewInfo Is Nothing Then m_ViewInfo = CreateViewInfo()
                Return m_ViewInfo
            End Get
        End Property

        Friend Property Grid As PivotGridControl
            Get
                Return m_Grid
            End Get
            Set(value As PivotGridControl)
                m_Grid = value
            End Set
        End Property
    End Class
End Namespace

Namespace DevExpress.XtraEditors
    Partial Public Class TextEdit
        ''' <summary>True while the editor holds the focus (the pivot grid's cell editor is this editor).</summary>
        Public ReadOnly Property IsEditorActive As Boolean
            Get
                Return Focused
            End Get
        End Property
    End Class
End Namespace
