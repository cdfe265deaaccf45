' Stand-in for DevExpress.XtraGrid views (no registry serves DevExpress): the column view's data reads and writes,
' sorting, grouping, filtering, totals, format conditions and layout streams over the GridControl's DataView; the
' layout and card views show their columns as the grid's table (cards and carousels are not drawn).
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.XtraGrid
    Public Enum ColumnSortMode
        [Default]
        Value
    End Enum

    Public Enum FormatConditionEnum
        None
        Equal
        NotEqual
        Between
        NotBetween
        Less
        Greater
        GreaterOrEqual
        LessOrEqual
        Expression
    End Enum

    ''' <summary>Cells (or whole rows) whose value meets the condition take its Appearance.</summary>
    Public Class StyleFormatCondition
        Public ReadOnly Property Appearance As New AppearanceObject
        Public Property ApplyToRow As Boolean
        Public Property Column As GridColumn
        Public Property Condition As FormatConditionEnum = FormatConditionEnum.None
        Public Property Expression As String = ""
        Public Property Value1 As Object
        Public Property Value2 As Object
        Public Property Tag As Object
        Friend m_Matches As HashSet(Of DataRow)

        ''' <summary>Whether the row's value of the column (or, for Expression, the row) meets the condition.</summary>
        Friend Function Matches(view As ColumnView, rowHandle As Integer) As Boolean
            If Condition = FormatConditionEnum.Expression Then
                Dim r As DataRow = view.GetDataRow(rowHandle)
                If r Is Nothing OrElse Expression = "" Then Return False
                If m_Matches Is Nothing Then
                    m_Matches = New HashSet(Of DataRow)
                    Try
                        For Each drv As DataRowView In New DataView(r.Table, ColumnView.ToRowFilter(Expression), "", DataViewRowState.CurrentRows)
                            m_Matches.Add(drv.Row)
                        Next
                    Catch ex As Exception When TypeOf ex Is EvaluateException OrElse TypeOf ex Is SyntaxErrorException
                    End Try
                End If
                Return m_Matches.Contains(r)
            End If
            If Column Is Nothing OrElse Condition = FormatConditionEnum.None Then Return False
            Dim v As Object = view.GetRowCellValue(rowHandle, Column)
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return False
            Select Case Condition
                Case FormatConditionEnum.Equal : Return CompareTo(v, Value1) = 0
                Case FormatConditionEnum.NotEqual : Return CompareTo(v, Value1) <> 0
                Case FormatConditionEnum.Less : Return CompareTo(v, Value1) < 0
                Case FormatConditionEnum.LessOrEqual : Return CompareTo(v, Value1) <= 0
                Case FormatConditionEnum.Greater : Return CompareTo(v, Value1) > 0
                Case FormatConditionEnum.GreaterOrEqual : Return CompareTo(v, Value1) >= 0
                Case FormatConditionEnum.Between : Return CompareTo(v, Value1) >= 0 AndAlso CompareTo(v, Value2) <= 0
                Case FormatConditionEnum.NotBetween : Return CompareTo(v, Value1) < 0 OrElse CompareTo(v, Value2) > 0
            End Select
            Return False
        End Function

        ''' <summary>Numbers and dates compare as such (a condition value given as text is read as one), the rest as text.</summary>
        Friend Shared Function CompareTo(v As Object, other As Object) As Integer
            If other Is Nothing OrElse TypeOf other Is DBNull Then Return 1
            If IsNumeric(v) AndAlso IsNumeric(other) AndAlso Not TypeOf v Is Boolean Then Return Convert.ToDecimal(v).CompareTo(Convert.ToDecimal(other))
            If TypeOf v Is Date AndAlso IsDate(other) Then Return CDate(v).CompareTo(CDate(other))
            Return String.Compare(CStr(v), CStr(other), StringComparison.CurrentCulture)
        End Function
    End Class

    Public Class StyleFormatConditionCollection
        Inherits List(Of StyleFormatCondition)

        ''' <summary>Expression matches are worked out once a paint.</summary>
        Friend Sub ClearMatches()
            For Each c As StyleFormatCondition In Me
                c.m_Matches = Nothing
            Next
        End Sub
    End Class

    ''' <summary>A total of a field's values over rows.</summary>
    Public Class GridSummaryItem
        Public Property FieldName As String = ""
        Public Property SummaryType As DevExpress.Data.SummaryItemType = DevExpress.Data.SummaryItemType.None
        Public Property DisplayFormat As String = ""
        Public Property Tag As Object

        ''' <summary>The value in DisplayFormat ("{0}" when there is none); empty for no value.</summary>
        Public Function GetDisplayText(value As Object, isExporting As Boolean) As String
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return ""
            Try
                Return String.Format(If(DisplayFormat = "", "{0}", DisplayFormat), value)
            Catch ex As FormatException
                Return value.ToString()
            End Try
        End Function
    End Class

    ''' <summary>A total shown in each group row.</summary>
    Public Class GridGroupSummaryItem
        Inherits GridSummaryItem
        Public Property ShowInGroupColumnFooter As GridColumn
    End Class

    ''' <summary>A column's footer total; with no FieldName it totals the column's own field.</summary>
    Public Class GridColumnSummaryItem
        Inherits GridSummaryItem
        Friend ReadOnly Owner As GridColumn
        Friend Sub New(owner As GridColumn)
            Me.Owner = owner
        End Sub
    End Class

    Public Class GridGroupSummaryItemCollection
        Inherits List(Of GridSummaryItem)

        ''' <summary>The item totalling the field (given as its name), or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(fieldName As Object) As GridSummaryItem
            Get
                Return Find(Function(i) String.Equals(i.FieldName, CStr(fieldName), StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

    Public Class OptionsColumnLayout
        Public Property StoreLayout As Boolean = True
        Public Property AddNewColumns As Boolean = True
    End Class

    ''' <summary>What a layout stream holds: the columns, the data settings (sorting, grouping, filter, totals), the
    ''' visual options and the appearance.</summary>
    Public Class OptionsLayoutGrid
        Inherits OptionsLayoutBase
        Public ReadOnly Property Columns As New OptionsColumnLayout
        Public Property StoreDataSettings As Boolean = True
        Public Property StoreVisualOptions As Boolean = True
        Public Property StoreAppearance As Boolean
        Public Property StoreAllOptions As Boolean
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Columns
    Public Class GridColumnSortInfo
        Public Sub New(column As GridColumn, sortOrder As DevExpress.Data.ColumnSortOrder)
            Me.Column = column
            Me.SortOrder = sortOrder
        End Sub
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property SortOrder As DevExpress.Data.ColumnSortOrder
    End Class

    ''' <summary>The sort columns in order; the first GroupCount of them group the rows.</summary>
    Public Class GridColumnSortInfoCollection
        Inherits List(Of GridColumnSortInfo)
        Private ReadOnly m_View As ColumnView
        Friend Sub New(view As ColumnView)
            m_View = view
        End Sub
        Public Shadows Sub AddRange(items As IEnumerable(Of GridColumnSortInfo))
            MyBase.AddRange(items)
            m_View.SortingChanged()
        End Sub
    End Class

    Public Class LayoutViewColumn
        Inherits GridColumn
        Public Property LayoutViewField As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Base
    Public Enum ShowButtonModeEnum
        [Default]
        ShowForFocusedCell
    End Enum

    Public Class CellValueChangedEventArgs
        Inherits EventArgs
        Public Sub New(rowHandle As Integer, column As GridColumn, value As Object)
            Me.RowHandle = rowHandle
            Me.Column = column
            Me.Value = value
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property Value As Object
    End Class
    Public Delegate Sub CellValueChangedEventHandler(sender As Object, e As CellValueChangedEventArgs)

    Public Class ColumnEventArgs
        Inherits EventArgs
        Public Sub New(column As GridColumn)
            Me.Column = column
        End Sub
        Public ReadOnly Property Column As GridColumn
    End Class
    Public Delegate Sub ColumnEventHandler(sender As Object, e As ColumnEventArgs)

    Public Class CustomColumnDisplayTextEventArgs
        Inherits EventArgs
        Public Sub New(column As GridColumn, listSourceRowIndex As Integer, displayText As String)
            Me.Column = column
            Me.ListSourceRowIndex = listSourceRowIndex
            Me.DisplayText = displayText
        End Sub
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property ListSourceRowIndex As Integer
        Public Property DisplayText As String
    End Class
    Public Delegate Sub CustomColumnDisplayTextEventHandler(sender As Object, e As CustomColumnDisplayTextEventArgs)

    ''' <summary>Asks for (IsGetData) or hands on (IsSetData) the value of an unbound column in a data-source row.</summary>
    Public Class CustomColumnDataEventArgs
        Inherits EventArgs
        Public Sub New(column As GridColumn, listSourceRowIndex As Integer, value As Object, isGetData As Boolean)
            Me.Column = column
            Me.ListSourceRowIndex = listSourceRowIndex
            Me.Value = value
            Me.IsGetData = isGetData
        End Sub
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property ListSourceRowIndex As Integer
        Public ReadOnly Property IsGetData As Boolean
        Public Property Value As Object
    End Class
    Public Delegate Sub CustomColumnDataEventHandler(sender As Object, e As CustomColumnDataEventArgs)

    ''' <summary>A group row expanding or collapsing (group rows are not shown here).</summary>
    Public Class RowEventArgs
        Inherits EventArgs
    End Class
    Public Delegate Sub RowEventHandler(sender As Object, e As RowEventArgs)

    ''' <summary>A selected cell.</summary>
    Public Class GridCell
        Public Sub New(rowHandle As Integer, column As GridColumn)
            Me.RowHandle = rowHandle
            Me.Column = column
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
    End Class

    ''' <summary>A view with columns over the grid's rows. Row handles are the grid's row indexes, which are also the
    ''' indexes in the data source's DataView (the view sorts and filters that DataView); group rows, which are not
    ''' drawn, have the negative handles -1, -2, ... in the order they start.</summary>
    Public MustInherit Class ColumnView
        Inherits BaseView
        Private m_FilterString As String = ""
        Private m_FilterEnabled As Boolean = True
        Private m_AppliedFilter As String = ""
        Private m_AppliedSort As String = ""
        Private m_AppliedView As DataView
        Private m_GroupCount As Integer

        Public Sub New()
            Columns = New GridColumnCollection(Me)
            SortInfo = New GridColumnSortInfoCollection(Me)
        End Sub

        Public ReadOnly Property Columns As GridColumnCollection
        Public ReadOnly Property SortInfo As GridColumnSortInfoCollection
        Public ReadOnly Property GroupSummary As New GridGroupSummaryItemCollection
        Public ReadOnly Property FormatConditions As New StyleFormatConditionCollection
        Public ReadOnly Property OptionsLayout As New OptionsLayoutGrid
        Public Event CustomColumnDisplayText As CustomColumnDisplayTextEventHandler
        Public Event CustomUnboundColumnData As CustomColumnDataEventHandler
        Public Event CellValueChanged As CellValueChangedEventHandler
        Public Event ColumnWidthChanged As ColumnEventHandler
        Public Event ColumnFilterChanged As EventHandler

        ''' <summary>The list the grid shows: the DataView of a table source, else the source itself.</summary>
        Public ReadOnly Property DataSource As Object
            Get
                Return If(CObj(DataView), If(GridControl Is Nothing, Nothing, GridControl.DataSource))
            End Get
        End Property

        Friend ReadOnly Property DataView As DataView
            Get
                Dim g As GridControl = GridControl
                If g Is Nothing OrElse g.DataSource Is Nothing Then Return Nothing
                If g.BindingContext IsNot Nothing Then
                    Try
                        Dim cm As CurrencyManager = TryCast(g.BindingContext(g.DataSource, g.DataMember), CurrencyManager)
                        If cm IsNot Nothing Then Return TryCast(cm.List, DataView)
                    Catch ex As ArgumentException
                    End Try
                End If
                Dim src As Object = g.DataSource
                If TypeOf src Is DataSet AndAlso g.DataMember <> "" Then src = DirectCast(src, DataSet).Tables(g.DataMember)
                If TypeOf src Is DataTable Then Return DirectCast(src, DataTable).DefaultView
                Return TryCast(src, DataView)
            End Get
        End Property

        Friend ReadOnly Property DataTable As DataTable
            Get
                Dim dv As DataView = DataView
                Return If(dv Is Nothing, Nothing, dv.Table)
            End Get
        End Property

        ''' <summary>A column whose field the data does not hold gets its values from CustomUnboundColumnData.</summary>
        Friend Function IsUnbound(column As GridColumn) As Boolean
            Dim dt As DataTable = DataTable
            Return dt IsNot Nothing AndAlso Not dt.Columns.Contains(column.FieldName)
        End Function

        Private Function ColumnOf(column As Object) As GridColumn
            Return If(TryCast(column, GridColumn), Columns.ColumnByFieldName(column & ""))
        End Function

        ''' <summary>One column for each column of the grid's DataTable (or DataView), in its order; the grid shows them.</summary>
        Public Overrides Sub PopulateColumns()
            Dim dt As DataTable = DataTable
            If dt Is Nothing Then Return
            Columns.Clear()
            For Each c As DataColumn In dt.Columns
                Columns.Add(New GridColumn With {.Name = "col" & c.ColumnName, .FieldName = c.ColumnName, .Caption = c.Caption, .VisibleIndex = Columns.Count})
            Next
            If GridControl IsNot Nothing Then GridControl.ApplyColumns()
        End Sub

        ''' <summary>The value in the row of the column given as a GridColumn or a field name.</summary>
        Public Function GetRowCellValue(rowHandle As Integer, column As Object) As Object
            If column Is Nothing Then Return Nothing
            Dim field As String = If(TypeOf column Is GridColumn, DirectCast(column, GridColumn).FieldName, column & "")
            Dim r As DataRow = GetDataRow(rowHandle)
            If r Is Nothing Then Return Nothing
            If r.Table.Columns.Contains(field) Then Return r(field)
            Dim gc As GridColumn = ColumnOf(column)
            If gc Is Nothing Then Return Nothing
            Dim e As New CustomColumnDataEventArgs(gc, rowHandle, Nothing, True)
            RaiseEvent CustomUnboundColumnData(Me, e)
            Return e.Value
        End Function

        ''' <summary>The value in the focused row of the column given as a GridColumn or a field name.</summary>
        Public Function GetFocusedRowCellValue(column As Object) As Object
            Return GetRowCellValue(FocusedRowHandle, column)
        End Function

        ''' <summary>Writes the value to the row's data row (an unbound column's to CustomUnboundColumnData) and raises
        ''' CellValueChanged.</summary>
        Public Sub SetRowCellValue(rowHandle As Integer, column As Object, value As Object)
            Dim r As DataRow = GetDataRow(rowHandle)
            Dim field As String = If(TypeOf column Is GridColumn, DirectCast(column, GridColumn).FieldName, column & "")
            Dim gc As GridColumn = ColumnOf(column)
            If r Is Nothing Then Return
            If r.Table.Columns.Contains(field) Then
                r(field) = If(value, DBNull.Value)
            ElseIf gc IsNot Nothing Then
                RaiseEvent CustomUnboundColumnData(Me, New CustomColumnDataEventArgs(gc, rowHandle, value, False))
            Else
                Return
            End If
            If gc IsNot Nothing Then RaiseCellValueChanged(rowHandle, gc, value)
        End Sub

        Public Sub SetFocusedRowCellValue(column As Object, value As Object)
            SetRowCellValue(FocusedRowHandle, column, value)
        End Sub

        ''' <summary>The text the cell shows: the value in the column's DisplayFormat, as CustomColumnDisplayText leaves it.</summary>
        Public Function GetRowCellDisplayText(rowHandle As Integer, column As Object) As String
            Dim gc As GridColumn = ColumnOf(column)
            If gc Is Nothing Then Return ""
            Return GetDisplayText(rowHandle, gc, GetRowCellValue(rowHandle, gc))
        End Function

        Friend Function GetDisplayText(rowHandle As Integer, column As GridColumn, value As Object) As String
            Dim text As String = ""
            ' A format string counts only with a format type: with FormatType None no formatting is done.
            Dim fmt As String = If(column.DisplayFormat.FormatType = FormatType.None, "", column.DisplayFormat.FormatString)
            If value IsNot Nothing AndAlso Not TypeOf value Is DBNull Then
                Try
                    If fmt.Contains("{0") Then
                        text = String.Format(fmt, value)
                    ElseIf fmt <> "" AndAlso TypeOf value Is IFormattable Then
                        text = DirectCast(value, IFormattable).ToString(fmt, Nothing)
                    Else
                        text = value.ToString()
                    End If
                Catch ex As FormatException
                    text = value.ToString()
                End Try
            End If
            Dim e As New CustomColumnDisplayTextEventArgs(column, rowHandle, text)
            RaiseEvent CustomColumnDisplayText(Me, e)
            Return e.DisplayText
        End Function

        Friend Sub RaiseCellValueChanged(rowHandle As Integer, column As GridColumn, value As Object)
            RaiseEvent CellValueChanged(Me, New CellValueChangedEventArgs(rowHandle, column, value))
        End Sub

        Friend Sub RaiseColumnWidthChanged(column As GridColumn)
            RaiseEvent ColumnWidthChanged(Me, New ColumnEventArgs(column))
        End Sub

        Public Sub RefreshData()
            If GridControl IsNot Nothing Then GridControl.RefreshDataSource()
        End Sub

        ''' <summary>The row handle of a data-source row (the same index here), or InvalidRowHandle.</summary>
        Public Function GetRowHandle(dataSourceIndex As Integer) As Integer
            Return If(dataSourceIndex >= 0 AndAlso dataSourceIndex < RowCount, dataSourceIndex, GridControl.InvalidRowHandle)
        End Function

        Public Function GetFocusedDataSourceRowIndex() As Integer
            Return If(FocusedRowHandle >= 0, FocusedRowHandle, -1)
        End Function

        Public Function GetVisibleRowHandle(visibleIndex As Integer) As Integer
            Return GetRowHandle(visibleIndex)
        End Function

        ''' <summary>The visible index of a row (its handle here: rows are not grouped).</summary>
        Public Function GetVisibleIndex(rowHandle As Integer) As Integer
            Return rowHandle
        End Function

        ''' <summary>The row after the given one, or InvalidRowHandle after the last.</summary>
        Public Function GetNextVisibleRow(rowHandle As Integer) As Integer
            Return GetRowHandle(rowHandle + 1)
        End Function

        ' ---- filter ----

        ''' <summary>The filter in the grid's criteria syntax ([Field] = 'value', IS NULL, #date#, AND/OR ...).</summary>
        Public Property ActiveFilterString As String
            Get
                Return m_FilterString
            End Get
            Set(value As String)
                m_FilterString = If(value, "")
                ApplyDataSettings()
            End Set
        End Property

        Public Property ActiveFilterEnabled As Boolean
            Get
                Return m_FilterEnabled
            End Get
            Set(value As Boolean)
                m_FilterEnabled = value
                ApplyDataSettings()
            End Set
        End Property

        ''' <summary>The filter the rows are shown under, as the filter panel writes it; empty when none applies.</summary>
        Public ReadOnly Property FilterPanelText As String
            Get
                Return If(m_FilterEnabled, m_FilterString, "")
            End Get
        End Property

        ''' <summary>The criteria as a DataView row filter: == and != become = and &lt;&gt;, and Upper/Lower fall away
        ''' (the DataView compares text without case).</summary>
        Friend Shared Function ToRowFilter(criteria As String) As String
            Dim s As String = criteria.Replace("==", "=").Replace("!=", "<>")
            Return System.Text.RegularExpressions.Regex.Replace(s, "(?i)\b(Upper|Lower)\s*\(([^()]*)\)", "$2")
        End Function

        ' ---- sorting and grouping ----

        ''' <summary>How many of the sort columns group the rows.</summary>
        Public Property GroupCount As Integer
            Get
                Return Math.Min(m_GroupCount, SortInfo.Count)
            End Get
            Set(value As Integer)
                m_GroupCount = Math.Max(0, value)
                SortingChanged()
            End Set
        End Property

        Public ReadOnly Property GroupedColumns As List(Of GridColumn)
            Get
                Dim l As New List(Of GridColumn)
                For i As Integer = 0 To GroupCount - 1
                    l.Add(SortInfo(i).Column)
                Next
                Return l
            End Get
        End Property

        Friend Sub SortingChanged()
            ApplyDataSettings()
            OnGroupingChanged()
        End Sub

        Protected Overridable Sub OnGroupingChanged()
        End Sub

        ''' <summary>Sorts the DataView by the sort settings (then the columns given a SortOrder) and filters it by the
        ''' active filter; ColumnFilterChanged follows a new filter. A filter the DataView cannot read filters nothing.</summary>
        Friend Overrides Sub ApplyDataSettings()
            Dim dv As DataView = DataView
            If dv Is Nothing Then Return
            If dv IsNot m_AppliedView Then
                m_AppliedView = dv
                m_AppliedSort = ""
                m_AppliedFilter = ""
            End If
            Dim keys As New List(Of String), seen As New List(Of GridColumn)
            Dim addKey = Sub(c As GridColumn, order As DevExpress.Data.ColumnSortOrder)
                             If c Is Nothing OrElse seen.Contains(c) OrElse order = DevExpress.Data.ColumnSortOrder.None OrElse Not dv.Table.Columns.Contains(c.FieldName) Then Return
                             seen.Add(c)
                             keys.Add("[" & c.FieldName & "]" & If(order = DevExpress.Data.ColumnSortOrder.Descending, " DESC", " ASC"))
                         End Sub
            For Each si As GridColumnSortInfo In SortInfo
                addKey(si.Column, si.SortOrder)
            Next
            For Each c As GridColumn In Columns
                addKey(c, c.SortOrder)
            Next
            Dim sort As String = String.Join(", ", keys)
            If sort <> m_AppliedSort Then
                m_AppliedSort = sort
                dv.Sort = sort
            End If
            Dim filter As String = If(m_FilterEnabled, ToRowFilter(m_FilterString), "")
            If filter = m_AppliedFilter Then Return
            m_AppliedFilter = filter
            Try
                dv.RowFilter = filter
            Catch ex As Exception When TypeOf ex Is EvaluateException OrElse TypeOf ex Is SyntaxErrorException
                dv.RowFilter = ""
            End Try
            RaiseEvent ColumnFilterChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>The group rows: level, first and last data row of each, in the order they start.</summary>
        Private Function Groups() As List(Of Integer())
            Dim keys As List(Of GridColumn) = GroupedColumns
            Dim list As New List(Of Integer()), open As Integer()() = New Integer(keys.Count - 1)() {}
            For r As Integer = 0 To RowCount - 1
                Dim differs As Integer = If(r = 0, 0, keys.Count)
                For l As Integer = 0 To keys.Count - 1
                    If r > 0 AndAlso Not Equals(GetRowCellValue(r, keys(l)), GetRowCellValue(r - 1, keys(l))) Then differs = l : Exit For
                Next
                For l As Integer = 0 To keys.Count - 1
                    If l >= differs Then
                        open(l) = {l, r, r}
                        list.Add(open(l))
                    Else
                        open(l)(2) = r
                    End If
                Next
            Next
            Return list
        End Function

        ''' <summary>A group row's level (0 for the outermost); data rows are one level below the last group.</summary>
        Public Function GetRowLevel(rowHandle As Integer) As Integer
            If rowHandle >= 0 Then Return GroupCount
            Dim g As List(Of Integer()) = Groups()
            Return If(-rowHandle - 1 < g.Count, g(-rowHandle - 1)(0), 0)
        End Function

        ''' <summary>The first data row of the group row.</summary>
        Public Function GetDataRowHandleByGroupRowHandle(rowHandle As Integer) As Integer
            If rowHandle >= 0 Then Return rowHandle
            Dim g As List(Of Integer()) = Groups()
            Return If(-rowHandle - 1 < g.Count, g(-rowHandle - 1)(1), GridControl.InvalidRowHandle)
        End Function

        ''' <summary>Each group total (by summary item) over the group row's data rows.</summary>
        Public Function GetGroupSummaryValues(rowHandle As Integer) As Hashtable
            Dim h As New Hashtable
            Dim g As List(Of Integer()) = Groups()
            If rowHandle >= 0 OrElse -rowHandle - 1 >= g.Count Then Return h
            Dim grp As Integer() = g(-rowHandle - 1)
            For Each item As GridSummaryItem In GroupSummary
                h(item) = CalcSummary(item, grp(1), grp(2))
            Next
            Return h
        End Function

        ''' <summary>The item's total over the rows first to last: the count of rows, or the sum, average, least or
        ''' greatest of the field's values (empty cells left out); Nothing for no total.</summary>
        Friend Function CalcSummary(item As GridSummaryItem, first As Integer, last As Integer) As Object
            Dim field As String = item.FieldName
            If field = "" AndAlso TypeOf item Is GridColumnSummaryItem Then field = DirectCast(item, GridColumnSummaryItem).Owner.FieldName
            If item.SummaryType = DevExpress.Data.SummaryItemType.Count Then Return Math.Max(0, last - first + 1)
            Dim sum As Decimal, n As Integer, best As Object = Nothing
            For r As Integer = first To last
                Dim v As Object = GetRowCellValue(r, field)
                If v Is Nothing OrElse TypeOf v Is DBNull Then Continue For
                Select Case item.SummaryType
                    Case DevExpress.Data.SummaryItemType.Sum, DevExpress.Data.SummaryItemType.Average
                        If IsNumeric(v) Then sum += Convert.ToDecimal(v) : n += 1
                    Case DevExpress.Data.SummaryItemType.Min
                        If best Is Nothing OrElse StyleFormatCondition.CompareTo(v, best) < 0 Then best = v
                    Case DevExpress.Data.SummaryItemType.Max
                        If best Is Nothing OrElse StyleFormatCondition.CompareTo(v, best) > 0 Then best = v
                End Select
            Next
            Select Case item.SummaryType
                Case DevExpress.Data.SummaryItemType.Sum : Return sum
                Case DevExpress.Data.SummaryItemType.Average : Return If(n = 0, Nothing, CObj(sum / n))
            End Select
            Return best
        End Function

        ' ---- layout streams ----

        ''' <summary>The view's visual options, written to and read from a layout stream.</summary>
        Protected Overridable ReadOnly Property VisualOptions As Object
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>Writes the layout (as OptionsLayout says) as XML.</summary>
        Public Sub SaveLayoutToStream(stream As IO.Stream)
            SaveLayoutToStream(stream, OptionsLayout)
        End Sub

        ''' <summary>Writes the layout as XML: all of it for FullLayout, else the parts the options name.</summary>
        Public Sub SaveLayoutToStream(stream As IO.Stream, options As OptionsLayoutBase)
            Dim ol As OptionsLayoutGrid = TryCast(options, OptionsLayoutGrid)
            If ol Is Nothing Then ol = If(options Is OptionsLayoutBase.FullLayout, New OptionsLayoutGrid With {.StoreAppearance = True, .StoreAllOptions = True}, OptionsLayout)
            Dim doc As New Xml.XmlDocument
            Dim root As Xml.XmlElement = DirectCast(doc.AppendChild(doc.CreateElement("GridLayout")), Xml.XmlElement)
            Dim look As Boolean = ol.StoreAppearance OrElse ol.StoreAllOptions
            Dim font As TypeConverter = TypeDescriptor.GetConverter(GetType(Font))
            If ol.Columns.StoreLayout Then
                For Each c As GridColumn In Columns
                    Dim e As Xml.XmlElement = AddElement(root, "Column", "Name", c.Name, "FieldName", c.FieldName, "Caption", c.Caption, "VisibleIndex", c.VisibleIndex,
                                                         "Width", c.Width, "Fixed", c.Fixed, "FormatString", c.DisplayFormat.FormatString, "FormatType", c.DisplayFormat.FormatType, "UnboundType", c.UnboundType)
                    If ol.StoreDataSettings Then SetAttributes(e, "SortOrder", c.SortOrder, "SummaryType", c.SummaryItem.SummaryType, "SummaryField", c.SummaryItem.FieldName, "SummaryFormat", c.SummaryItem.DisplayFormat)
                    If look Then
                        SetAttributes(e, "HeaderAlignment", c.AppearanceHeader.TextOptions.HAlignment, "HeaderForeColor", ColorTranslator.ToHtml(c.AppearanceHeader.ForeColor),
                                      "CellBackColor", ColorTranslator.ToHtml(c.AppearanceCell.BackColor), "CellForeColor", ColorTranslator.ToHtml(c.AppearanceCell.ForeColor))
                        If c.AppearanceHeader.Font IsNot Nothing Then e.SetAttribute("HeaderFont", font.ConvertToInvariantString(c.AppearanceHeader.Font))
                        If c.AppearanceCell.Font IsNot Nothing Then e.SetAttribute("CellFont", font.ConvertToInvariantString(c.AppearanceCell.Font))
                    End If
                Next
            End If
            If ol.StoreDataSettings Then
                AddElement(root, "Filter", "Text", m_FilterString, "Enabled", m_FilterEnabled, "GroupCount", m_GroupCount)
                For Each si As GridColumnSortInfo In SortInfo
                    AddElement(root, "Sort", "FieldName", si.Column.FieldName, "SortOrder", si.SortOrder)
                Next
                For Each item As GridSummaryItem In GroupSummary
                    Dim footer As GridGroupSummaryItem = TryCast(item, GridGroupSummaryItem)
                    AddElement(root, "GroupSummary", "FieldName", item.FieldName, "SummaryType", item.SummaryType, "DisplayFormat", item.DisplayFormat, "Tag", item.Tag & "",
                               "Footer", If(footer Is Nothing OrElse footer.ShowInGroupColumnFooter Is Nothing, "", footer.ShowInGroupColumnFooter.FieldName))
                Next
            End If
            If VisualOptions IsNot Nothing AndAlso (ol.StoreVisualOptions OrElse ol.StoreAllOptions) Then
                Dim e As Xml.XmlElement = AddElement(root, "View")
                For Each p As Reflection.PropertyInfo In VisualOptions.GetType().GetProperties()
                    If p.CanWrite AndAlso (p.PropertyType.IsPrimitive OrElse p.PropertyType.IsEnum) Then e.SetAttribute(p.Name, p.GetValue(VisualOptions, Nothing).ToString())
                Next
            End If
            doc.Save(stream)
        End Sub

        Public Sub RestoreLayoutFromStream(stream As IO.Stream, options As OptionsLayoutBase)
            RestoreLayoutFromStream(stream)
        End Sub

        ''' <summary>Reads a layout written by SaveLayoutToStream: the columns it names take its settings (a column the view
        ''' lacks is added), and what it holds of sorting, grouping, filter, totals and options replaces the view's.</summary>
        Public Sub RestoreLayoutFromStream(stream As IO.Stream)
            Dim doc As New Xml.XmlDocument
            doc.Load(stream)
            Dim root As Xml.XmlElement = doc.DocumentElement
            Dim font As TypeConverter = TypeDescriptor.GetConverter(GetType(Font))
            Dim named As New List(Of GridColumn)
            For Each e As Xml.XmlElement In root.SelectNodes("Column")
                Dim c As GridColumn = Columns.Find(Function(x) x.Name <> "" AndAlso x.Name = e.GetAttribute("Name"))
                If c Is Nothing Then c = Columns.ColumnByFieldName(e.GetAttribute("FieldName"))
                If c Is Nothing Then
                    c = New GridColumn With {.Name = e.GetAttribute("Name"), .FieldName = e.GetAttribute("FieldName")}
                    Columns.Add(c)
                End If
                named.Add(c)
                c.Caption = e.GetAttribute("Caption")
                c.VisibleIndex = CInt(e.GetAttribute("VisibleIndex"))
                c.Width = CInt(e.GetAttribute("Width"))
                c.Fixed = ParseEnum(Of FixedStyle)(e, "Fixed")
                c.DisplayFormat.FormatString = e.GetAttribute("FormatString")
                c.DisplayFormat.FormatType = ParseEnum(Of FormatType)(e, "FormatType")
                c.UnboundType = ParseEnum(Of DevExpress.Data.UnboundColumnType)(e, "UnboundType")
                If e.HasAttribute("SortOrder") Then
                    c.SortOrder = ParseEnum(Of DevExpress.Data.ColumnSortOrder)(e, "SortOrder")
                    c.SummaryItem.SummaryType = ParseEnum(Of DevExpress.Data.SummaryItemType)(e, "SummaryType")
                    c.SummaryItem.FieldName = e.GetAttribute("SummaryField")
                    c.SummaryItem.DisplayFormat = e.GetAttribute("SummaryFormat")
                End If
                If e.HasAttribute("HeaderAlignment") Then
                    c.AppearanceHeader.TextOptions.HAlignment = ParseEnum(Of HorzAlignment)(e, "HeaderAlignment")
                    c.AppearanceHeader.ForeColor = ColorTranslator.FromHtml(e.GetAttribute("HeaderForeColor"))
                    c.AppearanceCell.BackColor = ColorTranslator.FromHtml(e.GetAttribute("CellBackColor"))
                    c.AppearanceCell.ForeColor = ColorTranslator.FromHtml(e.GetAttribute("CellForeColor"))
                    If e.HasAttribute("HeaderFont") Then c.AppearanceHeader.Font = DirectCast(font.ConvertFromInvariantString(e.GetAttribute("HeaderFont")), Font)
                    If e.HasAttribute("CellFont") Then c.AppearanceCell.Font = DirectCast(font.ConvertFromInvariantString(e.GetAttribute("CellFont")), Font)
                End If
            Next
            If named.Count > 0 AndAlso Not OptionsLayout.Columns.AddNewColumns Then Columns.RemoveAll(Function(c) Not named.Contains(c))
            Dim f As Xml.XmlElement = DirectCast(root.SelectSingleNode("Filter"), Xml.XmlElement)
            If f IsNot Nothing Then
                SortInfo.Clear()
                For Each e As Xml.XmlElement In root.SelectNodes("Sort")
                    Dim c As GridColumn = Columns.ColumnByFieldName(e.GetAttribute("FieldName"))
                    If c IsNot Nothing Then SortInfo.Add(New GridColumnSortInfo(c, ParseEnum(Of DevExpress.Data.ColumnSortOrder)(e, "SortOrder")))
                Next
                m_GroupCount = CInt(f.GetAttribute("GroupCount"))
                GroupSummary.Clear()
                For Each e As Xml.XmlElement In root.SelectNodes("GroupSummary")
                    GroupSummary.Add(New GridGroupSummaryItem With {.FieldName = e.GetAttribute("FieldName"), .SummaryType = ParseEnum(Of DevExpress.Data.SummaryItemType)(e, "SummaryType"),
                                     .DisplayFormat = e.GetAttribute("DisplayFormat"), .Tag = e.GetAttribute("Tag"), .ShowInGroupColumnFooter = Columns.ColumnByFieldName(e.GetAttribute("Footer"))})
                Next
                m_FilterString = f.GetAttribute("Text")
                m_FilterEnabled = CBool(f.GetAttribute("Enabled"))
            End If
            Dim v As Xml.XmlElement = DirectCast(root.SelectSingleNode("View"), Xml.XmlElement)
            If v IsNot Nothing AndAlso VisualOptions IsNot Nothing Then
                For Each p As Reflection.PropertyInfo In VisualOptions.GetType().GetProperties()
                    If p.CanWrite AndAlso v.HasAttribute(p.Name) Then p.SetValue(VisualOptions, If(p.PropertyType.IsEnum, [Enum].Parse(p.PropertyType, v.GetAttribute(p.Name)), Convert.ChangeType(v.GetAttribute(p.Name), p.PropertyType, Globalization.CultureInfo.InvariantCulture)), Nothing)
                Next
            End If
            If GridControl IsNot Nothing Then
                ApplyOptions()
                ApplyDataSettings()
                OnGroupingChanged()
                GridControl.ApplyColumns()
                GridControl.Invalidate()
            End If
        End Sub

        Private Shared Function AddElement(parent As Xml.XmlElement, name As String, ParamArray attributes As Object()) As Xml.XmlElement
            Dim e As Xml.XmlElement = DirectCast(parent.AppendChild(parent.OwnerDocument.CreateElement(name)), Xml.XmlElement)
            SetAttributes(e, attributes)
            Return e
        End Function

        Private Shared Sub SetAttributes(e As Xml.XmlElement, ParamArray attributes As Object())
            For i As Integer = 0 To attributes.Length - 2 Step 2
                e.SetAttribute(CStr(attributes(i)), Convert.ToString(attributes(i + 1), Globalization.CultureInfo.InvariantCulture))
            Next
        End Sub

        Private Shared Function ParseEnum(Of T)(e As Xml.XmlElement, name As String) As T
            Return DirectCast([Enum].Parse(GetType(T), e.GetAttribute(name)), T)
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Base.ViewInfo
    ''' <summary>The layout a view paints.</summary>
    Public Class BaseViewInfo
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Public Class GridOptionsFilter
        Public Property AllowColumnMRUFilterList As Boolean = True
        Public Property AllowFilterEditor As Boolean = True
        Public Property AllowMRUFilterList As Boolean = True
        Public Property UseNewCustomFilterDialog As Boolean
    End Class

    Public Class RowCellStyleEventArgs
        Inherits EventArgs
        Public Sub New(rowHandle As Integer, column As GridColumn, cellValue As Object, appearance As AppearanceObject)
            Me.RowHandle = rowHandle
            Me.Column = column
            Me.CellValue = cellValue
            Me.Appearance = appearance
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property CellValue As Object
        Public ReadOnly Property Appearance As AppearanceObject
    End Class
    Public Delegate Sub RowCellStyleEventHandler(sender As Object, e As RowCellStyleEventArgs)

    Public Class RowCellClickEventArgs
        Inherits EventArgs
        Public Sub New(rowHandle As Integer)
            Me.RowHandle = rowHandle
        End Sub
        Public ReadOnly Property RowHandle As Integer
    End Class
    Public Delegate Sub RowCellClickEventHandler(sender As Object, e As RowCellClickEventArgs)

    ''' <summary>A master row's detail opening or closing (detail levels are not shown here).</summary>
    Public Class CustomMasterRowEventArgs
        Inherits EventArgs
    End Class
    Public Delegate Sub CustomMasterRowEventHandler(sender As Object, e As CustomMasterRowEventArgs)
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Public Enum GridMenuType
        Summary
        Group
    End Enum

    ''' <summary>A grid menu about to open (the footer and group-panel menus: neither is shown here).</summary>
    Public Class GridMenuEventArgs
        Inherits EventArgs
        Public Sub New(menuType As GridMenuType, menu As DevExpress.XtraGrid.Menu.GridViewMenu, hitInfo As ViewInfo.GridHitInfo)
            Me.MenuType = menuType
            Me.Menu = menu
            Me.HitInfo = hitInfo
        End Sub
        Public ReadOnly Property MenuType As GridMenuType
        Public ReadOnly Property Menu As DevExpress.XtraGrid.Menu.GridViewMenu
        Public ReadOnly Property HitInfo As ViewInfo.GridHitInfo
        Public Property Allow As Boolean = True
    End Class
    Public Delegate Sub GridMenuEventHandler(sender As Object, e As GridMenuEventArgs)
End Namespace

Namespace DevExpress.XtraGrid.Menu
    Public Class GridViewMenu
        Inherits DevExpress.Utils.Menu.DXPopupMenu
    End Class

    Public Class GridViewColumnMenu
        Inherits GridViewMenu
    End Class

    Public Class GridViewFooterMenu
        Inherits GridViewMenu
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid.ViewInfo
    ''' <summary>Where the grid shows the view's headers and cells (empty for what it does not show).</summary>
    Public Class GridViewInfo
        Inherits DevExpress.XtraGrid.Views.Base.ViewInfo.BaseViewInfo
        Private ReadOnly m_View As GridView
        Public Sub New(view As GridView)
            m_View = view
        End Sub

        Private Function GridColumnIndex(column As GridColumn) As Integer
            Dim g As GridControl = m_View.GridControl
            If g Is Nothing OrElse column Is Nothing Then Return -1
            For Each c As DataGridViewColumn In g.Columns
                If c.Visible AndAlso String.Equals(c.DataPropertyName, column.FieldName, StringComparison.OrdinalIgnoreCase) Then Return c.Index
            Next
            Return -1
        End Function

        Public ReadOnly Property ColumnsInfo(column As GridColumn) As DevExpress.XtraGrid.Drawing.GridColumnInfoArgs
            Get
                Dim i As Integer = GridColumnIndex(column)
                If i < 0 Then Return Nothing
                Return New DevExpress.XtraGrid.Drawing.GridColumnInfoArgs With {.Bounds = m_View.GridControl.GetCellDisplayRectangle(i, -1, False)}
            End Get
        End Property

        Public Function GetGridCellInfo(rowHandle As Integer, column As GridColumn) As GridCellInfo
            Dim i As Integer = GridColumnIndex(column)
            Dim r As Rectangle = Rectangle.Empty
            If i >= 0 AndAlso rowHandle >= 0 AndAlso rowHandle < m_View.GridControl.Rows.Count Then r = m_View.GridControl.GetCellDisplayRectangle(i, rowHandle, False)
            Return New GridCellInfo With {.Bounds = r}
        End Function
    End Class

    Public Class GridCellInfo
        Public Property Bounds As Rectangle
    End Class

    Public Class GridRowInfo
        Public Property Bounds As Rectangle
        Friend Graphics As Graphics
    End Class

    Public Class GridGroupRowInfo
        Inherits GridRowInfo
        Public Property GroupText As String = ""
        Public Property ButtonBounds As Rectangle
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Drawing
    Public Class GridColumnInfoArgs
        Public Property Bounds As Rectangle
    End Class

    ''' <summary>Draws a group row: its text after the expand button.</summary>
    Public Class GroupRowObjectPainter
        Public Sub DrawObject(info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridGroupRowInfo)
            If info.Graphics Is Nothing Then Return
            Dim r As Rectangle = info.Bounds
            r.X = Math.Max(r.X, info.ButtonBounds.Right + 2)
            TextRenderer.DrawText(info.Graphics, info.GroupText, SystemFonts.DefaultFont, r, SystemColors.ControlText, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
        End Sub
    End Class

    Public Class GridElementsPainter
        Public ReadOnly Property GroupRow As New GroupRowObjectPainter
    End Class

    Public Class GridGroupRowPainter
        Public ReadOnly Property ElementsPainter As New GridElementsPainter
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Base
    ''' <summary>A row (a group row) about to be drawn; Handled True keeps the grid from drawing it.</summary>
    Public Class RowObjectCustomDrawEventArgs
        Inherits EventArgs
        Public Sub New(graphics As Graphics, rowHandle As Integer, info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridRowInfo, appearance As AppearanceObject)
            Me.Graphics = graphics
            Me.RowHandle = rowHandle
            Me.Info = info
            Me.Appearance = appearance
            Cache = New GraphicsCache(graphics)
            info.Graphics = graphics
        End Sub
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Cache As GraphicsCache
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridRowInfo
        Public ReadOnly Property Appearance As AppearanceObject
        Public ReadOnly Property Painter As Object = New DevExpress.XtraGrid.Drawing.GridGroupRowPainter
        Public ReadOnly Property Bounds As Rectangle
            Get
                Return Info.Bounds
            End Get
        End Property
        Public Property Handled As Boolean
    End Class
    Public Delegate Sub RowObjectCustomDrawEventHandler(sender As Object, e As RowObjectCustomDrawEventArgs)
End Namespace

Namespace DevExpress.XtraGrid.Views.Layout
    Public Enum LayoutViewMode
        SingleRecord
        Carousel
    End Enum

    Public Class LayoutViewOptionsBehavior
        Public Property AllowRuntimeCustomization As Boolean = True
        Public Property Editable As Boolean = True
    End Class

    Public Class LayoutViewOptionsCarouselMode
        Public Property BottomCardAlphaLevel As Single
        Public Property BottomCardScale As Single
        Public Property BottomCardFading As Single
        Public Property CardCount As Integer
        Public Property InterpolationMode As Drawing2D.InterpolationMode
        Public Property PitchAngle As Single
        Public Property RollAngle As Single
    End Class

    Public Class LayoutViewOptionsView
        Public Property ViewMode As LayoutViewMode = LayoutViewMode.SingleRecord
    End Class

    ''' <summary>A view of cards; as the main view the grid shows its columns as a table.</summary>
    Public Class LayoutView
        Inherits ColumnView
        Public Property CardMinSize As Size
        Public Property Images As Object
        Public ReadOnly Property OptionsBehavior As New LayoutViewOptionsBehavior
        Public ReadOnly Property OptionsCarouselMode As New LayoutViewOptionsCarouselMode
        Public ReadOnly Property OptionsView As New LayoutViewOptionsView
        Public Property TemplateCard As LayoutViewCard

        ''' <summary>The columns with a field on the card are shown, in the fields' order on it (top to bottom).</summary>
        Protected Overrides Sub ApplyOptions()
            GridControl.ReadOnly = Not OptionsBehavior.Editable
            Dim onCard As List(Of GridColumn) = Columns.FindAll(Function(c) Not c.Visible AndAlso TypeOf c Is LayoutViewColumn AndAlso DirectCast(c, LayoutViewColumn).LayoutViewField IsNot Nothing)
            onCard.Sort(Function(a, b) FieldOf(a).Location.Y.CompareTo(FieldOf(b).Location.Y))
            For Each c As GridColumn In onCard
                c.Visible = True
            Next
        End Sub

        Private Shared Function FieldOf(c As GridColumn) As LayoutViewField
            Return DirectCast(c, LayoutViewColumn).LayoutViewField
        End Function
    End Class

    Public Class LayoutViewField
        Inherits DevExpress.XtraLayout.LayoutControlItem
        Public Property EditorPreferredWidth As Integer
        Public Property ImageAlignment As ContentAlignment
        Public Property ImageIndex As Integer = -1
        Public Property TextLocation As Locations = Locations.Default
    End Class

    Public Class LayoutViewCard
        Inherits DevExpress.XtraLayout.LayoutControlGroup
        Public Property ExpandButtonLocation As GroupElementLocation = GroupElementLocation.Default
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Card
    Public Class CardOptionsBehavior
        Public Property AllowAddRows As DefaultBoolean = DefaultBoolean.Default
        Public Property Editable As Boolean = True
        Public Property FieldAutoHeight As Boolean
    End Class

    Public Class CardOptionsView
        Public Property ShowCardCaption As Boolean = True
    End Class

    ''' <summary>A view of cards; as the main view the grid shows its columns as a table.</summary>
    Public Class CardView
        Inherits ColumnView
        Public Property CardInterval As Integer
        Public Property FocusedCardTopFieldIndex As Integer
        Public Property MaximumCardColumns As Integer = -1
        Public ReadOnly Property OptionsBehavior As New CardOptionsBehavior
        Public ReadOnly Property OptionsView As New CardOptionsView
        Public Property VertScrollVisibility As ScrollVisibility = ScrollVisibility.Auto

        Protected Overrides Sub ApplyOptions()
            GridControl.ReadOnly = Not OptionsBehavior.Editable
        End Sub
    End Class
End Namespace
