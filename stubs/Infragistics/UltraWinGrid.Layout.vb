' Stand-in for the layout side of Infragistics.Win.UltraWinGrid (no registry serves Infragistics): the grid's display
' layout, its overrides, bands, columns, value lists, sorted and group-by columns, and the enums the code sets. The
' control that shows them is UltraGrid (UltraWinGrid.Grid.vb).
Imports System.ComponentModel
Imports System.Drawing
Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinGrid

    Public Enum Activation
        AllowEdit
        ActivateOnly
        NoEdit
        Disabled
    End Enum

    Public Enum AllowAddNew
        [Default]
        Yes
        No
    End Enum

    Public Enum AllowColMoving
        [Default]
        NotAllowed
    End Enum

    Public Enum AllowColSizing
        [Default]
        Free
    End Enum

    Public Enum AllowColSwapping
        [Default]
        NotAllowed
    End Enum

    Public Enum AllowRowSummaries
        [Default]
        [True]
        [False]
    End Enum

    Public Enum AutoFitStyle
        None
        ResizeAllColumns
        ExtendLastColumn
    End Enum

    Public Enum CellClickAction
        [Default]
        EditAndSelectText
        RowSelect
        CellSelect
    End Enum

    Public Enum ColumnStyle
        [Default]
        CheckBox
        DropDownValidate
        EditButton
    End Enum

    Public Enum HeaderClickAction
        [Default]
        SortSingle
        SortMulti
    End Enum

    Public Enum RowSelectorHeaderStyle
        [Default]
        None
    End Enum

    Public Enum ScrollBounds
        [Default]
        ScrollToFill
    End Enum

    Public Enum ScrollStyle
        [Default]
        Immediate
    End Enum

    Public Enum Scrollbars
        [Default]
        Vertical
    End Enum

    Public Enum SelectType
        [Default]
        None
        [Single]
        Extended
    End Enum

    Public Enum ViewStyle
        [Default]
        SingleBand
    End Enum

    Public Enum ViewStyleBand
        [Default]
        OutlookGroupBy
    End Enum

    ''' <summary>
    ''' Settings that a band takes from its own override first, then from the layout's. Appearances are created on
    ''' first read, so the code can set their colours directly.
    ''' </summary>
    Public Class UltraGridOverride
        Friend Changed As Action

        Private m_AllowAddNew As AllowAddNew
        Private m_AllowDelete As DefaultableBoolean
        Private m_AllowUpdate As DefaultableBoolean
        Private m_CellClickAction As CellClickAction
        Private m_RowSelectors As DefaultableBoolean
        Private m_SelectTypeCell As SelectType
        Private m_SelectTypeRow As SelectType

        Private m_ActiveCellAppearance, m_ActiveRowAppearance, m_AddRowCellAppearance, m_CardAreaAppearance As Appearance
        Private m_CellAppearance, m_EditCellAppearance, m_FixedCellAppearance, m_FixedHeaderAppearance As Appearance
        Private m_GroupByColumnHeaderAppearance, m_GroupByRowAppearance, m_HeaderAppearance As Appearance
        Private m_HotTrackHeaderAppearance, m_RowAlternateAppearance, m_RowAppearance, m_RowSelectorAppearance As Appearance
        Private m_RowSelectorHeaderAppearance, m_SelectedCellAppearance, m_SelectedRowAppearance As Appearance
        Private m_TemplateAddRowAppearance As Appearance

        Public Property AllowColMoving As AllowColMoving
        Public Property AllowColSizing As AllowColSizing
        Public Property AllowColSwapping As AllowColSwapping
        Public Property AllowRowFiltering As DefaultableBoolean
        Public Property AllowRowSummaries As AllowRowSummaries
        Public Property BorderStyleCell As UIElementBorderStyle
        Public Property BorderStyleRow As UIElementBorderStyle
        Public Property CellPadding As Integer
        Public Property HeaderClickAction As HeaderClickAction
        Public Property HeaderStyle As HeaderStyle
        Public Property NullText As String
        Public Property RowSelectorHeaderStyle As RowSelectorHeaderStyle
        Public Property SelectTypeCol As SelectType

        Private Sub Change()
            If Changed IsNot Nothing Then Changed()
        End Sub

        Public Property AllowAddNew As AllowAddNew
            Get
                Return m_AllowAddNew
            End Get
            Set(value As AllowAddNew)
                m_AllowAddNew = value : Change()
            End Set
        End Property

        Public Property AllowDelete As DefaultableBoolean
            Get
                Return m_AllowDelete
            End Get
            Set(value As DefaultableBoolean)
                m_AllowDelete = value : Change()
            End Set
        End Property

        Public Property AllowUpdate As DefaultableBoolean
            Get
                Return m_AllowUpdate
            End Get
            Set(value As DefaultableBoolean)
                m_AllowUpdate = value : Change()
            End Set
        End Property

        Public Property CellClickAction As CellClickAction
            Get
                Return m_CellClickAction
            End Get
            Set(value As CellClickAction)
                m_CellClickAction = value : Change()
            End Set
        End Property

        Public Property RowSelectors As DefaultableBoolean
            Get
                Return m_RowSelectors
            End Get
            Set(value As DefaultableBoolean)
                m_RowSelectors = value : Change()
            End Set
        End Property

        Public Property SelectTypeCell As SelectType
            Get
                Return m_SelectTypeCell
            End Get
            Set(value As SelectType)
                m_SelectTypeCell = value : Change()
            End Set
        End Property

        Public Property SelectTypeRow As SelectType
            Get
                Return m_SelectTypeRow
            End Get
            Set(value As SelectType)
                m_SelectTypeRow = value : Change()
            End Set
        End Property

        Private Shared Function Make(ByRef a As Appearance) As Appearance
            If a Is Nothing Then a = New Appearance
            Return a
        End Function

        Public Property ActiveCellAppearance As Appearance
            Get
                Return Make(m_ActiveCellAppearance)
            End Get
            Set(value As Appearance)
                m_ActiveCellAppearance = value
            End Set
        End Property
        Public Property ActiveRowAppearance As Appearance
            Get
                Return Make(m_ActiveRowAppearance)
            End Get
            Set(value As Appearance)
                m_ActiveRowAppearance = value
            End Set
        End Property
        Public Property AddRowCellAppearance As Appearance
            Get
                Return Make(m_AddRowCellAppearance)
            End Get
            Set(value As Appearance)
                m_AddRowCellAppearance = value
            End Set
        End Property
        Public Property CardAreaAppearance As Appearance
            Get
                Return Make(m_CardAreaAppearance)
            End Get
            Set(value As Appearance)
                m_CardAreaAppearance = value
            End Set
        End Property
        Public Property CellAppearance As Appearance
            Get
                Return Make(m_CellAppearance)
            End Get
            Set(value As Appearance)
                m_CellAppearance = value
            End Set
        End Property
        Public Property EditCellAppearance As Appearance
            Get
                Return Make(m_EditCellAppearance)
            End Get
            Set(value As Appearance)
                m_EditCellAppearance = value
            End Set
        End Property
        Public Property FixedCellAppearance As Appearance
            Get
                Return Make(m_FixedCellAppearance)
            End Get
            Set(value As Appearance)
                m_FixedCellAppearance = value
            End Set
        End Property
        Public Property FixedHeaderAppearance As Appearance
            Get
                Return Make(m_FixedHeaderAppearance)
            End Get
            Set(value As Appearance)
                m_FixedHeaderAppearance = value
            End Set
        End Property
        Public Property GroupByColumnHeaderAppearance As Appearance
            Get
                Return Make(m_GroupByColumnHeaderAppearance)
            End Get
            Set(value As Appearance)
                m_GroupByColumnHeaderAppearance = value
            End Set
        End Property
        Public Property GroupByRowAppearance As Appearance
            Get
                Return Make(m_GroupByRowAppearance)
            End Get
            Set(value As Appearance)
                m_GroupByRowAppearance = value
            End Set
        End Property
        Public Property HeaderAppearance As Appearance
            Get
                Return Make(m_HeaderAppearance)
            End Get
            Set(value As Appearance)
                m_HeaderAppearance = value
            End Set
        End Property
        Public Property HotTrackHeaderAppearance As Appearance
            Get
                Return Make(m_HotTrackHeaderAppearance)
            End Get
            Set(value As Appearance)
                m_HotTrackHeaderAppearance = value
            End Set
        End Property
        Public Property RowAlternateAppearance As Appearance
            Get
                Return Make(m_RowAlternateAppearance)
            End Get
            Set(value As Appearance)
                m_RowAlternateAppearance = value
            End Set
        End Property
        Public Property RowAppearance As Appearance
            Get
                Return Make(m_RowAppearance)
            End Get
            Set(value As Appearance)
                m_RowAppearance = value
            End Set
        End Property
        Public Property RowSelectorAppearance As Appearance
            Get
                Return Make(m_RowSelectorAppearance)
            End Get
            Set(value As Appearance)
                m_RowSelectorAppearance = value
            End Set
        End Property
        Public Property RowSelectorHeaderAppearance As Appearance
            Get
                Return Make(m_RowSelectorHeaderAppearance)
            End Get
            Set(value As Appearance)
                m_RowSelectorHeaderAppearance = value
            End Set
        End Property
        Public Property SelectedCellAppearance As Appearance
            Get
                Return Make(m_SelectedCellAppearance)
            End Get
            Set(value As Appearance)
                m_SelectedCellAppearance = value
            End Set
        End Property
        Public Property SelectedRowAppearance As Appearance
            Get
                Return Make(m_SelectedRowAppearance)
            End Get
            Set(value As Appearance)
                m_SelectedRowAppearance = value
            End Set
        End Property
        Public Property TemplateAddRowAppearance As Appearance
            Get
                Return Make(m_TemplateAddRowAppearance)
            End Get
            Set(value As Appearance)
                m_TemplateAddRowAppearance = value
            End Set
        End Property

        ' The appearances as they are, Nothing where never set (for laying band over layout).
        Friend ReadOnly Property CellApp As Appearance
            Get
                Return m_CellAppearance
            End Get
        End Property
        Friend ReadOnly Property RowApp As Appearance
            Get
                Return m_RowAppearance
            End Get
        End Property
        Friend ReadOnly Property RowAlternateApp As Appearance
            Get
                Return m_RowAlternateAppearance
            End Get
        End Property
        Friend ReadOnly Property HeaderApp As Appearance
            Get
                Return m_HeaderAppearance
            End Get
        End Property
        Friend ReadOnly Property ActiveRowApp As Appearance
            Get
                Return m_ActiveRowAppearance
            End Get
        End Property
        Friend ReadOnly Property ActiveCellApp As Appearance
            Get
                Return m_ActiveCellAppearance
            End Get
        End Property
        Friend ReadOnly Property SelectedRowApp As Appearance
            Get
                Return m_SelectedRowAppearance
            End Get
        End Property
        Friend ReadOnly Property SelectedCellApp As Appearance
            Get
                Return m_SelectedCellAppearance
            End Get
        End Property
        Friend ReadOnly Property GroupByRowApp As Appearance
            Get
                Return m_GroupByRowAppearance
            End Get
        End Property
    End Class

    ''' <summary>The box above the headers that lists the group-by columns (or its prompt when there are none).</summary>
    Public Class GroupByBox
        Public Property Appearance As New Appearance
        Public Property BandLabelAppearance As New Appearance
        Public Property PromptAppearance As New Appearance
        Public Property BorderStyle As UIElementBorderStyle
        Public Property Hidden As Boolean
        Public Property Prompt As String = "Drag a column header here to group by that column."
    End Class

    Public Class AddNewBox
        Public Property Prompt As String
    End Class

    Public Class EmptyRowSettings
        Public Property CellAppearance As New Appearance
        Public Property RowAppearance As New Appearance
    End Class

    ''' <summary>A column's or band's header: its caption and appearance.</summary>
    Public Class HeaderBase
        Friend Changed As Action
        Private m_Caption As String
        Public Property Appearance As New Appearance

        Public Property Caption As String
            Get
                Return m_Caption
            End Get
            Set(value As String)
                m_Caption = value
                If Changed IsNot Nothing Then Changed()
            End Set
        End Property
    End Class

    Public Class ColumnHeader
        Inherits HeaderBase
    End Class

    Public Class BandHeader
        Inherits HeaderBase
    End Class

    ''' <summary>One field of the band's rows, with how it is shown and edited.</summary>
    Public Class UltraGridColumn
        Private m_Width As Integer = 100
        Private m_Hidden As Boolean
        Private m_Style As ColumnStyle
        Private m_CellActivation As Activation
        Private m_ValueList As ValueList
        Private m_CellAppearance As Appearance

        Friend Property Descriptor As PropertyDescriptor
        Friend Property SortDescending As Boolean
        Friend Property IsGroupBy As Boolean
        Friend Property IsSorted As Boolean

        Friend ReadOnly Band As UltraGridBand
        Public ReadOnly Property Key As String
        Public ReadOnly Property Header As New ColumnHeader

        Friend Sub New(band As UltraGridBand, descriptor As PropertyDescriptor)
            Me.Band = band
            Me.Descriptor = descriptor
            Key = descriptor.Name
            Header.Caption = Key
            Header.Changed = AddressOf Change
        End Sub

        Private Sub Change()
            Band.ColumnChanged(Me)
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return Band.Columns.IndexOf(Me)
            End Get
        End Property

        Public ReadOnly Property DataType As Type
            Get
                Return Descriptor.PropertyType
            End Get
        End Property

        Public Property CellAppearance As Appearance
            Get
                If m_CellAppearance Is Nothing Then m_CellAppearance = New Appearance
                Return m_CellAppearance
            End Get
            Set(value As Appearance)
                m_CellAppearance = value
            End Set
        End Property

        Public Property Width As Integer
            Get
                Dim w As Integer = Band.ShownWidth(Me)
                Return If(w > 0, w, m_Width)
            End Get
            Set(value As Integer)
                m_Width = value : Change()
            End Set
        End Property

        Friend ReadOnly Property SetWidth As Integer
            Get
                Return m_Width
            End Get
        End Property

        Public Property Hidden As Boolean
            Get
                Return m_Hidden
            End Get
            Set(value As Boolean)
                m_Hidden = value : Change()
            End Set
        End Property

        Public Property Style As ColumnStyle
            Get
                Return m_Style
            End Get
            Set(value As ColumnStyle)
                m_Style = value : Change()
            End Set
        End Property

        Public Property CellActivation As Activation
            Get
                Return m_CellActivation
            End Get
            Set(value As Activation)
                m_CellActivation = value : Change()
            End Set
        End Property

        Public Property ValueList As ValueList
            Get
                Return m_ValueList
            End Get
            Set(value As ValueList)
                m_ValueList = value : Change()
            End Set
        End Property
    End Class

    ''' <summary>Walks a band's columns (Columns.GetEnumerator()).</summary>
    Public Class ColumnEnumerator
        Implements IEnumerator

        Private ReadOnly m_Columns As List(Of UltraGridColumn)
        Private m_Index As Integer = -1

        Friend Sub New(columns As List(Of UltraGridColumn))
            m_Columns = columns
        End Sub

        Public ReadOnly Property Current As UltraGridColumn
            Get
                Return m_Columns(m_Index)
            End Get
        End Property

        Private ReadOnly Property CurrentObject As Object Implements IEnumerator.Current
            Get
                Return Current
            End Get
        End Property

        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            m_Index += 1
            Return m_Index < m_Columns.Count
        End Function

        Public Sub Reset() Implements IEnumerator.Reset
            m_Index = -1
        End Sub
    End Class

    ''' <summary>A band's columns, found by index or by key (keys compare without case).</summary>
    Public Class ColumnsCollection
        Implements IEnumerable

        Private ReadOnly m_Items As New List(Of UltraGridColumn)

        Default Public ReadOnly Property Item(index As Integer) As UltraGridColumn
            Get
                Return m_Items(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(key As String) As UltraGridColumn
            Get
                For Each c As UltraGridColumn In m_Items
                    If String.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase) Then Return c
                Next
                Throw New ArgumentException("Key not found: " & key, NameOf(key))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return m_Items.Count
            End Get
        End Property

        Friend Function IndexOf(c As UltraGridColumn) As Integer
            Return m_Items.IndexOf(c)
        End Function

        Friend Sub SetItems(columns As IEnumerable(Of UltraGridColumn))
            m_Items.Clear()
            m_Items.AddRange(columns)
        End Sub

        Public Function GetEnumerator() As ColumnEnumerator
            Return New ColumnEnumerator(m_Items)
        End Function

        Private Function GetEnumeratorObject() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>The columns a band is sorted on, in order; group-by columns also split the rows into groups.</summary>
    Public Class SortedColumnsCollection

        Private ReadOnly m_Band As UltraGridBand
        Private ReadOnly m_Items As New List(Of UltraGridColumn)

        Friend Sub New(band As UltraGridBand)
            m_Band = band
        End Sub

        Friend ReadOnly Property Items As List(Of UltraGridColumn)
            Get
                Return m_Items
            End Get
        End Property

        ''' <summary>Sorts on the column (again, if it is there already) and, with groupBy, groups the rows by it.</summary>
        Public Function Add(key As String, descending As Boolean, groupBy As Boolean) As UltraGridColumn
            Dim c As UltraGridColumn = m_Band.Columns(key)
            m_Items.Remove(c)
            c.IsSorted = True
            c.SortDescending = descending
            c.IsGroupBy = groupBy
            ' Group-by columns come first: rows are grouped before they are sorted inside a group.
            If groupBy Then
                m_Items.Insert(m_Items.FindAll(Function(x) x.IsGroupBy).Count, c)
            Else
                m_Items.Add(c)
            End If
            m_Band.SortChanged()
            Return c
        End Function

        Public Sub Clear()
            For Each c As UltraGridColumn In m_Items
                c.IsSorted = False
                c.IsGroupBy = False
            Next
            m_Items.Clear()
            m_Band.SortChanged()
        End Sub

        Friend Sub Remove(c As UltraGridColumn)
            c.IsSorted = False
            c.IsGroupBy = False
            m_Items.Remove(c)
        End Sub
    End Class

    ''' <summary>One level of the grid's data: its columns, header, override and sorting.</summary>
    Public Class UltraGridBand
        Friend Layout As UltraGridLayout
        Private m_ColHeaderLines As Integer = 1

        Friend ReadOnly Key As String
        Public ReadOnly Property Columns As New ColumnsCollection
        Public ReadOnly Property Header As New BandHeader
        Public ReadOnly Property Override As New UltraGridOverride
        Public ReadOnly Property SortedColumns As SortedColumnsCollection

        ''' <summary>A band as the designer writes it: its key and the index of its parent band (-1 for the first).</summary>
        Public Sub New(key As String, parentIndex As Integer)
            Me.Key = key
            SortedColumns = New SortedColumnsCollection(Me)
            Override.Changed = Sub() If Layout IsNot Nothing Then Layout.SettingsChanged()
        End Sub

        Public Property ColHeaderLines As Integer
            Get
                Return m_ColHeaderLines
            End Get
            Set(value As Integer)
                m_ColHeaderLines = Math.Max(1, value)
                If Layout IsNot Nothing Then Layout.SettingsChanged()
            End Set
        End Property

        ''' <summary>New columns for the fields of the bound list; sorting starts over.</summary>
        Friend Sub SetFields(fields As PropertyDescriptorCollection)
            SortedColumns.Items.Clear()
            Dim cols As New List(Of UltraGridColumn)
            For Each pd As PropertyDescriptor In fields
                ' Child lists (a DataRelation's rows) are a second band, which no caller shows.
                If GetType(IList).IsAssignableFrom(pd.PropertyType) AndAlso pd.PropertyType IsNot GetType(Byte()) Then Continue For
                cols.Add(New UltraGridColumn(Me, pd))
            Next
            Columns.SetItems(cols)
        End Sub

        Friend Sub ColumnChanged(c As UltraGridColumn)
            If Layout IsNot Nothing AndAlso Layout.Grid IsNot Nothing Then Layout.Grid.ColumnChanged(c)
        End Sub

        Friend Sub SortChanged()
            If Layout IsNot Nothing AndAlso Layout.Grid IsNot Nothing Then Layout.Grid.SortChanged()
        End Sub

        Friend Function ShownWidth(c As UltraGridColumn) As Integer
            If Layout Is Nothing OrElse Layout.Grid Is Nothing Then Return 0
            Return Layout.Grid.ShownWidth(c)
        End Function
    End Class

    Public Class BandsCollection

        Private ReadOnly m_Layout As UltraGridLayout
        Private ReadOnly m_Items As New List(Of UltraGridBand)

        Friend Sub New(layout As UltraGridLayout)
            m_Layout = layout
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As UltraGridBand
            Get
                Return m_Items(index)
            End Get
        End Property

        Friend ReadOnly Property Count As Integer
            Get
                Return m_Items.Count
            End Get
        End Property

        Friend Sub Add(b As UltraGridBand)
            b.Layout = m_Layout
            m_Items.Add(b)
        End Sub
    End Class

    ''' <summary>Where the designer hands the layout the bands it wrote (their overrides apply once data is bound).</summary>
    Public Class BandsSerializer
        Private ReadOnly m_Layout As UltraGridLayout

        Friend Sub New(layout As UltraGridLayout)
            m_Layout = layout
        End Sub

        Public Sub Add(band As UltraGridBand)
            m_Layout.Bands.Add(band)
        End Sub
    End Class

    Public Class ValueListItem
        Friend ReadOnly DisplayText As String

        Friend Sub New(dataValue As Object)
            DisplayText = If(dataValue Is Nothing, "", dataValue.ToString())
        End Sub
    End Class

    Public Class ValueListItemsCollection
        Friend ReadOnly Items As New List(Of ValueListItem)

        Public Function Add(dataValue As Object) As ValueListItem
            Dim item As New ValueListItem(dataValue)
            Items.Add(item)
            Return item
        End Function

        Public Sub Clear()
            Items.Clear()
        End Sub
    End Class

    ''' <summary>The choices of a drop-down column.</summary>
    Public Class ValueList
        Friend ReadOnly Key As String
        Public ReadOnly Property ValueListItems As New ValueListItemsCollection

        Friend Sub New(key As String)
            Me.Key = key
        End Sub
    End Class

    Public Class ValueListsCollection
        Private ReadOnly m_Items As New List(Of ValueList)

        Public Function Add(key As String) As ValueList
            Dim v As New ValueList(key)
            m_Items.Add(v)
            Return v
        End Function

        Default Public ReadOnly Property Item(key As String) As ValueList
            Get
                Return m_Items.Find(Function(v) String.Equals(v.Key, key, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

    ''' <summary>The rows' scroll region (one: the grid's client area).</summary>
    Public Class RowScrollRegion
    End Class

    ''' <summary>The columns' scroll region (one: the grid's client area).</summary>
    Public Class ColScrollRegion
        Private ReadOnly m_Layout As UltraGridLayout

        Friend Sub New(layout As UltraGridLayout)
            m_Layout = layout
        End Sub

        ''' <summary>The width the columns can take: the client area less the row selectors and a vertical scroll bar.</summary>
        Public Function GetClientWidth(rowScrollRegion As RowScrollRegion) As Integer
            If m_Layout.Grid Is Nothing Then Return 0
            Return m_Layout.Grid.ColumnsClientWidth()
        End Function
    End Class

    ''' <summary>How the grid shows its data: appearances, overrides, bands, value lists, grouping.</summary>
    Public Class UltraGridLayout
        Friend ReadOnly Grid As UltraGrid
        Private m_AutoFitStyle As AutoFitStyle
        Private m_CaptionVisible As DefaultableBoolean
        Private m_ViewStyleBand As ViewStyleBand

        Public Property Appearance As New Appearance
        Public Property CaptionAppearance As New Appearance
        Public Property BorderStyle As UIElementBorderStyle
        Public Property MaxColScrollRegions As Integer
        Public Property MaxRowScrollRegions As Integer
        Public Property ScrollBounds As ScrollBounds
        Public Property ScrollStyle As ScrollStyle
        Public Property Scrollbars As Scrollbars
        Public Property ViewStyle As ViewStyle
        Public ReadOnly Property GroupByBox As New GroupByBox
        Public ReadOnly Property AddNewBox As New AddNewBox
        Public ReadOnly Property EmptyRowSettings As New EmptyRowSettings
        Public ReadOnly Property Override As New UltraGridOverride
        Public ReadOnly Property Bands As BandsCollection
        Public ReadOnly Property BandsSerializer As BandsSerializer
        Public ReadOnly Property ValueLists As New ValueListsCollection
        Public ReadOnly Property ColScrollRegions As List(Of ColScrollRegion)
        Public ReadOnly Property RowScrollRegions As New List(Of RowScrollRegion) From {New RowScrollRegion}

        Friend Sub New(grid As UltraGrid)
            Me.Grid = grid
            Bands = New BandsCollection(Me)
            BandsSerializer = New BandsSerializer(Me)
            ColScrollRegions = New List(Of ColScrollRegion) From {New ColScrollRegion(Me)}
            Override.Changed = AddressOf SettingsChanged
        End Sub

        Friend Sub SettingsChanged()
            If Grid IsNot Nothing Then Grid.SettingsChanged()
        End Sub

        Public Property AutoFitStyle As AutoFitStyle
            Get
                Return m_AutoFitStyle
            End Get
            Set(value As AutoFitStyle)
                m_AutoFitStyle = value : SettingsChanged()
            End Set
        End Property

        Public Property CaptionVisible As DefaultableBoolean
            Get
                Return m_CaptionVisible
            End Get
            Set(value As DefaultableBoolean)
                m_CaptionVisible = value : SettingsChanged()
            End Set
        End Property

        ''' <summary>OutlookGroupBy groups the rows by the band's group-by columns.</summary>
        Public Property ViewStyleBand As ViewStyleBand
            Get
                Return m_ViewStyleBand
            End Get
            Set(value As ViewStyleBand)
                m_ViewStyleBand = value
                If Grid IsNot Nothing Then Grid.SortChanged()
            End Set
        End Property

        ''' <summary>The grid's own element: ElementFromPoint finds the cell, row or header under a point.</summary>
        Public ReadOnly Property UIElement As UIElement
            Get
                Return New UIElement(AddressOf Grid.ElementFromPoint)
            End Get
        End Property
    End Class

End Namespace
