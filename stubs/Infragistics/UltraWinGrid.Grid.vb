' Stand-in for Infragistics.Win.UltraWinGrid.UltraGrid (no registry serves Infragistics): a DataGridView that shows the
' rows of its DataSource as the layout says (captions, widths, hidden columns, check boxes, drop-downs, edit buttons,
' sorting by header click, group-by rows with their descriptions, the caption and group-by box above the headers),
' raises the layout, row and cell events the code handles, answers the row and cell reads, writes edits back to the
' bound items, performs the grid's keyboard actions and prints through a print preview.
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinGrid

    Public Class UltraGrid
        Inherits DataGridView

        Private Const GroupIndent As Integer = 16
        Private Const ButtonWidth As Integer = 18
        Private ReadOnly m_Layout As UltraGridLayout
        Private ReadOnly m_Rows As RowsCollection
        Private ReadOnly m_RowOf As New Dictionary(Of Object, UltraGridRow)
        Private ReadOnly m_Display As New List(Of UltraGridRow)
        Private m_DataSource As Object
        Private m_List As IList
        Private m_BindingList As IBindingList
        Private m_ActiveRow As UltraGridRow
        Private m_ActiveCell As UltraGridCell
        Private m_Syncing As Integer        ' above 0 while the grid itself writes its cells or the bound items
        Private m_Suspend As Integer        ' above 0 while rows are being rebuilt: the display waits
        Private m_DisplayDirty As Boolean
        Private m_UpdateLevel As Integer    ' BeginUpdate/EndUpdate: no painting, row rebuilds wait
        Private m_RowsDirty As Boolean
        Private m_BoldFont As Font

        Public Event InitializeLayout As EventHandler(Of InitializeLayoutEventArgs)
        Public Event InitializeRow As EventHandler(Of InitializeRowEventArgs)
        Public Event InitializeGroupByRow As EventHandler(Of InitializeGroupByRowEventArgs)
        Public Event AfterRowActivate As EventHandler
        Public Event AfterCellActivate As EventHandler
        Public Event ClickCellButton As EventHandler(Of CellEventArgs)
        ''' <summary>The grid's own KeyDown: a handler that sets Handled keeps the key from moving the grid's cell
        ''' (Mono's DataGridView moves it whatever the handler says).</summary>
        Public Shadows Event KeyDown As KeyEventHandler

        Public Property UseOsThemes As DefaultableBoolean

        Public Sub New()
            m_Layout = New UltraGridLayout(Me)
            m_Rows = New RowsCollection(Me)
            AllowUserToAddRows = False
            AllowUserToResizeRows = False
            AllowUserToOrderColumns = False
            BackgroundColor = SystemColors.Window
            ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            RowHeadersWidth = 20
            EnableHeadersVisualStyles = False
            ApplySettings()
        End Sub

        Public ReadOnly Property DisplayLayout As UltraGridLayout
            Get
                Return m_Layout
            End Get
        End Property

        ''' <summary>The grid's top-level rows: the data rows, or the group-by rows when the band is grouped.</summary>
        Public Shadows ReadOnly Property Rows As RowsCollection
            Get
                Return m_Rows
            End Get
        End Property

        Public ReadOnly Property Selected As New Selected(Me)

        ''' <summary>A DataTable, DataView, DataSet (its first table) or list; setting it binds the grid at once.</summary>
        Public Shadows Property DataSource As Object
            Get
                Return m_DataSource
            End Get
            Set(value As Object)
                m_DataSource = value
                Bind()
            End Set
        End Property

        Public Sub DataBind()
            Bind()
        End Sub

#Region "Binding and rows"

        ''' <summary>New columns from the list's fields, InitializeLayout, then the rows.</summary>
        Private Sub Bind()
            If m_BindingList IsNot Nothing Then RemoveHandler m_BindingList.ListChanged, AddressOf List_ListChanged
            m_List = Nothing
            m_BindingList = Nothing
            If m_DataSource IsNot Nothing Then m_List = TryCast(ListBindingHelper.GetList(m_DataSource, ""), IList)
            If m_Layout.Bands.Count = 0 Then m_Layout.Bands.Add(New UltraGridBand("", -1))
            Dim band As UltraGridBand = m_Layout.Bands(0)
            band.SetFields(If(m_List Is Nothing, New PropertyDescriptorCollection(Nothing), ListBindingHelper.GetListItemProperties(m_List)))
            m_RowOf.Clear()
            m_Rows.SetItems(New UltraGridRow() {})
            m_ActiveRow = Nothing
            m_ActiveCell = Nothing
            m_Syncing += 1
            Try
                MyBase.Rows.Clear()
                MyBase.Columns.Clear()
            Finally
                m_Syncing -= 1
            End Try
            If m_List Is Nothing Then Return
            RaiseEvent InitializeLayout(Me, New InitializeLayoutEventArgs(m_Layout))
            BuildColumns()
            BuildRows()
            m_BindingList = TryCast(m_List, IBindingList)
            If m_BindingList IsNot Nothing Then AddHandler m_BindingList.ListChanged, AddressOf List_ListChanged
        End Sub

        Private Shared Function RowKey(item As Object) As Object
            Dim drv As DataRowView = TryCast(item, DataRowView)
            Return If(drv Is Nothing, item, drv.Row)
        End Function

        ''' <summary>
        ''' The rows of the list's items in sorted order (rows already known keep their object), grouped where the band
        ''' is grouped; InitializeRow for each new row and InitializeGroupByRow for each group, then the display.
        ''' </summary>
        Private Sub BuildRows()
            m_RowsDirty = False
            If m_List Is Nothing OrElse m_Layout.Bands.Count = 0 Then Return
            Dim band As UltraGridBand = m_Layout.Bands(0)
            Dim expanded As New Dictionary(Of String, Boolean)
            CollectExpanded(m_Rows, "", expanded)
            Dim data As New List(Of UltraGridRow)
            Dim fresh As New List(Of UltraGridRow)
            Dim known As New Dictionary(Of Object, UltraGridRow)
            For Each item As Object In m_List
                Dim key As Object = RowKey(item)
                Dim r As UltraGridRow = Nothing
                If known.ContainsKey(key) Then Continue For
                If Not m_RowOf.TryGetValue(key, r) Then
                    r = New UltraGridRow(Me, band, item)
                    fresh.Add(r)
                End If
                known(key) = r
                data.Add(r)
            Next
            m_RowOf.Clear()
            For Each kv As KeyValuePair(Of Object, UltraGridRow) In known
                m_RowOf(kv.Key) = kv.Value
            Next
            Dim sorted As List(Of UltraGridColumn) = band.SortedColumns.Items
            If sorted.Count > 0 Then data = SortRows(data, sorted)
            Dim groupCols As New List(Of UltraGridColumn)
            If m_Layout.ViewStyleBand = ViewStyleBand.OutlookGroupBy Then groupCols = sorted.FindAll(Function(c) c.IsGroupBy)
            Dim groups As New List(Of UltraGridGroupByRow)
            SuspendDisplay()
            Try
                m_Rows.SetItems(Group(data, groupCols, 0, "", expanded, groups))
                For Each r As UltraGridRow In fresh
                    RaiseEvent InitializeRow(Me, New InitializeRowEventArgs(r))
                Next
                For Each g As UltraGridGroupByRow In groups
                    RaiseEvent InitializeGroupByRow(Me, New InitializeGroupByRowEventArgs(g))
                Next
                m_DisplayDirty = True
            Finally
                ResumeDisplay()
            End Try
        End Sub

        Private Shared Sub CollectExpanded(rows As RowsCollection, path As String, expanded As Dictionary(Of String, Boolean))
            For Each r As UltraGridRow In rows.Items
                Dim g As UltraGridGroupByRow = TryCast(r, UltraGridGroupByRow)
                If g Is Nothing Then Continue For
                Dim key As String = path & "|" & g.Column.Key & "=" & Convert.ToString(g.Value)
                expanded(key) = g.Expanded
                CollectExpanded(g.Rows, key, expanded)
            Next
        End Sub

        Private Function Group(rows As List(Of UltraGridRow), cols As List(Of UltraGridColumn), level As Integer, path As String,
                               expanded As Dictionary(Of String, Boolean), groups As List(Of UltraGridGroupByRow)) As List(Of UltraGridRow)
            If level >= cols.Count Then Return rows
            Dim col As UltraGridColumn = cols(level)
            Dim result As New List(Of UltraGridRow)
            Dim byValue As New Dictionary(Of String, UltraGridGroupByRow)
            Dim members As New Dictionary(Of UltraGridGroupByRow, List(Of UltraGridRow))
            For Each r As UltraGridRow In rows
                Dim v As Object = r.Cells.CellOf(col).Value
                Dim k As String = Convert.ToString(v)
                Dim g As UltraGridGroupByRow = Nothing
                If Not byValue.TryGetValue(k, g) Then
                    g = New UltraGridGroupByRow(Me, col, v, level)
                    Dim was As Boolean
                    If expanded.TryGetValue(path & "|" & col.Key & "=" & k, was) Then g.SetExpandedQuietly(was)
                    byValue(k) = g
                    members(g) = New List(Of UltraGridRow)
                    result.Add(g)
                    groups.Add(g)
                End If
                members(g).Add(r)
            Next
            For Each g As UltraGridGroupByRow In result
                g.Rows.SetItems(Group(members(g), cols, level + 1, path & "|" & col.Key & "=" & Convert.ToString(g.Value), expanded, groups))
                g.Description = col.Header.Caption & ": " & Convert.ToString(g.Value) & " (" & members(g).Count & If(members(g).Count = 1, " item)", " items)")
            Next
            Return result
        End Function

        Private Shared Function SortRows(rows As List(Of UltraGridRow), sorted As List(Of UltraGridColumn)) As List(Of UltraGridRow)
            Dim order As New Dictionary(Of UltraGridRow, Integer)
            For i As Integer = 0 To rows.Count - 1
                order(rows(i)) = i
            Next
            Dim result As New List(Of UltraGridRow)(rows)
            result.Sort(Function(a, b)
                            For Each c As UltraGridColumn In sorted
                                Dim d As Integer = CompareValues(a.Cells.CellOf(c).Value, b.Cells.CellOf(c).Value)
                                If d <> 0 Then Return If(c.SortDescending, -d, d)
                            Next
                            Return order(a).CompareTo(order(b))
                        End Function)
            Return result
        End Function

        Private Shared Function CompareValues(a As Object, b As Object) As Integer
            Dim aNull As Boolean = a Is Nothing OrElse IsDBNull(a)
            Dim bNull As Boolean = b Is Nothing OrElse IsDBNull(b)
            If aNull OrElse bNull Then Return If(aNull, 0, 1) - If(bNull, 0, 1)
            If a.GetType() Is b.GetType() AndAlso TypeOf a Is IComparable Then Return DirectCast(a, IComparable).CompareTo(b)
            Return String.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCultureIgnoreCase)
        End Function

        Private Sub List_ListChanged(sender As Object, e As ListChangedEventArgs)
            If m_Syncing > 0 Then Return
            Select Case e.ListChangedType
                Case ListChangedType.ItemChanged
                    If e.NewIndex < 0 OrElse e.NewIndex >= m_List.Count Then Return
                    Dim r As UltraGridRow = Nothing
                    If m_RowOf.TryGetValue(RowKey(m_List(e.NewIndex)), r) Then SyncRow(m_Display.IndexOf(r))
                Case ListChangedType.PropertyDescriptorAdded, ListChangedType.PropertyDescriptorDeleted, ListChangedType.PropertyDescriptorChanged
                    Bind()
                Case ListChangedType.ItemAdded
                    If m_UpdateLevel > 0 Then
                        m_RowsDirty = True
                    ElseIf Not AppendRow(e.NewIndex) Then
                        BuildRows()
                    End If
                Case Else
                    If m_UpdateLevel > 0 Then m_RowsDirty = True Else BuildRows()
            End Select
        End Sub

        ''' <summary>
        ''' An item added at the end of an unsorted, ungrouped list gets its row at the bottom without the other rows
        ''' being rebuilt, so a cell being edited stays in edit (a form that adds a row while the user types in the last).
        ''' </summary>
        Private Function AppendRow(index As Integer) As Boolean
            If m_Layout.Bands.Count = 0 OrElse index <> m_List.Count - 1 OrElse m_Layout.Bands(0).SortedColumns.Items.Count > 0 Then Return False
            Dim item As Object = m_List(index)
            If m_RowOf.ContainsKey(RowKey(item)) OrElse MyBase.Columns.Count = 0 OrElse m_Display.Count <> MyBase.Rows.Count Then Return False
            Dim r As New UltraGridRow(Me, m_Layout.Bands(0), item)
            m_RowOf(RowKey(item)) = r
            m_Rows.Items.Add(r)
            r.ParentCollection = m_Rows
            m_Display.Add(r)
            m_Syncing += 1
            Try
                MyBase.Rows.Add()
            Finally
                m_Syncing -= 1
            End Try
            SyncRow(m_Display.Count - 1)
            RaiseEvent InitializeRow(Me, New InitializeRowEventArgs(r))
            Return True
        End Function

        ''' <summary>Reads the bound items again (rows added or removed behind the grid's back are picked up) and repaints.</summary>
        Public Overrides Sub Refresh()
            If m_List IsNot Nothing AndAlso m_List.Count <> m_RowOf.Count Then
                BuildRows()
            Else
                For i As Integer = 0 To m_Display.Count - 1
                    SyncRow(i)
                Next
            End If
            MyBase.Refresh()
        End Sub

        Public Sub BeginUpdate()
            m_UpdateLevel += 1
        End Sub

        Public Sub EndUpdate()
            m_UpdateLevel = Math.Max(0, m_UpdateLevel - 1)
            If m_UpdateLevel > 0 Then Return
            If m_RowsDirty Then BuildRows()
            Invalidate()
        End Sub

#End Region

#Region "Display"

        Friend Sub SuspendDisplay()
            m_Suspend += 1
        End Sub

        Friend Sub ResumeDisplay()
            m_Suspend -= 1
            If m_Suspend = 0 AndAlso m_DisplayDirty Then ShowRows()
        End Sub

        Friend Sub DisplayChanged()
            If m_Suspend > 0 Then
                m_DisplayDirty = True
            Else
                ShowRows()
            End If
        End Sub

        Private Shared Sub Flatten(rows As RowsCollection, into As List(Of UltraGridRow))
            For Each r As UltraGridRow In rows.Items
                into.Add(r)
                Dim g As UltraGridGroupByRow = TryCast(r, UltraGridGroupByRow)
                If g IsNot Nothing AndAlso g.Expanded Then Flatten(g.Rows, into)
            Next
        End Sub

        ''' <summary>One grid line per shown row (group rows, and the rows of open groups); the active row stays active.</summary>
        Private Sub ShowRows()
            m_DisplayDirty = False
            Dim keepRow As UltraGridRow = m_ActiveRow
            Dim keepCol As Integer = CurrentCellAddress.X
            m_Display.Clear()
            Flatten(m_Rows, m_Display)
            m_Syncing += 1
            Try
                MyBase.Rows.Clear()
                If MyBase.Columns.Count > 0 AndAlso m_Display.Count > 0 Then
                    MyBase.Rows.Add(m_Display.Count)
                    For i As Integer = 0 To m_Display.Count - 1
                        Dim gr As DataGridViewRow = MyBase.Rows(i)
                        If m_Display(i).IsGroupRow Then
                            gr.ReadOnly = True
                            gr.Height = RowTemplate.Height + 4
                        Else
                            SyncRow(i)
                        End If
                    Next
                End If
                Dim at As Integer = m_Display.IndexOf(keepRow)
                If at >= 0 Then
                    If keepCol < 0 Then keepCol = FirstShownColumn()
                    If keepCol >= 0 Then CurrentCell = MyBase.Rows(at).Cells(keepCol)
                Else
                    m_ActiveRow = Nothing
                    m_ActiveCell = Nothing
                End If
            Finally
                m_Syncing -= 1
            End Try
            UpdateActive()
            Invalidate()
        End Sub

        ''' <summary>Writes a shown data row's values into its grid cells.</summary>
        Private Sub SyncRow(i As Integer)
            If i < 0 OrElse i >= m_Display.Count OrElse i >= MyBase.Rows.Count Then Return
            Dim r As UltraGridRow = m_Display(i)
            If r.IsGroupRow Then Return
            m_Syncing += 1
            Try
                For Each dc As DataGridViewColumn In MyBase.Columns
                    Dim v As Object = r.Cells.CellOf(ColumnAt(dc.Index)).Value
                    If IsDBNull(v) Then v = Nothing
                    Dim cell As DataGridViewCell = MyBase.Rows(i).Cells(dc.Index)
                    Dim combo As DataGridViewComboBoxCell = TryCast(cell, DataGridViewComboBoxCell)
                    If combo IsNot Nothing AndAlso v IsNot Nothing Then
                        v = v.ToString()
                        If Not combo.Items.Contains(v) Then combo.Items.Add(v)
                    End If
                    If Not Equals(cell.Value, v) Then cell.Value = v
                Next
            Finally
                m_Syncing -= 1
            End Try
        End Sub

        Friend Function ColumnAt(index As Integer) As UltraGridColumn
            Return DirectCast(MyBase.Columns(index).Tag, UltraGridColumn)
        End Function

        Private Function RowAt(index As Integer) As UltraGridRow
            Return If(index >= 0 AndAlso index < m_Display.Count, m_Display(index), Nothing)
        End Function

        Private Function GridColumnOf(c As UltraGridColumn) As DataGridViewColumn
            For Each dc As DataGridViewColumn In MyBase.Columns
                If dc.Tag Is c Then Return dc
            Next
            Return Nothing
        End Function

        Private Function FirstShownColumn() As Integer
            Dim cols As List(Of Integer) = ShownColumns()
            Return If(cols.Count = 0, -1, cols(0))
        End Function

        ''' <summary>The shown columns' grid indexes, left to right.</summary>
        Private Function ShownColumns() As List(Of Integer)
            Dim shown As New List(Of DataGridViewColumn)
            For Each dc As DataGridViewColumn In MyBase.Columns
                If dc.Visible Then shown.Add(dc)
            Next
            shown.Sort(Function(x, y) x.DisplayIndex.CompareTo(y.DisplayIndex))
            Return shown.ConvertAll(Function(dc) dc.Index)
        End Function

        Private Sub BuildColumns()
            m_Syncing += 1
            Try
                MyBase.Columns.Clear()
                If m_Layout.Bands.Count > 0 Then
                    For Each c As UltraGridColumn In m_Layout.Bands(0).Columns
                        MyBase.Columns.Add(MakeColumn(c))
                    Next
                End If
            Finally
                m_Syncing -= 1
            End Try
            ApplySettings()
        End Sub

        Private Shared Function ColumnKind(c As UltraGridColumn) As Type
            Dim t As Type = If(Nullable.GetUnderlyingType(c.DataType), c.DataType)
            If c.Style = ColumnStyle.CheckBox OrElse (c.Style = ColumnStyle.Default AndAlso t Is GetType(Boolean)) Then Return GetType(DataGridViewCheckBoxColumn)
            If c.ValueList IsNot Nothing Then Return GetType(DataGridViewComboBoxColumn)
            If GetType(Image).IsAssignableFrom(t) Then Return GetType(DataGridViewImageColumn)
            Return GetType(DataGridViewTextBoxColumn)
        End Function

        Private Function MakeColumn(c As UltraGridColumn) As DataGridViewColumn
            Dim kind As Type = ColumnKind(c)
            Dim dc As DataGridViewColumn
            If kind Is GetType(DataGridViewCheckBoxColumn) Then
                dc = New DataGridViewCheckBoxColumn
            ElseIf kind Is GetType(DataGridViewComboBoxColumn) Then
                Dim combo As New DataGridViewComboBoxColumn With {.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox, .FlatStyle = FlatStyle.Flat}
                For Each item As ValueListItem In c.ValueList.ValueListItems.Items
                    combo.Items.Add(item.DisplayText)
                Next
                dc = combo
            ElseIf kind Is GetType(DataGridViewImageColumn) Then
                dc = New DataGridViewImageColumn With {.ImageLayout = DataGridViewImageCellLayout.Zoom}
                dc.DefaultCellStyle.NullValue = Nothing
            Else
                dc = New DataGridViewTextBoxColumn
                dc.ValueType = If(Nullable.GetUnderlyingType(c.DataType), c.DataType)
            End If
            dc.Name = c.Key
            dc.Tag = c
            dc.SortMode = DataGridViewColumnSortMode.Programmatic
            Return dc
        End Function

        ''' <summary>A column's caption, width, visibility or style changed (the layout is set after binding too).</summary>
        Friend Sub ColumnChanged(c As UltraGridColumn)
            Dim dc As DataGridViewColumn = GridColumnOf(c)
            If dc Is Nothing Then Return
            If dc.GetType() IsNot ColumnKind(c) OrElse (c.ValueList IsNot Nothing AndAlso TypeOf dc Is DataGridViewComboBoxColumn) Then
                Dim at As Integer = dc.Index
                m_Syncing += 1
                Try
                    MyBase.Columns.RemoveAt(at)
                    MyBase.Columns.Insert(at, MakeColumn(c))
                Finally
                    m_Syncing -= 1
                End Try
                ApplySettings()
                For i As Integer = 0 To m_Display.Count - 1
                    SyncRow(i)
                Next
            Else
                ApplySettings()
            End If
        End Sub

        ''' <summary>Sorting or grouping changed: rows again, and the header area (sort marks, group-by box).</summary>
        Friend Sub SortChanged()
            ApplySettings()
            If m_List IsNot Nothing Then BuildRows()
        End Sub

        Friend Sub SettingsChanged()
            ApplySettings()
        End Sub

        Private Function Setting(Of T As Structure)(pick As Func(Of UltraGridOverride, T), unset As T) As T
            If m_Layout.Bands.Count > 0 Then
                Dim v As T = pick(m_Layout.Bands(0).Override)
                If Not v.Equals(unset) Then Return v
            End If
            Return pick(m_Layout.Override)
        End Function

        Private Function CanEdit(c As UltraGridColumn) As Boolean
            If Setting(Function(o) o.AllowUpdate, DefaultableBoolean.Default) = DefaultableBoolean.False Then Return False
            Return c.CellActivation = Activation.AllowEdit
        End Function

        Private ReadOnly Property CaptionShown As Boolean
            Get
                If m_Layout.CaptionVisible = DefaultableBoolean.Default Then Return Not String.IsNullOrEmpty(Text)
                Return m_Layout.CaptionVisible = DefaultableBoolean.True
            End Get
        End Property

        Private ReadOnly Property GroupByBoxShown As Boolean
            Get
                Return m_Layout.ViewStyleBand = ViewStyleBand.OutlookGroupBy AndAlso Not m_Layout.GroupByBox.Hidden
            End Get
        End Property

        Private ReadOnly Property CaptionHeight As Integer
            Get
                Return Font.Height + 8
            End Get
        End Property

        Private ReadOnly Property GroupByBoxHeight As Integer
            Get
                Return Font.Height + 16
            End Get
        End Property

        ''' <summary>The height above the column headers taken by the caption and the group-by box.</summary>
        Private ReadOnly Property TopHeight As Integer
            Get
                Return If(CaptionShown, CaptionHeight, 0) + If(GroupByBoxShown, GroupByBoxHeight, 0)
            End Get
        End Property

        ''' <summary>Applies the layout's editing, selection, header and width settings to the grid.</summary>
        Private Sub ApplySettings()
            m_Syncing += 1
            Try
                Dim lines As Integer = If(m_Layout.Bands.Count > 0, m_Layout.Bands(0).ColHeaderLines, 1)
                ColumnHeadersHeight = TopHeight + lines * Font.Height + 8
                RowHeadersVisible = Setting(Function(o) o.RowSelectors, DefaultableBoolean.Default) <> DefaultableBoolean.False
                Dim click As CellClickAction = Setting(Function(o) o.CellClickAction, CellClickAction.Default)
                Dim rowSelect As Boolean = click = CellClickAction.RowSelect
                Dim kind As SelectType = If(rowSelect, Setting(Function(o) o.SelectTypeRow, SelectType.Default), Setting(Function(o) o.SelectTypeCell, SelectType.Default))
                SelectionMode = If(rowSelect, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.CellSelect)
                MultiSelect = kind <> SelectType.Single AndAlso kind <> SelectType.None
                EditMode = If(click = CellClickAction.EditAndSelectText, DataGridViewEditMode.EditOnEnter, DataGridViewEditMode.EditOnKeystrokeOrF2)
                AllowUserToDeleteRows = Setting(Function(o) o.AllowDelete, DefaultableBoolean.Default) = DefaultableBoolean.True
                If Not m_Layout.Appearance.BackColor.IsEmpty Then BackgroundColor = m_Layout.Appearance.BackColor
                Dim shown As New List(Of DataGridViewColumn)
                For Each dc As DataGridViewColumn In MyBase.Columns
                    Dim c As UltraGridColumn = ColumnAt(dc.Index)
                    dc.HeaderText = c.Header.Caption
                    dc.Visible = Not c.Hidden
                    dc.ReadOnly = Not CanEdit(c)
                    dc.AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                    dc.Width = Math.Max(5, c.SetWidth)
                    dc.FillWeight = Math.Max(1, c.SetWidth)
                    dc.HeaderCell.SortGlyphDirection = If(Not c.IsSorted, SortOrder.None, If(c.SortDescending, SortOrder.Descending, SortOrder.Ascending))
                    If dc.Visible Then shown.Add(dc)
                Next
                Select Case m_Layout.AutoFitStyle
                    Case AutoFitStyle.ResizeAllColumns
                        AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                    Case AutoFitStyle.ExtendLastColumn
                        AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                        If shown.Count > 0 Then shown(shown.Count - 1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                    Case Else
                        AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                End Select
            Finally
                m_Syncing -= 1
            End Try
            Invalidate()
        End Sub

        Friend Function ShownWidth(c As UltraGridColumn) As Integer
            Dim dc As DataGridViewColumn = GridColumnOf(c)
            Return If(dc Is Nothing, 0, dc.Width)
        End Function

        Friend Function RowHeight(r As UltraGridRow) As Integer
            Dim i As Integer = m_Display.IndexOf(r)
            Return If(i >= 0 AndAlso i < MyBase.Rows.Count, MyBase.Rows(i).Height, RowTemplate.Height)
        End Function

        Friend Function ColumnsClientWidth() As Integer
            Dim w As Integer = ClientSize.Width
            If RowHeadersVisible Then w -= RowHeadersWidth
            If VerticalScrollBar IsNot Nothing AndAlso VerticalScrollBar.Visible Then w -= VerticalScrollBar.Width
            Return Math.Max(0, w)
        End Function

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            ApplySettings()
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            m_BoldFont = Nothing
            ApplySettings()
        End Sub

#End Region

#Region "Active row and cell, reads"

        Public Property ActiveRow As UltraGridRow
            Get
                Return m_ActiveRow
            End Get
            Set(value As UltraGridRow)
                If value Is Nothing Then
                    CurrentCell = Nothing
                    m_ActiveRow = Nothing
                    Return
                End If
                Dim i As Integer = EnsureShown(value)
                If i < 0 Then Return
                Dim col As Integer = CurrentCellAddress.X
                If col < 0 Then col = FirstShownColumn()
                If col >= 0 Then
                    CurrentCell = MyBase.Rows(i).Cells(col)
                ElseIf value IsNot m_ActiveRow Then
                    m_ActiveRow = value
                    RaiseEvent AfterRowActivate(Me, EventArgs.Empty)
                End If
            End Set
        End Property

        Public Property ActiveCell As UltraGridCell
            Get
                Return m_ActiveCell
            End Get
            Set(value As UltraGridCell)
                If value Is Nothing Then
                    CurrentCell = Nothing
                    Return
                End If
                Dim i As Integer = EnsureShown(value.Row)
                Dim dc As DataGridViewColumn = GridColumnOf(value.Column)
                If i >= 0 AndAlso dc IsNot Nothing AndAlso dc.Visible Then CurrentCell = MyBase.Rows(i).Cells(dc.Index)
            End Set
        End Property

        ''' <summary>Opens the groups around a row so that it is shown; its grid index (-1 if it is not in the grid).</summary>
        Private Function EnsureShown(r As UltraGridRow) As Integer
            Dim i As Integer = m_Display.IndexOf(r)
            If i >= 0 Then Return i
            Dim path As New List(Of UltraGridGroupByRow)
            If Not FindPath(m_Rows, r, path) Then Return -1
            SuspendDisplay()
            For Each g As UltraGridGroupByRow In path
                g.Expanded = True
            Next
            ResumeDisplay()
            Return m_Display.IndexOf(r)
        End Function

        Private Shared Function FindPath(rows As RowsCollection, target As UltraGridRow, path As List(Of UltraGridGroupByRow)) As Boolean
            For Each r As UltraGridRow In rows.Items
                If r Is target Then Return True
                Dim g As UltraGridGroupByRow = TryCast(r, UltraGridGroupByRow)
                If g IsNot Nothing Then
                    path.Add(g)
                    If FindPath(g.Rows, target, path) Then Return True
                    path.RemoveAt(path.Count - 1)
                End If
            Next
            Return False
        End Function

        Protected Overrides Sub OnCurrentCellChanged(e As EventArgs)
            MyBase.OnCurrentCellChanged(e)
            UpdateActive()
        End Sub

        ''' <summary>Follows the grid's current cell: AfterRowActivate and AfterCellActivate when they change.</summary>
        Private Sub UpdateActive()
            If m_Syncing > 0 Then Return
            Dim p As Point = CurrentCellAddress
            Dim row As UltraGridRow = RowAt(p.Y)
            Dim cell As UltraGridCell = Nothing
            If row IsNot Nothing AndAlso Not row.IsGroupRow AndAlso p.X >= 0 Then cell = row.Cells.CellOf(ColumnAt(p.X))
            Dim oldRow As UltraGridRow = m_ActiveRow
            Dim rowChanged As Boolean = row IsNot Nothing AndAlso row IsNot m_ActiveRow
            Dim cellChanged As Boolean = cell IsNot m_ActiveCell
            If row IsNot Nothing Then m_ActiveRow = row
            m_ActiveCell = cell
            If rowChanged Then
                InvalidateShown(oldRow)
                InvalidateShown(row)
                RaiseEvent AfterRowActivate(Me, EventArgs.Empty)
            End If
            If cellChanged AndAlso cell IsNot Nothing Then RaiseEvent AfterCellActivate(Me, EventArgs.Empty)
        End Sub

        Private Sub InvalidateShown(r As UltraGridRow)
            Dim i As Integer = m_Display.IndexOf(r)
            If i >= 0 AndAlso i < MyBase.Rows.Count Then InvalidateRow(i)
        End Sub

        Private Function IsEditing(cell As UltraGridCell) As Boolean
            Return cell IsNot Nothing AndAlso cell Is m_ActiveCell AndAlso IsCurrentCellInEditMode AndAlso EditingControl IsNot Nothing
        End Function

        Friend Function CellText(cell As UltraGridCell) As String
            If IsEditing(cell) Then Return EditingControl.Text
            Dim v As Object = cell.Value
            If v Is Nothing OrElse IsDBNull(v) Then Return NullText()
            Return v.ToString()
        End Function

        Private Function NullText() As String
            If m_Layout.Bands.Count > 0 AndAlso m_Layout.Bands(0).Override.NullText IsNot Nothing Then Return m_Layout.Bands(0).Override.NullText
            Return If(m_Layout.Override.NullText, "")
        End Function

        Friend Function CellSelLength(cell As UltraGridCell) As Integer
            If IsEditing(cell) AndAlso TypeOf EditingControl Is TextBoxBase Then Return DirectCast(EditingControl, TextBoxBase).SelectionLength
            Return CellText(cell).Length
        End Function

        ''' <summary>Writes a value set by the code into the row's item and shows it.</summary>
        Friend Sub WriteValue(cell As UltraGridCell, value As Object)
            WriteItem(cell, value)
            SyncRow(m_Display.IndexOf(cell.Row))
        End Sub

        Private Sub WriteItem(cell As UltraGridCell, value As Object)
            m_Syncing += 1
            Try
                Dim drv As DataRowView = TryCast(cell.Row.ListObject, DataRowView)
                If drv IsNot Nothing Then
                    drv.Row(cell.Column.Key) = If(value Is Nothing, DBNull.Value, value)
                Else
                    cell.Column.Descriptor.SetValue(cell.Row.ListObject, value)
                End If
            Finally
                m_Syncing -= 1
            End Try
        End Sub

        Friend Function SelectedDataCells() As List(Of UltraGridCell)
            Dim result As New List(Of UltraGridCell)
            For Each gc As DataGridViewCell In MyBase.SelectedCells
                Dim r As UltraGridRow = RowAt(gc.RowIndex)
                If r Is Nothing OrElse r.IsGroupRow OrElse gc.ColumnIndex < 0 Then Continue For
                result.Add(r.Cells.CellOf(ColumnAt(gc.ColumnIndex)))
            Next
            Return result
        End Function

        ''' <summary>The shown grid cells of a row, or of one of its columns.</summary>
        Private Function GridCells(r As UltraGridRow, c As UltraGridColumn) As List(Of DataGridViewCell)
            Dim result As New List(Of DataGridViewCell)
            Dim i As Integer = m_Display.IndexOf(r)
            If i < 0 OrElse i >= MyBase.Rows.Count Then Return result
            For Each gc As DataGridViewCell In MyBase.Rows(i).Cells
                If c Is Nothing OrElse ColumnAt(gc.ColumnIndex) Is c Then result.Add(gc)
            Next
            Return result
        End Function

        ''' <summary>Whether a row (column Nothing) or one of its cells is selected.</summary>
        Friend Function IsSelected(r As UltraGridRow, c As UltraGridColumn) As Boolean
            Dim cells As List(Of DataGridViewCell) = GridCells(r, c)
            Return cells.Count > 0 AndAlso cells.TrueForAll(Function(gc) gc.Selected)
        End Function

        Friend Sub SetSelected(r As UltraGridRow, c As UltraGridColumn, value As Boolean)
            Dim i As Integer = m_Display.IndexOf(r)
            If c Is Nothing AndAlso i >= 0 AndAlso SelectionMode = DataGridViewSelectionMode.FullRowSelect Then
                MyBase.Rows(i).Selected = value
                Return
            End If
            For Each gc As DataGridViewCell In GridCells(r, c)
                gc.Selected = value
            Next
        End Sub

        ''' <summary>The element under a point: a cell (with its row and column), a row, or a column header.</summary>
        Friend Function ElementFromPoint(pt As Point) As UIElement
            Dim h As HitTestInfo = HitTest(pt.X, pt.Y)
            Dim row As UltraGridRow = RowAt(h.RowIndex)
            Dim col As UltraGridColumn = If(h.ColumnIndex >= 0 AndAlso h.ColumnIndex < MyBase.Columns.Count, ColumnAt(h.ColumnIndex), Nothing)
            Dim cell As UltraGridCell = Nothing
            If row IsNot Nothing AndAlso Not row.IsGroupRow AndAlso col IsNot Nothing AndAlso h.Type = DataGridViewHitTestType.Cell Then cell = row.Cells.CellOf(col)
            Return New UIElement(AddressOf ElementFromPoint, cell, row, col)
        End Function

        ''' <summary>The shown columns, left to right (for the Excel exporter).</summary>
        Friend Function ExportColumns() As List(Of UltraGridColumn)
            Return ShownColumns().ConvertAll(Function(i) ColumnAt(i))
        End Function

#End Region

#Region "Editing"

        Protected Overrides Sub OnCellValueChanged(e As DataGridViewCellEventArgs)
            MyBase.OnCellValueChanged(e)
            If m_Syncing > 0 OrElse e.ColumnIndex < 0 Then Return
            Dim r As UltraGridRow = RowAt(e.RowIndex)
            If r Is Nothing OrElse r.IsGroupRow Then Return
            Dim v As Object = MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            Dim c As UltraGridColumn = ColumnAt(e.ColumnIndex)
            If v Is Nothing AndAlso c.DataType Is GetType(String) Then v = DBNull.Value
            WriteItem(r.Cells.CellOf(c), v)
        End Sub

        Protected Overrides Sub OnCurrentCellDirtyStateChanged(e As EventArgs)
            MyBase.OnCurrentCellDirtyStateChanged(e)
            ' Check boxes and drop-downs take their value as soon as it is picked.
            If IsCurrentCellDirty AndAlso (TypeOf CurrentCell Is DataGridViewCheckBoxCell OrElse TypeOf CurrentCell Is DataGridViewComboBoxCell) Then
                CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        End Sub

        Protected Overrides Sub OnDataError(displayErrorDialogIfNoHandler As Boolean, e As DataGridViewDataErrorEventArgs)
            ' A value the column cannot take stays in the editor, as the grid refuses it.
            MyBase.OnDataError(False, e)
            e.ThrowException = False
        End Sub

        Protected Overrides Sub OnUserDeletingRow(e As DataGridViewRowCancelEventArgs)
            MyBase.OnUserDeletingRow(e)
            If e.Cancel Then Return
            ' The item goes from the bound list; the list's change rebuilds the rows.
            e.Cancel = True
            Dim r As UltraGridRow = RowAt(e.Row.Index)
            If r Is Nothing OrElse r.IsGroupRow Then Return
            Dim drv As DataRowView = TryCast(r.ListObject, DataRowView)
            If drv IsNot Nothing Then
                drv.Delete()
            ElseIf m_List IsNot Nothing AndAlso Not m_List.IsFixedSize Then
                m_List.Remove(r.ListObject)
                If m_BindingList Is Nothing Then BuildRows()
            End If
        End Sub

        ''' <summary>Sorts on a clicked header, as HeaderClickAction says (SortMulti adds the column while Ctrl is down).</summary>
        Protected Overrides Sub OnColumnHeaderMouseClick(e As DataGridViewCellMouseEventArgs)
            MyBase.OnColumnHeaderMouseClick(e)
            If e.Button <> MouseButtons.Left OrElse e.ColumnIndex < 0 Then Return
            Dim action As HeaderClickAction = Setting(Function(o) o.HeaderClickAction, HeaderClickAction.Default)
            If action <> HeaderClickAction.SortSingle AndAlso action <> HeaderClickAction.SortMulti Then Return
            Dim c As UltraGridColumn = ColumnAt(e.ColumnIndex)
            Dim sorted As SortedColumnsCollection = c.Band.SortedColumns
            Dim descending As Boolean = c.IsSorted AndAlso Not c.SortDescending
            If Not c.IsSorted AndAlso Not (action = HeaderClickAction.SortMulti AndAlso (ModifierKeys And Keys.Control) = Keys.Control) Then
                For Each other As UltraGridColumn In sorted.Items.FindAll(Function(x) Not x.IsGroupBy)
                    sorted.Remove(other)
                Next
            End If
            sorted.Add(c.Key, descending, c.IsGroupBy)
        End Sub

        ''' <summary>A group row opens or closes on a click on its box or a double click.</summary>
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Dim h As HitTestInfo = HitTest(e.X, e.Y)
            Dim g As UltraGridGroupByRow = TryCast(RowAt(h.RowIndex), UltraGridGroupByRow)
            If g IsNot Nothing AndAlso e.Button = MouseButtons.Left Then
                Dim x0 As Integer = If(RowHeadersVisible, RowHeadersWidth, 0) + g.Level * GroupIndent
                If e.X >= x0 AndAlso e.X < x0 + GroupIndent + 4 Then g.Expanded = Not g.Expanded
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnCellDoubleClick(e As DataGridViewCellEventArgs)
            MyBase.OnCellDoubleClick(e)
            Dim g As UltraGridGroupByRow = TryCast(RowAt(e.RowIndex), UltraGridGroupByRow)
            If g IsNot Nothing Then g.Expanded = Not g.Expanded
        End Sub

        ''' <summary>A click on an edit-button cell's button raises ClickCellButton.</summary>
        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim h As HitTestInfo = HitTest(e.X, e.Y)
            Dim r As UltraGridRow = RowAt(h.RowIndex)
            If r Is Nothing OrElse r.IsGroupRow OrElse h.ColumnIndex < 0 OrElse e.Button <> MouseButtons.Left Then Return
            Dim c As UltraGridColumn = ColumnAt(h.ColumnIndex)
            If c.Style <> ColumnStyle.EditButton Then Return
            Dim rect As Rectangle = GetCellDisplayRectangle(h.ColumnIndex, h.RowIndex, False)
            If e.X >= rect.Right - ButtonWidth Then RaiseEvent ClickCellButton(Me, New CellEventArgs(r.Cells.CellOf(c)))
        End Sub

#End Region

#Region "Actions"

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            RaiseEvent KeyDown(Me, e)
            If Not e.Handled Then MyBase.OnKeyDown(e)
        End Sub

        ''' <summary>
        ''' Keys pressed in a cell's editor reach the grid's KeyDown handlers first (a handled key goes no further),
        ''' and the editor's KeyUp is the grid's too.
        ''' </summary>
        Protected Overrides Function ProcessKeyPreview(ByRef m As Message) As Boolean
            Const WM_KEYDOWN As Integer = &H100
            Const WM_SYSKEYDOWN As Integer = &H104
            If (m.Msg = WM_KEYDOWN OrElse m.Msg = WM_SYSKEYDOWN) AndAlso EditingControl IsNot Nothing AndAlso EditingControl.Focused Then
                Dim e As New KeyEventArgs(CType(CInt(m.WParam.ToInt64() And &HFFFF), Keys) Or ModifierKeys)
                RaiseEvent KeyDown(Me, e)
                If e.Handled Then Return True
            End If
            Return MyBase.ProcessKeyPreview(m)
        End Function

        Protected Overrides Sub OnEditingControlShowing(e As DataGridViewEditingControlShowingEventArgs)
            MyBase.OnEditingControlShowing(e)
            RemoveHandler e.Control.KeyUp, AddressOf Editor_KeyUp
            AddHandler e.Control.KeyUp, AddressOf Editor_KeyUp
        End Sub

        Private Sub Editor_KeyUp(sender As Object, e As KeyEventArgs)
            OnKeyUp(e)
        End Sub

        ''' <summary>Does what a key of the grid would: moves the active cell, or enters or leaves edit mode.</summary>
        Public Function PerformAction(action As UltraGridAction, shift As Boolean, control As Boolean) As Boolean
            Dim row As Integer = CurrentCellAddress.Y
            Dim col As Integer = CurrentCellAddress.X
            Dim cols As List(Of Integer) = ShownColumns()
            If cols.Count = 0 Then Return False
            Dim first As Integer = cols(0)
            Dim last As Integer = cols(cols.Count - 1)
            Dim lastRow As Integer = MyBase.Rows.Count - 1
            Dim at As Integer = cols.IndexOf(col)
            Select Case action
                Case UltraGridAction.ExitEditMode
                    Return IsCurrentCellInEditMode AndAlso EndEdit()
                Case UltraGridAction.EnterEditMode
                    Return CurrentCell IsNot Nothing AndAlso Not CurrentCell.ReadOnly AndAlso BeginEdit(True)
                Case UltraGridAction.FirstRowInGrid
                    Return GoTo_(0, If(col < 0, first, col))
                Case UltraGridAction.LastRowInGrid
                    Return GoTo_(lastRow, If(col < 0, first, col))
                Case UltraGridAction.AboveCell
                    Return GoTo_(row - 1, If(col < 0, first, col))
                Case UltraGridAction.BelowCell
                    Return GoTo_(row + 1, If(col < 0, first, col))
                Case UltraGridAction.NextCell, UltraGridAction.NextCellByTab
                    If at >= 0 AndAlso at < cols.Count - 1 Then Return GoTo_(row, cols(at + 1))
                    Return GoTo_(row + 1, first)
                Case UltraGridAction.PrevCell, UltraGridAction.PrevCellByTab
                    If at > 0 Then Return GoTo_(row, cols(at - 1))
                    Return GoTo_(row - 1, last)
                Case UltraGridAction.FirstCellInRow, UltraGridAction.FirstColInBand, UltraGridAction.FirstColumnInGrid
                    Return GoTo_(row, first)
                Case UltraGridAction.LastCellInRow, UltraGridAction.LastColInBand, UltraGridAction.LastColumnInGrid
                    Return GoTo_(row, last)
                Case UltraGridAction.FirstCellInGrid
                    Return GoTo_(0, first)
                Case UltraGridAction.LastCellInGrid
                    Return GoTo_(lastRow, last)
            End Select
            Return False
        End Function

        Private Function GoTo_(row As Integer, col As Integer) As Boolean
            If row < 0 OrElse row >= MyBase.Rows.Count OrElse col < 0 Then Return False
            CurrentCell = MyBase.Rows(row).Cells(col)
            Return True
        End Function

#End Region

#Region "Painting"

        Private Function BoldFont() As Font
            If m_BoldFont Is Nothing Then m_BoldFont = New Font(Font, FontStyle.Bold)
            Return m_BoldFont
        End Function

        ''' <summary>Cell colours, font and alignment from the appearances laid over one another.</summary>
        Protected Overrides Sub OnCellFormatting(e As DataGridViewCellFormattingEventArgs)
            MyBase.OnCellFormatting(e)
            Dim r As UltraGridRow = RowAt(e.RowIndex)
            If r Is Nothing OrElse r.IsGroupRow OrElse e.ColumnIndex < 0 Then Return
            Dim c As UltraGridColumn = ColumnAt(e.ColumnIndex)
            Dim cell As UltraGridCell = r.Cells.CellOf(c)
            Dim bo As UltraGridOverride = c.Band.Override
            Dim lo As UltraGridOverride = m_Layout.Override
            Dim active As Boolean = r Is m_ActiveRow
            Dim alternate As Boolean = r.Index Mod 2 = 1
            Dim a As Appearance = Appearance.Resolve(cell.AppearanceIfSet,
                If(cell Is m_ActiveCell, bo.ActiveCellApp, Nothing), If(cell Is m_ActiveCell, lo.ActiveCellApp, Nothing),
                If(active, bo.ActiveRowApp, Nothing), If(active, lo.ActiveRowApp, Nothing),
                c.CellAppearance, bo.CellApp, lo.CellApp,
                If(alternate, bo.RowAlternateApp, Nothing), If(alternate, lo.RowAlternateApp, Nothing),
                bo.RowApp, lo.RowApp, m_Layout.Appearance)
            If Not a.BackColor.IsEmpty Then e.CellStyle.BackColor = a.BackColor
            If Not a.ForeColor.IsEmpty Then e.CellStyle.ForeColor = a.ForeColor
            If c.CellActivation = Activation.Disabled Then e.CellStyle.ForeColor = SystemColors.GrayText
            If a.FontData.Bold = DefaultableBoolean.True Then e.CellStyle.Font = BoldFont()
            If a.FontData.Bold = DefaultableBoolean.False Then e.CellStyle.Font = Font
            e.CellStyle.Alignment = If(a.TextHAlign = HAlign.Right, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.MiddleLeft)
            Dim sel As Appearance = Appearance.Resolve(bo.SelectedCellApp, lo.SelectedCellApp, bo.SelectedRowApp, lo.SelectedRowApp,
                If(active, bo.ActiveRowApp, Nothing), If(active, lo.ActiveRowApp, Nothing))
            If Not sel.BackColor.IsEmpty Then e.CellStyle.SelectionBackColor = sel.BackColor
            If Not sel.ForeColor.IsEmpty Then e.CellStyle.SelectionForeColor = sel.ForeColor
            If (e.Value Is Nothing OrElse IsDBNull(e.Value)) AndAlso TypeOf MyBase.Columns(e.ColumnIndex) Is DataGridViewTextBoxColumn Then
                e.Value = NullText()
                e.FormattingApplied = True
            End If
        End Sub

        ''' <summary>Headers with their appearance below the caption and group-by box; edit-button cells get their button.</summary>
        Protected Overrides Sub OnCellPainting(e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            If e.Handled Then Return
            If e.RowIndex = -1 Then
                PaintHeader(e)
            ElseIf e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
                Dim r As UltraGridRow = RowAt(e.RowIndex)
                If r Is Nothing OrElse r.IsGroupRow OrElse ColumnAt(e.ColumnIndex).Style <> ColumnStyle.EditButton Then Return
                e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
                Dim b As New Rectangle(e.CellBounds.Right - ButtonWidth, e.CellBounds.Top + 1, ButtonWidth - 1, e.CellBounds.Height - 3)
                ButtonRenderer.DrawButton(e.Graphics, b, "...", Font, False, VisualStyles.PushButtonState.Normal)
                e.Handled = True
            End If
        End Sub

        Private Sub PaintHeader(e As DataGridViewCellPaintingEventArgs)
            Dim top As Integer = TopHeight
            Dim rect As New Rectangle(e.CellBounds.X, e.CellBounds.Y + top, e.CellBounds.Width, e.CellBounds.Height - top)
            Dim c As UltraGridColumn = If(e.ColumnIndex >= 0, ColumnAt(e.ColumnIndex), Nothing)
            Dim bo As UltraGridOverride = If(m_Layout.Bands.Count > 0, m_Layout.Bands(0).Override, Nothing)
            Dim a As Appearance = Appearance.Resolve(If(c Is Nothing, Nothing, c.Header.Appearance), If(bo Is Nothing, Nothing, bo.HeaderApp), m_Layout.Override.HeaderApp)
            a.PaintBack(e.Graphics, rect, SystemColors.Control)
            Using p As New Pen(SystemColors.ControlDark)
                e.Graphics.DrawLine(p, rect.Right - 1, rect.Top, rect.Right - 1, rect.Bottom - 1)
                e.Graphics.DrawLine(p, rect.Left, rect.Bottom - 1, rect.Right - 1, rect.Bottom - 1)
            End Using
            If c IsNot Nothing Then
                Dim textRect As New Rectangle(rect.X + 3, rect.Y, rect.Width - 6, rect.Height)
                If c.IsSorted Then
                    textRect.Width -= 10
                    Dim x As Integer = rect.Right - 11
                    Dim y As Integer = rect.Y + rect.Height \ 2
                    Dim tri() As Point = If(c.SortDescending,
                        New Point() {New Point(x, y - 2), New Point(x + 7, y - 2), New Point(x + 3, y + 2)},
                        New Point() {New Point(x, y + 2), New Point(x + 7, y + 2), New Point(x + 3, y - 2)})
                    e.Graphics.FillPolygon(SystemBrushes.ControlDarkDark, tri)
                End If
                Dim flags As TextFormatFlags = a.TextFlags(HAlign.Left)
                If c.Band.ColHeaderLines > 1 Then flags = (flags And Not TextFormatFlags.SingleLine) Or TextFormatFlags.WordBreak
                TextRenderer.DrawText(e.Graphics, c.Header.Caption, Font, textRect, If(a.ForeColor.IsEmpty, SystemColors.ControlText, a.ForeColor), flags)
            End If
            e.Handled = True
        End Sub

        ''' <summary>A group row: its box (+ or -), indented by level, and its description across the row.</summary>
        Protected Overrides Sub OnRowPostPaint(e As DataGridViewRowPostPaintEventArgs)
            MyBase.OnRowPostPaint(e)
            Dim g As UltraGridGroupByRow = TryCast(RowAt(e.RowIndex), UltraGridGroupByRow)
            If g Is Nothing Then Return
            Dim rect As New Rectangle(e.RowBounds.X, e.RowBounds.Y, Math.Max(e.RowBounds.Width, ClientSize.Width), e.RowBounds.Height - 1)
            Dim bo As UltraGridOverride = g.Band.Override
            Dim a As Appearance = Appearance.Resolve(bo.GroupByRowApp, m_Layout.Override.GroupByRowApp)
            a.PaintBack(e.Graphics, rect, SystemColors.Control)
            Dim x As Integer = rect.X + If(RowHeadersVisible, RowHeadersWidth, 0) + g.Level * GroupIndent + 3
            Dim box As New Rectangle(x, rect.Y + rect.Height \ 2 - 4, 8, 8)
            e.Graphics.FillRectangle(SystemBrushes.Window, box)
            e.Graphics.DrawRectangle(SystemPens.ControlDark, box)
            e.Graphics.DrawLine(SystemPens.ControlText, box.X + 2, box.Y + 4, box.Right - 2, box.Y + 4)
            If Not g.Expanded Then e.Graphics.DrawLine(SystemPens.ControlText, box.X + 4, box.Y + 2, box.X + 4, box.Bottom - 2)
            Dim f As Font = a.FontData.Apply(Font)
            Dim textRect As New Rectangle(box.Right + 6, rect.Y, rect.Right - box.Right - 6, rect.Height)
            TextRenderer.DrawText(e.Graphics, g.Description, f, textRect, If(a.ForeColor.IsEmpty, SystemColors.ControlText, a.ForeColor), TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.NoPrefix Or TextFormatFlags.EndEllipsis)
            If f IsNot Font Then f.Dispose()
            If g Is m_ActiveRow Then ControlPaint.DrawFocusRectangle(e.Graphics, rect)
        End Sub

        ''' <summary>The caption and the group-by box, above the column headers.</summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            If m_UpdateLevel > 0 Then Return
            MyBase.OnPaint(e)
            If Not ColumnHeadersVisible Then Return
            Dim y As Integer = 0
            If CaptionShown Then
                Dim r As New Rectangle(0, 0, ClientSize.Width, CaptionHeight)
                Dim a As Appearance = m_Layout.CaptionAppearance
                a.PaintBack(e.Graphics, r, SystemColors.Control)
                e.Graphics.DrawLine(SystemPens.ControlDark, r.Left, r.Bottom - 1, r.Right, r.Bottom - 1)
                TextRenderer.DrawText(e.Graphics, Text, BoldFont(), New Rectangle(r.X + 4, r.Y, r.Width - 8, r.Height), If(a.ForeColor.IsEmpty, SystemColors.ControlText, a.ForeColor), a.TextFlags(HAlign.Left))
                y = r.Bottom
            End If
            If GroupByBoxShown Then
                Dim box As GroupByBox = m_Layout.GroupByBox
                Dim r As New Rectangle(0, y, ClientSize.Width, GroupByBoxHeight)
                box.Appearance.PaintBack(e.Graphics, r, SystemColors.ControlDark)
                Dim grouped As List(Of UltraGridColumn) = If(m_Layout.Bands.Count = 0, New List(Of UltraGridColumn), m_Layout.Bands(0).SortedColumns.Items.FindAll(Function(c) c.IsGroupBy))
                If grouped.Count = 0 Then
                    Dim pa As Appearance = box.PromptAppearance
                    TextRenderer.DrawText(e.Graphics, box.Prompt, Font, New Rectangle(r.X + 6, r.Y, r.Width - 12, r.Height), If(pa.ForeColor.IsEmpty, SystemColors.GrayText, pa.ForeColor), TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.NoPrefix)
                Else
                    Dim x As Integer = r.X + 6
                    For Each c As UltraGridColumn In grouped
                        Dim w As Integer = TextRenderer.MeasureText(c.Header.Caption, Font).Width + 12
                        Dim b As New Rectangle(x, r.Y + 4, w, r.Height - 8)
                        e.Graphics.FillRectangle(SystemBrushes.Control, b)
                        e.Graphics.DrawRectangle(SystemPens.ControlDark, b)
                        TextRenderer.DrawText(e.Graphics, c.Header.Caption, Font, b, SystemColors.ControlText, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.NoPrefix)
                        x += w + 6
                    Next
                End If
            End If
        End Sub

#End Region

#Region "Printing"

        ''' <summary>A print preview of the caption, headers and shown rows, as many pages as they take.</summary>
        Public Sub PrintPreview()
            Using doc As New Printing.PrintDocument, dlg As New PrintPreviewDialog
                Dim nextRow As Integer = 0
                AddHandler doc.BeginPrint, Sub(s, e) nextRow = 0
                AddHandler doc.PrintPage, Sub(s, e) nextRow = PrintPage(e, nextRow)
                doc.DocumentName = Text
                dlg.Document = doc
                dlg.ShowDialog(FindForm())
            End Using
        End Sub

        Private Function PrintPage(e As Printing.PrintPageEventArgs, firstRow As Integer) As Integer
            Dim g As Graphics = e.Graphics
            Dim bounds As Rectangle = e.MarginBounds
            Dim cols As List(Of Integer) = ShownColumns()
            Dim total As Integer = 0
            For Each i As Integer In cols
                total += MyBase.Columns(i).Width
            Next
            Dim scale As Single = If(total > bounds.Width, CSng(bounds.Width / total), 1.0F)
            Dim lineHeight As Integer = Font.Height + 4
            Dim y As Integer = bounds.Top
            If firstRow = 0 AndAlso CaptionShown Then
                g.DrawString(Text, BoldFont(), Brushes.Black, bounds.Left, y)
                y += lineHeight + 4
            End If
            Dim fmt As New StringFormat With {.Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap}
            Dim x As Single = bounds.Left
            For Each i As Integer In cols
                Dim w As Single = MyBase.Columns(i).Width * scale
                g.FillRectangle(Brushes.Gainsboro, x, y, w, lineHeight)
                g.DrawRectangle(Pens.Gray, x, y, w, lineHeight)
                g.DrawString(ColumnAt(i).Header.Caption, BoldFont(), Brushes.Black, New RectangleF(x + 2, y + 2, w - 4, lineHeight - 2), fmt)
                x += w
            Next
            y += lineHeight
            For r As Integer = firstRow To m_Display.Count - 1
                If y + lineHeight > bounds.Bottom Then
                    e.HasMorePages = True
                    Return r
                End If
                Dim gr As UltraGridGroupByRow = TryCast(m_Display(r), UltraGridGroupByRow)
                If gr IsNot Nothing Then
                    g.DrawString(gr.Description, BoldFont(), Brushes.Black, bounds.Left + gr.Level * GroupIndent, y + 2)
                Else
                    x = bounds.Left
                    For Each i As Integer In cols
                        Dim w As Single = MyBase.Columns(i).Width * scale
                        g.DrawRectangle(Pens.LightGray, x, y, w, lineHeight)
                        g.DrawString(CellText(m_Display(r).Cells.CellOf(ColumnAt(i))), Font, Brushes.Black, New RectangleF(x + 2, y + 2, w - 4, lineHeight - 2), fmt)
                        x += w
                    Next
                End If
                y += lineHeight
            Next
            e.HasMorePages = False
            Return m_Display.Count
        End Function

#End Region

    End Class

End Namespace
