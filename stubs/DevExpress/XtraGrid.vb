' Stand-in for DevExpress.XtraGrid (no registry serves DevExpress): the grid is a DataGridView that shows its
' DataSource's rows and the view's visible columns; the view answers the row and cell reads the parts make.
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Namespace DevExpress.XtraGrid
    Public Class GridControl
        Inherits DataGridView
        Public Const InvalidRowHandle As Integer = Integer.MinValue
        Private m_MainView As BaseView
        Private m_ToolTipController As ToolTipController

        Public Sub New()
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToResizeRows = False
            SelectionMode = DataGridViewSelectionMode.FullRowSelect
            MultiSelect = False
            Me.ReadOnly = True
            BackgroundColor = SystemColors.Window
            AutoGenerateColumns = True
        End Sub

        Public ReadOnly Property RepositoryItems As New RepositoryItemCollection
        Public ReadOnly Property ViewCollection As New List(Of BaseView)

        Public Property MainView As BaseView
            Get
                Return m_MainView
            End Get
            Set(value As BaseView)
                m_MainView = value
                If value IsNot Nothing Then value.SetGridControl(Me)
            End Set
        End Property

        Public Property ToolTipController As ToolTipController
            Get
                Return m_ToolTipController
            End Get
            Set(value As ToolTipController)
                If m_ToolTipController IsNot Nothing Then m_ToolTipController.Detach(Me)
                m_ToolTipController = value
                If value IsNot Nothing Then value.Attach(Me)
            End Set
        End Property

        Public Function GetViewAt(pt As Point) As BaseView
            Return m_MainView
        End Function

        ''' <summary>Shows the view's visible columns, in VisibleIndex order, with their captions.</summary>
        Protected Overrides Sub OnDataBindingComplete(e As DataGridViewBindingCompleteEventArgs)
            MyBase.OnDataBindingComplete(e)
            Dim view As GridView = TryCast(m_MainView, GridView)
            If view Is Nothing OrElse view.Columns.Count = 0 Then Return
            For i As Integer = Columns.Count - 1 To 0 Step -1
                Dim dc As DataGridViewColumn = Columns(i)
                Dim gc As GridColumn = view.Columns.ColumnByFieldName(dc.DataPropertyName)
                If gc Is Nothing Then
                    dc.Visible = False
                    Continue For
                End If
                If TypeOf gc.ColumnEdit Is RepositoryItemImageComboBox AndAlso Not TypeOf dc Is DataGridViewImageColumn Then
                    Dim ic As New DataGridViewImageColumn With {.DataPropertyName = dc.DataPropertyName, .Name = dc.Name, .ValuesAreIcons = False}
                    Columns.RemoveAt(i)
                    Columns.Insert(i, ic)
                    dc = ic
                End If
                dc.HeaderText = gc.Caption
                dc.Visible = gc.Visible AndAlso gc.VisibleIndex >= 0
                If gc.Width > 0 Then dc.Width = gc.Width
            Next
            For Each gc As GridColumn In view.Columns
                If gc.Visible AndAlso gc.VisibleIndex >= 0 AndAlso Columns.Contains(gc.FieldName) Then
                    Columns(gc.FieldName).DisplayIndex = Math.Min(gc.VisibleIndex, Columns.Count - 1)
                End If
            Next
        End Sub

        ''' <summary>An image column shows the image of the image-combo item whose value the cell holds.</summary>
        Protected Overrides Sub OnCellFormatting(e As DataGridViewCellFormattingEventArgs)
            MyBase.OnCellFormatting(e)
            Dim view As GridView = TryCast(m_MainView, GridView)
            If view Is Nothing OrElse e.ColumnIndex < 0 Then Return
            Dim dc As DataGridViewColumn = Columns(e.ColumnIndex)
            Dim gc As GridColumn = view.Columns.ColumnByFieldName(dc.DataPropertyName)
            If gc Is Nothing Then Return
            Dim ice As RepositoryItemImageComboBox = TryCast(gc.ColumnEdit, RepositoryItemImageComboBox)
            If ice IsNot Nothing Then
                Dim item = ice.Items.GetItem(e.Value)
                Dim il As ImageList = TryCast(ice.SmallImages, ImageList)
                If item IsNot Nothing AndAlso il IsNot Nothing AndAlso item.ImageIndex >= 0 AndAlso item.ImageIndex < il.Images.Count Then
                    e.Value = il.Images(item.ImageIndex)
                Else
                    e.Value = Nothing
                End If
                e.FormattingApplied = True
            ElseIf gc.DisplayFormat.FormatString <> "" AndAlso TypeOf e.Value Is IFormattable Then
                e.Value = DirectCast(e.Value, IFormattable).ToString(gc.DisplayFormat.FormatString, Nothing)
                e.FormattingApplied = True
            End If
        End Sub

        Protected Overrides Sub OnDataError(displayErrorDialogIfNoHandler As Boolean, e As DataGridViewDataErrorEventArgs)
            e.ThrowException = False
        End Sub

        Protected Overrides Sub OnCurrentCellChanged(e As EventArgs)
            MyBase.OnCurrentCellChanged(e)
            If m_MainView IsNot Nothing Then m_MainView.OnFocusedRowMoved()
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            If m_MainView IsNot Nothing Then m_MainView.RaiseClick(e)
        End Sub

        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            MyBase.OnDoubleClick(e)
            If m_MainView IsNot Nothing Then m_MainView.RaiseDoubleClick(e)
        End Sub

        Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
            MyBase.OnKeyUp(e)
            If m_MainView IsNot Nothing Then m_MainView.RaiseKeyUp(e)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Dim dx As New DXMouseEventArgs(e)
            If m_MainView IsNot Nothing Then m_MainView.RaiseMouseDown(dx)
            If Not dx.Handled Then MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            Dim dx As New DXMouseEventArgs(e)
            If m_MainView IsNot Nothing Then m_MainView.RaiseMouseMove(dx)
            If Not dx.Handled Then MyBase.OnMouseMove(e)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Columns
    Public Class OptionsColumn
        Public Property AllowEdit As Boolean = True
        Public Property AllowMove As Boolean = True
        Public Property AllowShowHide As Boolean = True
        Public Property [ReadOnly] As Boolean
    End Class

    Public Class GridColumn
        Inherits Component
        Public Property Name As String = ""
        Public Property Caption As String = ""
        Public Property FieldName As String = ""
        Public Property Visible As Boolean = True
        Public Property VisibleIndex As Integer = -1
        Public Property Width As Integer
        Public Property ColumnEdit As RepositoryItem
        Public ReadOnly Property DisplayFormat As New FormatInfo
        Public ReadOnly Property OptionsColumn As New OptionsColumn
    End Class

    Public Class GridColumnCollection
        Inherits List(Of GridColumn)
        Public Function ColumnByFieldName(fieldName As String) As GridColumn
            For Each c As GridColumn In Me
                If String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            Return Nothing
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Base
    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs
        Public Sub New(prevFocusedRowHandle As Integer, focusedRowHandle As Integer)
            Me.PrevFocusedRowHandle = prevFocusedRowHandle
            Me.FocusedRowHandle = focusedRowHandle
        End Sub
        Public ReadOnly Property PrevFocusedRowHandle As Integer
        Public ReadOnly Property FocusedRowHandle As Integer
    End Class

    Public Delegate Sub FocusedRowChangedEventHandler(sender As Object, e As FocusedRowChangedEventArgs)

    ''' <summary>A view over a GridControl; its row handles are the grid's row indexes.</summary>
    Public MustInherit Class BaseView
        Inherits Component
        Implements ISupportInitialize
        Private m_Grid As GridControl
        Private m_LastFocused As Integer = GridControl.InvalidRowHandle
        Public Event Click As EventHandler
        Public Event DoubleClick As EventHandler
        Public Event KeyUp As KeyEventHandler
        Public Event MouseDown As MouseEventHandler
        Public Event MouseMove As MouseEventHandler
        Public Event FocusedRowChanged As FocusedRowChangedEventHandler
        Public Property Name As String = ""

        Public Property GridControl As GridControl
            Get
                Return m_Grid
            End Get
            Set(value As GridControl)
                m_Grid = value
            End Set
        End Property

        Friend Sub SetGridControl(g As GridControl)
            m_Grid = g
            ApplyOptions()
        End Sub

        Protected Overridable Sub ApplyOptions()
        End Sub

        Public Property FocusedRowHandle As Integer
            Get
                If m_Grid Is Nothing OrElse m_Grid.CurrentCell Is Nothing Then Return GridControl.InvalidRowHandle
                Return m_Grid.CurrentCell.RowIndex
            End Get
            Set(value As Integer)
                If m_Grid Is Nothing OrElse value < 0 OrElse value >= m_Grid.Rows.Count Then Return
                Dim col As Integer = 0
                For Each c As DataGridViewColumn In m_Grid.Columns
                    If c.Visible Then col = c.Index : Exit For
                Next
                m_Grid.CurrentCell = m_Grid.Rows(value).Cells(col)
            End Set
        End Property

        Public Function GetDataRow(rowHandle As Integer) As DataRow
            If m_Grid Is Nothing OrElse rowHandle < 0 OrElse rowHandle >= m_Grid.Rows.Count Then Return Nothing
            Dim drv As DataRowView = TryCast(m_Grid.Rows(rowHandle).DataBoundItem, DataRowView)
            Return If(drv Is Nothing, Nothing, drv.Row)
        End Function

        Public Sub Focus()
            If m_Grid IsNot Nothing Then m_Grid.Focus()
        End Sub

        Friend Sub OnFocusedRowMoved()
            Dim now As Integer = FocusedRowHandle
            If now = m_LastFocused Then Return
            Dim prev As Integer = m_LastFocused
            m_LastFocused = now
            RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs(prev, now))
        End Sub

        Friend Sub RaiseClick(e As EventArgs)
            RaiseEvent Click(Me, e)
        End Sub
        Friend Sub RaiseDoubleClick(e As EventArgs)
            RaiseEvent DoubleClick(Me, e)
        End Sub
        Friend Sub RaiseKeyUp(e As KeyEventArgs)
            RaiseEvent KeyUp(Me, e)
        End Sub
        Friend Sub RaiseMouseDown(e As MouseEventArgs)
            RaiseEvent MouseDown(Me, e)
        End Sub
        Friend Sub RaiseMouseMove(e As MouseEventArgs)
            RaiseEvent MouseMove(Me, e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If m_Grid IsNot Nothing Then ApplyOptions()
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Public Class GridOptionsBehavior
        Public Property Editable As Boolean = True
    End Class
    Public Class GridOptionsCustomization
        Public Property AllowColumnMoving As Boolean = True
        Public Property AllowFilter As Boolean = True
        Public Property AllowGroup As Boolean = True
    End Class
    Public Class GridOptionsMenu
        Public Property EnableColumnMenu As Boolean = True
    End Class
    Public Class GridOptionsSelection
        Public Property UseIndicatorForSelection As Boolean = True
    End Class
    Public Class GridOptionsView
        Public Property ShowGroupPanel As Boolean = True
        Public Property ShowHorzLines As Boolean = True
        Public Property ShowIndicator As Boolean = True
        Public Property ShowVertLines As Boolean = True
    End Class

    Public Class GridView
        Inherits BaseView
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property Columns As New GridColumnCollection
        Public ReadOnly Property Appearance As New ViewAppearances
        Public ReadOnly Property OptionsBehavior As New GridOptionsBehavior
        Public ReadOnly Property OptionsCustomization As New GridOptionsCustomization
        Public ReadOnly Property OptionsMenu As New GridOptionsMenu
        Public ReadOnly Property OptionsSelection As New GridOptionsSelection
        Public ReadOnly Property OptionsView As New GridOptionsView

        Protected Overrides Sub ApplyOptions()
            Dim g As GridControl = GridControl
            g.ReadOnly = Not OptionsBehavior.Editable
            g.RowHeadersVisible = OptionsView.ShowIndicator
            g.AllowUserToOrderColumns = OptionsCustomization.AllowColumnMoving
            If Not OptionsView.ShowHorzLines AndAlso Not OptionsView.ShowVertLines Then g.CellBorderStyle = DataGridViewCellBorderStyle.None
            If Appearance.FocusedRow.BackColor <> Color.Empty Then g.DefaultCellStyle.SelectionBackColor = Appearance.FocusedRow.BackColor
            If Appearance.FocusedRow.ForeColor <> Color.Empty Then g.DefaultCellStyle.SelectionForeColor = Appearance.FocusedRow.ForeColor
            If Appearance.Empty.BackColor <> Color.Empty Then g.BackgroundColor = Appearance.Empty.BackColor
        End Sub

        Public Function GetRowCellValue(rowHandle As Integer, column As GridColumn) As Object
            Dim r As DataRow = GetDataRow(rowHandle)
            If r Is Nothing OrElse column Is Nothing OrElse Not r.Table.Columns.Contains(column.FieldName) Then Return Nothing
            Return r(column.FieldName)
        End Function

        Public Function CalcHitInfo(pt As Point) As GridHitInfo
            Dim info As New GridHitInfo With {.HitPoint = pt, .RowHandle = GridControl.InvalidRowHandle}
            If GridControl Is Nothing Then Return info
            Dim ht As DataGridView.HitTestInfo = GridControl.HitTest(pt.X, pt.Y)
            If ht.RowIndex >= 0 Then
                info.RowHandle = ht.RowIndex
                info.HitTest = If(ht.ColumnIndex >= 0, GridHitTest.RowCell, GridHitTest.Row)
            ElseIf ht.Type = DataGridViewHitTestType.ColumnHeader Then
                info.HitTest = GridHitTest.Column
            End If
            If ht.ColumnIndex >= 0 Then info.Column = Columns.ColumnByFieldName(GridControl.Columns(ht.ColumnIndex).DataPropertyName)
            Return info
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid.ViewInfo
    Public Enum GridHitTest
        None
        RowCell
        Row
        Column
    End Enum

    Public Class GridHitInfo
        Public Property HitPoint As Point
        Public Property RowHandle As Integer
        Public Property Column As GridColumn
        Public Property HitTest As GridHitTest = GridHitTest.None
        Public ReadOnly Property InRow As Boolean
            Get
                Return RowHandle >= 0
            End Get
        End Property
        Public ReadOnly Property InRowCell As Boolean
            Get
                Return HitTest = GridHitTest.RowCell
            End Get
        End Property
    End Class
End Namespace
