' Stand-in for DevExpress.XtraGrid (no registry serves DevExpress): the grid is a DataGridView that shows its
' DataSource's rows and the main view's visible columns; the view answers the row and cell reads the parts make, and
' sorts, filters, totals and colours the rows (format conditions, RowCellStyle) as the code sets them. Grouping sorts
' the rows by the grouped columns (no group rows are drawn); footers, detail levels and cards are not drawn either.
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
        Private m_FocusedView As BaseView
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
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel
        Public ReadOnly Property EmbeddedNavigator As New GridControlNavigator
        Public ReadOnly Property LevelTree As New GridLevelNode
        Public Property MenuManager As Object

        Public Property MainView As BaseView
            Get
                Return m_MainView
            End Get
            Set(value As BaseView)
                m_MainView = value
                If value IsNot Nothing Then value.SetGridControl(Me)
                If value IsNot Nothing AndAlso Columns.Count > 0 Then ApplyColumns()
            End Set
        End Property

        ''' <summary>The view the user works in: the one the code focused, else the main view.</summary>
        Public Property FocusedView As BaseView
            Get
                Return If(m_FocusedView, m_MainView)
            End Get
            Set(value As BaseView)
                m_FocusedView = value
            End Set
        End Property

        ''' <summary>The main view and the other views the grid holds.</summary>
        Public ReadOnly Property Views As List(Of BaseView)
            Get
                Dim l As New List(Of BaseView)
                If m_MainView IsNot Nothing Then l.Add(m_MainView)
                For Each v As BaseView In ViewCollection
                    If v IsNot Nothing AndAlso Not l.Contains(v) Then l.Add(v)
                Next
                Return l
            End Get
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

        Private ReadOnly Property ColumnViewOf As ColumnView
            Get
                Return TryCast(m_MainView, ColumnView)
            End Get
        End Property

        ''' <summary>The view's column shown in the grid column, if any.</summary>
        Friend Function ViewColumn(index As Integer) As GridColumn
            Dim view As ColumnView = ColumnViewOf
            If view Is Nothing OrElse index < 0 OrElse index >= Columns.Count Then Return Nothing
            Return view.Columns.ColumnByFieldName(Columns(index).DataPropertyName)
        End Function

        Public Sub BeginUpdate()
            SuspendLayout()
        End Sub

        Public Sub EndUpdate()
            ResumeLayout()
            ApplyColumns()
            Invalidate()
        End Sub

        ''' <summary>Binds the data now (a grid that is on no form yet gets its own binding context).</summary>
        Public Sub ForceInitialize()
            If BindingContext Is Nothing Then BindingContext = New BindingContext
            ApplyColumns()
        End Sub

        Protected Overrides Sub OnDataBindingComplete(e As DataGridViewBindingCompleteEventArgs)
            MyBase.OnDataBindingComplete(e)
            ApplyColumns()
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            If m_MainView IsNot Nothing Then m_MainView.ApplyOptionsNow()
        End Sub

        ''' <summary>Shows the view's visible columns, in VisibleIndex order, with their captions and settings; a view
        ''' column that the data does not hold (an unbound column) gets a grid column of its own.</summary>
        Friend Sub ApplyColumns()
            Dim view As ColumnView = ColumnViewOf
            If view Is Nothing OrElse view.Columns.Count = 0 Then Return
            If DataSource IsNot Nothing Then
                For Each gc As GridColumn In view.Columns
                    If gc.FieldName = "" OrElse Not gc.Visible OrElse HasGridColumn(gc.FieldName) Then Continue For
                    Columns.Add(New DataGridViewTextBoxColumn With {.Name = gc.FieldName, .DataPropertyName = gc.FieldName, .ReadOnly = True})
                Next
            End If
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
                dc.HeaderText = If(gc.OptionsColumn.ShowCaption, gc.Caption, "")
                dc.Visible = gc.Visible
                If gc.Width > 0 Then dc.Width = gc.Width
                dc.MinimumWidth = Math.Max(2, Math.Min(gc.MinWidth, dc.Width))
                dc.ToolTipText = gc.ToolTip
                If Not view.IsUnbound(gc) Then dc.ReadOnly = Not gc.OptionsColumn.AllowEdit OrElse gc.OptionsColumn.ReadOnly
                dc.Resizable = If(gc.OptionsColumn.AllowSize, DataGridViewTriState.True, DataGridViewTriState.False)
                If gc.OptionsColumn.AllowSort = DefaultBoolean.False Then dc.SortMode = DataGridViewColumnSortMode.NotSortable
                If gc.AppearanceCell.BackColor <> Color.Empty Then dc.DefaultCellStyle.BackColor = gc.AppearanceCell.BackColor
                If gc.AppearanceCell.ForeColor <> Color.Empty Then dc.DefaultCellStyle.ForeColor = gc.AppearanceCell.ForeColor
                If gc.AppearanceCell.Font IsNot Nothing Then dc.DefaultCellStyle.Font = gc.AppearanceCell.Font
                Dim hs As DataGridViewCellStyle = dc.HeaderCell.Style
                If gc.AppearanceHeader.BackColor <> Color.Empty Then hs.BackColor = gc.AppearanceHeader.BackColor
                If gc.AppearanceHeader.ForeColor <> Color.Empty Then hs.ForeColor = gc.AppearanceHeader.ForeColor
                If gc.AppearanceHeader.Font IsNot Nothing Then hs.Font = gc.AppearanceHeader.Font
                Select Case gc.AppearanceHeader.TextOptions.HAlignment
                    Case HorzAlignment.Near : hs.Alignment = DataGridViewContentAlignment.MiddleLeft
                    Case HorzAlignment.Center : hs.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Case HorzAlignment.Far : hs.Alignment = DataGridViewContentAlignment.MiddleRight
                End Select
                If gc.AppearanceHeader.TextOptions.WordWrap = WordWrap.Wrap Then hs.WrapMode = DataGridViewTriState.True
            Next
            ' The grid's columns are put in the view's order (Mono's DisplayIndex setter does not move a column reliably).
            Dim order As List(Of GridColumn) = view.Columns.FindAll(Function(c) c.Visible AndAlso HasGridColumn(c.FieldName))
            order.Sort(Function(a, b) a.VisibleIndex.CompareTo(b.VisibleIndex))
            For i As Integer = 0 To order.Count - 1
                Dim dc As DataGridViewColumn = GridColumnOf(order(i).FieldName)
                If Columns.IndexOf(dc) <> i Then
                    Columns.Remove(dc)
                    Columns.Insert(i, dc)
                End If
                If dc.DisplayIndex <> i Then dc.DisplayIndex = i
            Next
            For Each gc As GridColumn In order
                Dim dc As DataGridViewColumn = GridColumnOf(gc.FieldName)
                If dc.Frozen <> (gc.Fixed = FixedStyle.Left) Then dc.Frozen = gc.Fixed = FixedStyle.Left
            Next
        End Sub

        Private Function GridColumnOf(fieldName As String) As DataGridViewColumn
            For Each dc As DataGridViewColumn In Columns
                If String.Equals(dc.DataPropertyName, fieldName, StringComparison.OrdinalIgnoreCase) Then Return dc
            Next
            Return Nothing
        End Function

        Private Function HasGridColumn(fieldName As String) As Boolean
            Return GridColumnOf(fieldName) IsNot Nothing
        End Function

        ''' <summary>An image column shows the image of the image-combo item whose value the cell holds; an unbound
        ''' column shows what the view computes; the others show the column's display text.</summary>
        Protected Overrides Sub OnCellFormatting(e As DataGridViewCellFormattingEventArgs)
            MyBase.OnCellFormatting(e)
            Dim view As ColumnView = ColumnViewOf
            Dim gc As GridColumn = ViewColumn(e.ColumnIndex)
            If view Is Nothing OrElse gc Is Nothing OrElse e.RowIndex < 0 Then Return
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
            ElseIf TypeOf Columns(e.ColumnIndex) Is DataGridViewTextBoxColumn Then
                Dim value As Object = If(view.IsUnbound(gc), view.GetRowCellValue(e.RowIndex, gc), e.Value)
                e.Value = view.GetDisplayText(e.RowIndex, gc, value)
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

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If m_MainView IsNot Nothing Then m_MainView.RaiseMouseUp(e)
        End Sub

        Protected Overrides Sub OnCellValueChanged(e As DataGridViewCellEventArgs)
            MyBase.OnCellValueChanged(e)
            If e.RowIndex >= 0 AndAlso e.RowIndex = CurrentCellAddress.Y Then m_RowEdited = True
            Dim view As ColumnView = ColumnViewOf
            Dim gc As GridColumn = ViewColumn(e.ColumnIndex)
            If view IsNot Nothing AndAlso gc IsNot Nothing AndAlso e.RowIndex >= 0 Then view.RaiseCellValueChanged(e.RowIndex, gc, Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
        End Sub

        Protected Overrides Sub OnColumnWidthChanged(e As DataGridViewColumnEventArgs)
            MyBase.OnColumnWidthChanged(e)
            Dim view As ColumnView = ColumnViewOf
            Dim gc As GridColumn = ViewColumn(e.Column.Index)
            If view Is Nothing OrElse gc Is Nothing OrElse gc.Width = e.Column.Width Then Return
            gc.Width = e.Column.Width
            view.RaiseColumnWidthChanged(gc)
        End Sub

        Protected Overrides Sub OnCellClick(e As DataGridViewCellEventArgs)
            MyBase.OnCellClick(e)
            Dim view As GridView = TryCast(m_MainView, GridView)
            If view IsNot Nothing AndAlso e.RowIndex >= 0 Then view.RaiseRowCellClick(New RowCellClickEventArgs(e.RowIndex))
        End Sub

        Protected Overrides Sub OnEditingControlShowing(e As DataGridViewEditingControlShowingEventArgs)
            MyBase.OnEditingControlShowing(e)
            Dim view As GridView = TryCast(m_MainView, GridView)
            If view IsNot Nothing Then view.RaiseShownEditor()
        End Sub

        Protected Overrides Sub OnScroll(e As ScrollEventArgs)
            MyBase.OnScroll(e)
            Dim view As GridView = TryCast(m_MainView, GridView)
            If view IsNot Nothing AndAlso e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then view.RaiseLeftCoordChanged()
        End Sub

        Protected Overrides Sub OnSelectionChanged(e As EventArgs)
            MyBase.OnSelectionChanged(e)
            Dim view As GridView = TryCast(m_MainView, GridView)
            If view IsNot Nothing Then view.RaiseSelectionChanged()
        End Sub

        Public Event ProcessGridKey As KeyEventHandler
        Public Property UseEmbeddedNavigator As Boolean

        Public ReadOnly Property DefaultView As BaseView
            Get
                Return m_MainView
            End Get
        End Property

        ''' <summary>The grid prints through the printing system's document (XtraPrinting), which is always there.</summary>
        Public ReadOnly Property IsPrintingAvailable As Boolean
            Get
                Return True
            End Get
        End Property

        Public Sub RefreshDataSource()
            Dim cm As CurrencyManager = TryCast(BindingContext(DataSource, DataMember), CurrencyManager)
            If DataSource IsNot Nothing AndAlso cm IsNot Nothing Then cm.Refresh()
            ApplyColumns()
            Refresh()
        End Sub

        ''' <summary>A view with no columns gets one for each column of the DataTable it is given; the view's sorting
        ''' and filter apply to the new rows.</summary>
        Protected Overrides Sub OnDataSourceChanged(e As EventArgs)
            Dim view As ColumnView = ColumnViewOf
            If view IsNot Nothing AndAlso view.Columns.Count = 0 Then view.PopulateColumns()
            MyBase.OnDataSourceChanged(e)
            If view IsNot Nothing Then view.ApplyDataSettings()
        End Sub

        ''' <summary>Delete and the other keys go first to ProcessGridKey, then to the view's KeyDown.</summary>
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            RaiseEvent ProcessGridKey(Me, e)
            If Not e.Handled AndAlso m_MainView IsNot Nothing Then m_MainView.RaiseKeyDown(e)
            If Not e.Handled Then MyBase.OnKeyDown(e)
        End Sub

        ''' <summary>An edited or new row is offered to the view's ValidateRow before it is left (SetCurrentCellAddressCore:
        ''' Mono's DataGridView raises no RowValidating); Valid False keeps it.</summary>
        Protected Overrides Sub OnRowValidating(e As DataGridViewCellCancelEventArgs)
            MyBase.OnRowValidating(e)
            Dim view As GridView = TryCast(m_MainView, GridView)
            If view Is Nothing OrElse e.RowIndex < 0 OrElse e.RowIndex >= Rows.Count Then Return
            Dim drv As DataRowView = TryCast(Rows(e.RowIndex).DataBoundItem, DataRowView)
            If drv Is Nothing Then Return
            Dim args As New ValidateRowEventArgs(e.RowIndex, drv)
            view.RaiseValidateRow(args)
            Rows(e.RowIndex).ErrorText = If(args.Valid, "", args.ErrorText)
            If Not args.Valid Then e.Cancel = True
        End Sub

        Private m_RowEdited As Boolean

        ''' <summary>The current cell leaves an edited row only once its edit is ended and the row validated; the new item
        ''' row is entered with the binding's position on the last row, so that the position does not move the cell.</summary>
        Protected Overrides Function SetCurrentCellAddressCore(columnIndex As Integer, rowIndex As Integer, setAnchorCellAddress As Boolean, validateCurrentCell As Boolean, throughMouseClick As Boolean) As Boolean
            Dim row As Integer = CurrentCellAddress.Y
            If rowIndex < 0 Then
                m_RowEdited = False
            ElseIf row >= 0 AndAlso rowIndex <> row Then
                If IsCurrentCellInEditMode AndAlso Not EndEdit() Then Return False
                If m_RowEdited Then
                    Dim args As New DataGridViewCellCancelEventArgs(CurrentCellAddress.X, row)
                    OnRowValidating(args)
                    If args.Cancel Then Return False
                    m_RowEdited = False
                End If
            End If
            Dim cm As CurrencyManager = If(DataSource Is Nothing, Nothing, TryCast(BindingContext(DataSource, DataMember), CurrencyManager))
            If rowIndex >= 0 AndAlso rowIndex = NewRowIndex AndAlso cm IsNot Nothing AndAlso cm.Count > 0 Then cm.Position = cm.Count - 1
            Return MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick)
        End Function

        ''' <summary>Entering the new item row adds nothing yet (Mono's DataGridView adds the list's new row twice there
        ''' and loses the first).</summary>
        Protected Overrides Sub OnUserAddedRow(e As DataGridViewRowEventArgs)
            If DataSource Is Nothing Then MyBase.OnUserAddedRow(e)
        End Sub

        ''' <summary>An edit begun in the new item row adds a row to the table the grid shows and goes on in that row.</summary>
        Protected Overrides Sub OnCellBeginEdit(e As DataGridViewCellCancelEventArgs)
            Dim cm As CurrencyManager = If(DataSource Is Nothing, Nothing, TryCast(BindingContext(DataSource, DataMember), CurrencyManager))
            Dim dv As DataView = If(cm Is Nothing, Nothing, TryCast(cm.List, DataView))
            If dv Is Nothing OrElse e.RowIndex <> NewRowIndex Then
                MyBase.OnCellBeginEdit(e)
                Return
            End If
            e.Cancel = True
            Dim added As DataRow = dv.Table.NewRow()
            dv.Table.Rows.Add(added)
            cm.Refresh()
            For Each r As DataGridViewRow In Rows
                If Not r.IsNewRow AndAlso DirectCast(r.DataBoundItem, DataRowView).Row Is added Then
                    CurrentCell = r.Cells(e.ColumnIndex)
                    BeginEdit(True)
                    Return
                End If
            Next
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim view As ColumnView = ColumnViewOf
            If view IsNot Nothing Then view.FormatConditions.ClearMatches()
            MyBase.OnPaint(e)
        End Sub

        ''' <summary>A cell takes the colours of the format conditions it meets, then those the view's RowCellStyle and
        ''' CustomDrawCell give it.</summary>
        Protected Overrides Sub OnCellPainting(e As DataGridViewCellPaintingEventArgs)
            Dim cview As ColumnView = ColumnViewOf
            Dim gc As GridColumn = ViewColumn(e.ColumnIndex)
            If cview IsNot Nothing AndAlso e.RowIndex >= 0 AndAlso gc IsNot Nothing Then
                Dim ap As New AppearanceObject With {.Font = If(e.CellStyle.Font, Font)}
                For Each fc As StyleFormatCondition In cview.FormatConditions
                    If (fc.ApplyToRow OrElse fc.Column Is Nothing OrElse fc.Column Is gc) AndAlso fc.Matches(cview, e.RowIndex) Then
                        If fc.Appearance.BackColor <> Color.Empty Then ap.BackColor = fc.Appearance.BackColor
                        If fc.Appearance.ForeColor <> Color.Empty Then ap.ForeColor = fc.Appearance.ForeColor
                        If fc.Appearance.Font IsNot Nothing Then ap.Font = fc.Appearance.Font
                    End If
                Next
                Dim value As Object = cview.GetRowCellValue(e.RowIndex, gc)
                Dim view As GridView = TryCast(cview, GridView)
                If view IsNot Nothing Then
                    view.RaiseRowCellStyle(New RowCellStyleEventArgs(e.RowIndex, gc, value, ap))
                    view.RaiseCustomDrawCell(New RowCellCustomDrawEventArgs(e.RowIndex, gc, e.Value, ap))
                End If
                If ap.BackColor <> Color.Empty Then e.CellStyle.BackColor = ap.BackColor
                If ap.ForeColor <> Color.Empty Then e.CellStyle.ForeColor = ap.ForeColor
                If ap.Font IsNot Nothing Then e.CellStyle.Font = ap.Font
            End If
            MyBase.OnCellPainting(e)
        End Sub

        ''' <summary>The visible columns in their order, and each row's cells: the texts as the grid shows them, or with
        ''' values True the values themselves.</summary>
        Private Function ExportTable(Optional values As Boolean = False) As List(Of Object())
            Dim cols As New List(Of DataGridViewColumn)
            For Each c As DataGridViewColumn In Columns
                If c.Visible Then cols.Add(c)
            Next
            cols.Sort(Function(a, b) a.DisplayIndex.CompareTo(b.DisplayIndex))
            Dim view As ColumnView = ColumnViewOf
            Dim table As New List(Of Object())
            table.Add(cols.ConvertAll(Of Object)(Function(c) c.HeaderText).ToArray())
            For Each r As DataGridViewRow In Rows
                If r.IsNewRow Then Continue For
                table.Add(cols.ConvertAll(Function(c)
                                              Dim gc As GridColumn = ViewColumn(c.Index)
                                              If values AndAlso view IsNot Nothing AndAlso gc IsNot Nothing Then Return view.GetRowCellValue(r.Index, gc)
                                              Return CObj(CStr(r.Cells(c.Index).FormattedValue & ""))
                                          End Function).ToArray())
            Next
            Return table
        End Function

        ''' <summary>Writes the table to the workbook's sheet (named by the options, else Sheet1). In Value mode (or with
        ''' no options) numbers and dates stay numbers and dates; in Text mode every cell is the text the grid shows.</summary>
        Private Sub ExportToWorkbook(fileName As String, book As NPOI.SS.UserModel.IWorkbook, options As DevExpress.XtraPrinting.XlsExportOptions)
            Dim textMode As Boolean = options IsNot Nothing AndAlso options.TextExportMode = DevExpress.XtraPrinting.TextExportMode.Text
            Dim sheetName As String = If(options Is Nothing OrElse options.SheetName = "", "Sheet1", options.SheetName)
            Dim sheet As NPOI.SS.UserModel.ISheet = book.CreateSheet(sheetName)
            Dim dateStyle As NPOI.SS.UserModel.ICellStyle = book.CreateCellStyle()
            dateStyle.DataFormat = book.CreateDataFormat().GetFormat("yyyy-mm-dd hh:mm:ss")
            Dim table As List(Of Object()) = ExportTable(Not textMode)
            For r As Integer = 0 To table.Count - 1
                Dim row As NPOI.SS.UserModel.IRow = sheet.CreateRow(r)
                For c As Integer = 0 To table(r).Length - 1
                    Dim v As Object = table(r)(c)
                    Dim cell As NPOI.SS.UserModel.ICell = row.CreateCell(c)
                    If r > 0 AndAlso Not textMode AndAlso TypeOf v Is Date Then
                        cell.SetCellValue(CDate(v))
                        cell.CellStyle = dateStyle
                    ElseIf r > 0 AndAlso Not textMode AndAlso v IsNot Nothing AndAlso Not TypeOf v Is String AndAlso Not TypeOf v Is Boolean AndAlso IsNumeric(v) Then
                        cell.SetCellValue(Convert.ToDouble(v))
                    ElseIf r > 0 AndAlso Not textMode AndAlso TypeOf v Is String AndAlso Double.TryParse(CStr(v), Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, Nothing) Then
                        cell.SetCellValue(Double.Parse(CStr(v), Globalization.CultureInfo.CurrentCulture))
                    Else
                        cell.SetCellValue(If(TypeOf v Is DBNull, "", CStr(v & "")))
                    End If
                Next
            Next
            Using fs As New IO.FileStream(fileName, IO.FileMode.Create, IO.FileAccess.Write)
                book.Write(fs)
            End Using
        End Sub

        Public Sub ExportToXls(fileName As String, Optional options As DevExpress.XtraPrinting.XlsExportOptions = Nothing)
            ExportToWorkbook(fileName, New NPOI.HSSF.UserModel.HSSFWorkbook, options)
        End Sub

        Public Sub ExportToXlsx(fileName As String, Optional options As DevExpress.XtraPrinting.XlsxExportOptions = Nothing)
            ExportToWorkbook(fileName, New NPOI.XSSF.UserModel.XSSFWorkbook, options)
        End Sub

        ''' <summary>One line a row, the cells joined by the options' separator; with QuoteStringsWithSeparators a cell
        ''' holding the separator (or a quote or line break) is put in quotes.</summary>
        Public Sub ExportToText(fileName As String, options As DevExpress.XtraPrinting.TextExportOptions)
            Dim sep As String = options.Separator
            Dim q As String = ChrW(34)
            Using w As New IO.StreamWriter(fileName, False)
                For Each line As Object() In ExportTable()
                    w.WriteLine(String.Join(sep, Array.ConvertAll(line, Function(o)
                                                                           Dim s As String = CStr(o)
                                                                           If options.QuoteStringsWithSeparators AndAlso (s.Contains(sep) OrElse s.Contains(q) OrElse s.Contains(vbLf)) Then Return q & s.Replace(q, q & q) & q
                                                                           Return s
                                                                       End Function)))
                Next
            End Using
        End Sub

        ''' <summary>The table on landscape pages, the header row first on each page, the columns of equal width.</summary>
        Public Sub ExportToPdf(fileName As String)
            Dim table As List(Of Object()) = ExportTable()
            If PdfSharp.Fonts.GlobalFontSettings.FontResolver Is Nothing Then PdfSharp.Fonts.GlobalFontSettings.FontResolver = New FontFileResolver
            Using doc As New PdfSharp.Pdf.PdfDocument
                Dim cellFont As New PdfSharp.Drawing.XFont(Font.FontFamily.Name, 8)
                Dim headerFont As New PdfSharp.Drawing.XFont(Font.FontFamily.Name, 8, PdfSharp.Drawing.XFontStyle.Bold)
                Dim gfx As PdfSharp.Drawing.XGraphics = Nothing
                Dim y As Double = 0
                Const lineHeight As Double = 12, margin As Double = 36
                For r As Integer = 1 To table.Count - 1 + If(table.Count = 1, 1, 0)
                    If gfx Is Nothing OrElse y > gfx.PageSize.Height - margin - lineHeight Then
                        If gfx IsNot Nothing Then gfx.Dispose()
                        Dim page As PdfSharp.Pdf.PdfPage = doc.AddPage()
                        page.Orientation = PdfSharp.PageOrientation.Landscape
                        gfx = PdfSharp.Drawing.XGraphics.FromPdfPage(page)
                        y = margin
                        DrawPdfRow(gfx, table(0), headerFont, y)
                        y += lineHeight
                    End If
                    If r < table.Count Then DrawPdfRow(gfx, table(r), cellFont, y)
                    y += lineHeight
                Next
                gfx.Dispose()
                doc.Save(fileName)
            End Using
        End Sub

        ''' <summary>Gives PDFsharp the font's TrueType file (its own lookup calls Windows' GDI, which Mono has not): the file
        ''' under the system's font folders named as the family, else the first sans-serif one.</summary>
        Private Class FontFileResolver
            Implements PdfSharp.Fonts.IFontResolver

            Public Function ResolveTypeface(familyName As String, isBold As Boolean, isItalic As Boolean) As PdfSharp.Fonts.FontResolverInfo Implements PdfSharp.Fonts.IFontResolver.ResolveTypeface
                Return New PdfSharp.Fonts.FontResolverInfo(familyName.Replace(" ", "") & If(isBold, "-Bold", ""))
            End Function

            Public Function GetFont(faceName As String) As Byte() Implements PdfSharp.Fonts.IFontResolver.GetFont
                Dim files As New List(Of String)
                For Each dir As String In {Environment.GetFolderPath(Environment.SpecialFolder.Fonts), "/usr/share/fonts"}
                    If dir <> "" AndAlso IO.Directory.Exists(dir) Then files.AddRange(IO.Directory.GetFiles(dir, "*.ttf", IO.SearchOption.AllDirectories))
                Next
                Dim bold As Boolean = faceName.EndsWith("-Bold")
                Dim f As String = files.Find(Function(n) String.Equals(IO.Path.GetFileNameWithoutExtension(n), faceName, StringComparison.OrdinalIgnoreCase))
                If f Is Nothing Then f = files.Find(Function(n) IO.Path.GetFileNameWithoutExtension(n).EndsWith(If(bold, "Sans-Bold", "Sans")))
                Return IO.File.ReadAllBytes(If(f, files(0)))
            End Function
        End Class

        Private Sub DrawPdfRow(gfx As PdfSharp.Drawing.XGraphics, cells As Object(), font As PdfSharp.Drawing.XFont, y As Double)
            Dim x As Double = 36
            Dim w As Double = (gfx.PageSize.Width - 72) / Math.Max(1, cells.Length)
            For Each s As Object In cells
                gfx.DrawString(CStr(s), font, PdfSharp.Drawing.XBrushes.Black, New PdfSharp.Drawing.XRect(x, y, w - 4, 12), PdfSharp.Drawing.XStringFormats.TopLeft)
                x += w
            Next
        End Sub

        Public Sub ExportToHtml(fileName As String)
            Dim table As List(Of Object()) = ExportTable()
            Using w As New IO.StreamWriter(fileName, False, System.Text.Encoding.UTF8)
                w.WriteLine("<html><head><meta charset=""utf-8""></head><body><table border=""1"">")
                For r As Integer = 0 To table.Count - 1
                    Dim tag As String = If(r = 0, "th", "td")
                    w.WriteLine("<tr>" & String.Concat(Array.ConvertAll(table(r), Function(s) "<" & tag & ">" & Net.WebUtility.HtmlEncode(CStr(s)) & "</" & tag & ">")) & "</tr>")
                Next
                w.WriteLine("</table></body></html>")
            End Using
        End Sub
    End Class

    ''' <summary>The navigator bar under the grid (not shown here).</summary>
    Public Class GridControlNavigator
        Public Property Name As String = ""
    End Class

    ''' <summary>A detail level: the view shown for the rows of a relation (detail levels are not shown here).</summary>
    Public Class GridLevelNode
        Public Property LevelTemplate As BaseView
        Public Property RelationName As String = ""
        Public ReadOnly Property Nodes As New List(Of GridLevelNode)
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Columns
    Public Class OptionsColumn
        Public Property AllowEdit As Boolean = True
        Public Property AllowMove As Boolean = True
        Public Property AllowShowHide As Boolean = True
        Public Property [ReadOnly] As Boolean
        Public Property AllowSort As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowMerge As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowGroup As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowIncrementalSearch As Boolean = True
        Public Property ShowInCustomizationForm As Boolean = True
        Public Property ShowCaption As Boolean = True
        Public Property AllowFocus As Boolean = True
        Public Property AllowSize As Boolean = True
    End Class

    Public Class OptionsColumnFilter
        Public Property AllowAutoFilter As Boolean = True
        Public Property AllowFilter As Boolean = True
    End Class

    Public Class GridColumn
        Inherits Component
        Private m_VisibleIndex As Integer = -1
        Private m_DefaultEdit As RepositoryItemTextEdit
        Friend m_View As ColumnView
        Public Property Name As String = ""
        Public Property Caption As String = ""
        Public Property FieldName As String = ""
        Public Property Width As Integer
        Public Property MinWidth As Integer = 20
        Public Property ColumnEdit As RepositoryItem
        Public ReadOnly Property DisplayFormat As New FormatInfo
        Public ReadOnly Property OptionsColumn As New OptionsColumn
        Public ReadOnly Property OptionsFilter As New OptionsColumnFilter
        Public Property Fixed As FixedStyle = FixedStyle.None
        Public Property UnboundExpression As String = ""
        Public Property UnboundType As DevExpress.Data.UnboundColumnType
        Public Property SortOrder As DevExpress.Data.ColumnSortOrder = DevExpress.Data.ColumnSortOrder.None
        Public Property SortMode As ColumnSortMode = ColumnSortMode.Default
        Public ReadOnly Property AppearanceCell As New AppearanceObject
        Public ReadOnly Property AppearanceHeader As New AppearanceObject
        Public Property ShowButtonMode As ShowButtonModeEnum = ShowButtonModeEnum.Default
        Public Property ToolTip As String = ""
        Public Property ImageIndex As Integer = -1

        Public Sub New()
            SummaryItem = New GridColumnSummaryItem(Me)
        End Sub

        ''' <summary>The footer total of the column.</summary>
        Public ReadOnly Property SummaryItem As GridColumnSummaryItem

        ''' <summary>The view whose Columns hold the column.</summary>
        Public ReadOnly Property View As ColumnView
            Get
                Return m_View
            End Get
        End Property

        ''' <summary>The position among the visible columns, -1 for a hidden column; Visible follows it.</summary>
        Public Property VisibleIndex As Integer
            Get
                Return m_VisibleIndex
            End Get
            Set(value As Integer)
                m_VisibleIndex = Math.Max(-1, value)
            End Set
        End Property

        ''' <summary>Showing a hidden column puts it after the visible ones; hiding it takes it out of their order.</summary>
        Public Property Visible As Boolean
            Get
                Return m_VisibleIndex >= 0
            End Get
            Set(value As Boolean)
                If value = Visible Then Return
                If Not value Then
                    m_VisibleIndex = -1
                Else
                    m_VisibleIndex = If(m_View Is Nothing, 0, m_View.Columns.FindAll(Function(c) c.Visible).Count)
                End If
            End Set
        End Property

        ''' <summary>The column's position in its view's Columns.</summary>
        Public ReadOnly Property AbsoluteIndex As Integer
            Get
                Return If(m_View Is Nothing, -1, m_View.Columns.IndexOf(Me))
            End Get
        End Property

        ''' <summary>The editor the column's cells use: ColumnEdit, else the plain text editor.</summary>
        Public ReadOnly Property RealColumnEdit As RepositoryItem
            Get
                If ColumnEdit IsNot Nothing Then Return ColumnEdit
                If m_DefaultEdit Is Nothing Then m_DefaultEdit = New RepositoryItemTextEdit
                Return m_DefaultEdit
            End Get
        End Property

        ''' <summary>The type of the data the column shows: the data column's, or the unbound type's; Nothing without data.</summary>
        Public ReadOnly Property ColumnType As Type
            Get
                Dim dt As DataTable = If(m_View Is Nothing, Nothing, m_View.DataTable)
                If dt IsNot Nothing AndAlso dt.Columns.Contains(FieldName) Then Return dt.Columns(FieldName).DataType
                Select Case UnboundType
                    Case DevExpress.Data.UnboundColumnType.Integer : Return GetType(Integer)
                    Case DevExpress.Data.UnboundColumnType.Decimal : Return GetType(Decimal)
                    Case DevExpress.Data.UnboundColumnType.DateTime : Return GetType(Date)
                    Case DevExpress.Data.UnboundColumnType.String : Return GetType(String)
                    Case DevExpress.Data.UnboundColumnType.Boolean : Return GetType(Boolean)
                    Case DevExpress.Data.UnboundColumnType.Object : Return GetType(Object)
                End Select
                Return Nothing
            End Get
        End Property

        ''' <summary>The footer text: the column's total over the view's rows in the summary's format; empty without one.</summary>
        Public ReadOnly Property SummaryText As String
            Get
                If m_View Is Nothing OrElse SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.None Then Return ""
                Return SummaryItem.GetDisplayText(m_View.CalcSummary(SummaryItem, 0, m_View.RowCount - 1), False)
            End Get
        End Property
    End Class

    ''' <summary>The columns of a view; a column added here belongs to the view.</summary>
    Public Class GridColumnCollection
        Inherits List(Of GridColumn)
        Private ReadOnly m_View As ColumnView

        Public Sub New()
        End Sub
        Friend Sub New(view As ColumnView)
            m_View = view
        End Sub

        Public Function ColumnByFieldName(fieldName As String) As GridColumn
            For Each c As GridColumn In Me
                If String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            Return Nothing
        End Function

        Default Public Overloads ReadOnly Property Item(fieldName As String) As GridColumn
            Get
                Return ColumnByFieldName(fieldName)
            End Get
        End Property

        ''' <summary>Adds the column and returns its index.</summary>
        Public Shadows Function Add(column As GridColumn) As Integer
            column.m_View = m_View
            MyBase.Add(column)
            Return Count - 1
        End Function

        Public Shadows Sub AddRange(columns As IEnumerable(Of GridColumn))
            For Each c As GridColumn In columns
                Add(c)
            Next
        End Sub

        ''' <summary>A new hidden column bound to the field.</summary>
        Public Function AddField(fieldName As String) As GridColumn
            Dim c As New GridColumn With {.FieldName = fieldName, .Name = "col" & fieldName, .Caption = fieldName}
            Add(c)
            Return c
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Base
    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs
        Public Sub New(focusedRowHandle As Integer)
            Me.FocusedRowHandle = focusedRowHandle
        End Sub
        Public ReadOnly Property FocusedRowHandle As Integer
    End Class

    Public Delegate Sub FocusedRowChangedEventHandler(sender As Object, e As FocusedRowChangedEventArgs)

    ''' <summary>A view over a GridControl; its row handles are the grid's row indexes.</summary>
    Public MustInherit Class BaseView
        Inherits Component
        Implements ISupportInitialize
        Private m_Grid As GridControl
        Private m_LastFocused As Integer = GridControl.InvalidRowHandle
        Private m_ApplyPending As Boolean
        Public Event Click As EventHandler
        Public Event DoubleClick As EventHandler
        Public Event KeyUp As KeyEventHandler
        Public Event MouseDown As MouseEventHandler
        Public Event MouseMove As MouseEventHandler
        Public Event MouseUp As MouseEventHandler
        Public Event FocusedRowChanged As FocusedRowChangedEventHandler
        Public Property Name As String = ""
        Public Property PaintStyleName As String = ""
        Public Property ViewCaption As String = ""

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
            ApplyDataSettings()
        End Sub

        Protected Overridable Sub ApplyOptions()
        End Sub

        Friend Overridable Sub ApplyDataSettings()
        End Sub

        Friend Sub ApplyOptionsNow()
            m_ApplyPending = False
            If m_Grid IsNot Nothing AndAlso m_Grid.MainView Is Me Then ApplyOptions()
        End Sub

        ''' <summary>The code changes an options object after it reads it: the grid takes the options up once the change is made.</summary>
        Protected Sub OptionsRead()
            If m_ApplyPending OrElse m_Grid Is Nothing OrElse Not m_Grid.IsHandleCreated Then Return
            m_ApplyPending = True
            m_Grid.BeginInvoke(New MethodInvoker(AddressOf ApplyOptionsNow))
        End Sub

        Public Property FocusedRowHandle As Integer
            Get
                If m_Grid Is Nothing OrElse m_Grid.CurrentCell Is Nothing Then Return GridControl.InvalidRowHandle
                Return m_Grid.CurrentCell.RowIndex
            End Get
            Set(value As Integer)
                If m_Grid Is Nothing OrElse value < 0 OrElse value >= m_Grid.Rows.Count Then Return
                Dim col As Integer = -1
                If m_Grid.CurrentCell IsNot Nothing AndAlso m_Grid.Columns(m_Grid.CurrentCell.ColumnIndex).Visible Then col = m_Grid.CurrentCell.ColumnIndex
                If col < 0 Then
                    For Each c As DataGridViewColumn In m_Grid.Columns
                        If c.Visible Then col = c.Index : Exit For
                    Next
                End If
                If col >= 0 Then m_Grid.CurrentCell = m_Grid.Rows(value).Cells(col)
            End Set
        End Property

        Public Function GetDataRow(rowHandle As Integer) As DataRow
            Dim drv As DataRowView = TryCast(GetRow(rowHandle), DataRowView)
            Return If(drv Is Nothing, Nothing, drv.Row)
        End Function

        ''' <summary>The data-source object the row shows (a DataRowView for a table).</summary>
        Public Function GetRow(rowHandle As Integer) As Object
            If m_Grid Is Nothing OrElse rowHandle < 0 OrElse rowHandle >= m_Grid.Rows.Count Then Return Nothing
            Return m_Grid.Rows(rowHandle).DataBoundItem
        End Function

        Public Sub Focus()
            If m_Grid IsNot Nothing Then m_Grid.Focus()
        End Sub

        Friend Sub OnFocusedRowMoved()
            Dim now As Integer = FocusedRowHandle
            If now = m_LastFocused Then Return
            m_LastFocused = now
            RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs(now))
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
        Friend Sub RaiseMouseUp(e As MouseEventArgs)
            RaiseEvent MouseUp(Me, e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If m_Grid IsNot Nothing AndAlso m_Grid.MainView Is Me Then
                ApplyOptions()
                ApplyDataSettings()
            End If
        End Sub
        Public Event KeyDown As KeyEventHandler

        Public ReadOnly Property RowCount As Integer
            Get
                If m_Grid Is Nothing Then Return 0
                Return m_Grid.Rows.Count - If(m_Grid.AllowUserToAddRows, 1, 0)
            End Get
        End Property

        Public ReadOnly Property DataRowCount As Integer
            Get
                Return RowCount
            End Get
        End Property

        Friend Sub RaiseKeyDown(e As KeyEventArgs)
            RaiseEvent KeyDown(Me, e)
        End Sub

        ''' <summary>What lies under the point (grid coordinates).</summary>
        Public Function CalcHitInfo(pt As Point) As DevExpress.XtraGrid.Views.Base.ViewInfo.BaseHitInfo
            Return CalcHitInfoCore(pt)
        End Function

        Protected Overridable Function CalcHitInfoCore(pt As Point) As DevExpress.XtraGrid.Views.Base.ViewInfo.BaseHitInfo
            Return New DevExpress.XtraGrid.Views.Base.ViewInfo.BaseHitInfo With {.HitPoint = pt}
        End Function

        ''' <summary>One column for each column of the grid's DataTable (or DataView), in its order.</summary>
        Public Overridable Sub PopulateColumns()
        End Sub

        ''' <summary>The layout the view paints (cell and header bounds).</summary>
        Public Overridable Function GetViewInfo() As DevExpress.XtraGrid.Views.Base.ViewInfo.BaseViewInfo
            Return New DevExpress.XtraGrid.Views.Base.ViewInfo.BaseViewInfo
        End Function

        Public Sub Invalidate()
            If m_Grid IsNot Nothing Then m_Grid.Invalidate()
        End Sub

        Public Sub BeginUpdate()
            If m_Grid IsNot Nothing Then m_Grid.SuspendLayout()
        End Sub

        Public Sub EndUpdate()
            If m_Grid IsNot Nothing Then
                m_Grid.ResumeLayout()
                ApplyDataSettings()
                m_Grid.ApplyColumns()
                m_Grid.Invalidate()
            End If
        End Sub

        Public Sub BeginDataUpdate()
            BeginUpdate()
        End Sub

        Public Sub EndDataUpdate()
            EndUpdate()
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Base.ViewInfo
    Public Class BaseHitInfo
        Public Property HitPoint As Point
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Public Enum GridMultiSelectMode
        RowSelect
        CellSelect
    End Enum

    Public Class GridOptionsBehavior
        Public Property Editable As Boolean = True
        Public Property AllowAddRows As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowDeleteRows As DefaultBoolean = DefaultBoolean.Default
        Public Property [ReadOnly] As Boolean
        Public Property AutoExpandAllGroups As Boolean
        Public Property AutoSelectAllInEditor As Boolean = True
        Public Property AllowIncrementalSearch As Boolean
    End Class
    Public Class GridOptionsCustomization
        Public Property AllowColumnMoving As Boolean = True
        Public Property AllowFilter As Boolean = True
        Public Property AllowGroup As Boolean = True
        Public Property AllowRowSizing As Boolean
        Public Property AllowSort As Boolean = True
        Public Property AllowQuickHideColumns As Boolean = True
        Public Property AllowColumnResizing As Boolean = True
    End Class
    Public Class GridOptionsMenu
        Public Property EnableColumnMenu As Boolean = True
        Public Property EnableFooterMenu As Boolean = True
        Public Property EnableGroupPanelMenu As Boolean = True
        Public Property ShowDateTimeGroupIntervalItems As Boolean = True
        Public Property ShowGroupSortSummaryItems As Boolean = True
        Public Property ShowAutoFilterRowItem As Boolean = True
        Public Property ShowGroupSummaryEditorItem As Boolean
    End Class
    Public Class GridOptionsSelection
        Public Property UseIndicatorForSelection As Boolean = True
        Public Property MultiSelect As Boolean
        Public Property EnableAppearanceFocusedCell As Boolean = True
        Public Property EnableAppearanceHideSelection As Boolean = True
        Public Property MultiSelectMode As GridMultiSelectMode = GridMultiSelectMode.RowSelect
    End Class
    Public Class GridOptionsView
        Public Property ShowGroupPanel As Boolean = True
        Public Property ShowHorzLines As Boolean = True
        Public Property ShowIndicator As Boolean = True
        Public Property ShowVertLines As Boolean = True
        Public Property ColumnAutoWidth As Boolean = True
        Public Property EnableAppearanceOddRow As Boolean
        Public Property EnableAppearanceEvenRow As Boolean
        Public Property ShowFilterPanelMode As ShowFilterPanelMode = ShowFilterPanelMode.Default
        Public Property NewItemRowPosition As NewItemRowPosition = NewItemRowPosition.None
        Public Property RowAutoHeight As Boolean
        Public Property ShowDetailButtons As Boolean = True
        Public Property ShowGroupExpandCollapseButtons As Boolean = True
        Public Property ShowPreviewLines As Boolean = True
        Public Property ShowViewCaption As Boolean
        Public Property ShowColumnHeaders As Boolean = True
        Public Property ShowFooter As Boolean

        ''' <summary>Every setting back to its default.</summary>
        Public Sub Reset()
            Dim d As New GridOptionsView
            For Each p As Reflection.PropertyInfo In GetType(GridOptionsView).GetProperties()
                If p.CanWrite Then p.SetValue(Me, p.GetValue(d, Nothing), Nothing)
            Next
        End Sub
    End Class
    Public Class GridOptionsDetail
        Public Property EnableMasterViewMode As Boolean = True
        Public Property ShowDetailTabs As Boolean = True
    End Class
    Public Class GridOptionsFind
        Public Property AllowFindPanel As Boolean = True
    End Class

    Public Class GridView
        Inherits ColumnView
        Private ReadOnly m_OptionsBehavior As New GridOptionsBehavior
        Private ReadOnly m_OptionsSelection As New GridOptionsSelection
        Private ReadOnly m_OptionsView As New GridOptionsView
        Private ReadOnly m_OptionsCustomization As New GridOptionsCustomization

        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub
        Public Sub New(grid As GridControl)
            SetGridControl(grid)
        End Sub

        Public ReadOnly Property Appearance As New ViewAppearances
        Public ReadOnly Property OptionsMenu As New GridOptionsMenu
        Public ReadOnly Property OptionsDetail As New GridOptionsDetail
        Public ReadOnly Property OptionsFind As New GridOptionsFind
        Public ReadOnly Property OptionsFilter As New GridOptionsFilter
        Public ReadOnly Property OptionsNavigation As New GridOptionsNavigation
        Public Property HorzScrollVisibility As ScrollVisibility = ScrollVisibility.Auto
        Public Property VertScrollVisibility As ScrollVisibility = ScrollVisibility.Auto
        Public Property ShowButtonMode As ShowButtonModeEnum = ShowButtonModeEnum.Default
        Public Property GroupFormat As String = "{0}: [#image]{1} {2}"
        Public Property ColumnPanelRowHeight As Integer = -1

        Public ReadOnly Property OptionsBehavior As GridOptionsBehavior
            Get
                OptionsRead()
                Return m_OptionsBehavior
            End Get
        End Property
        Public ReadOnly Property OptionsCustomization As GridOptionsCustomization
            Get
                OptionsRead()
                Return m_OptionsCustomization
            End Get
        End Property
        Public ReadOnly Property OptionsSelection As GridOptionsSelection
            Get
                OptionsRead()
                Return m_OptionsSelection
            End Get
        End Property
        Public ReadOnly Property OptionsView As GridOptionsView
            Get
                OptionsRead()
                Return m_OptionsView
            End Get
        End Property

        Protected Overrides ReadOnly Property VisualOptions As Object
            Get
                Return m_OptionsView
            End Get
        End Property

        Public Event CustomDrawCell As RowCellCustomDrawEventHandler
        Public Event ValidateRow As ValidateRowEventHandler
        Public Event RowCellStyle As RowCellStyleEventHandler
        Public Event RowCellClick As RowCellClickEventHandler
        Public Event ShownEditor As EventHandler
        Public Event LeftCoordChanged As EventHandler
        Public Event SelectionChanged As DevExpress.Data.SelectionChangedEventHandler
        Public Event CustomDrawGroupRow As RowObjectCustomDrawEventHandler
        Public Event ShowGridMenu As GridMenuEventHandler
        Public Event EndGrouping As EventHandler
        Public Event GroupRowExpanded As RowEventHandler
        Public Event GroupRowCollapsed As RowEventHandler
        Public Event MasterRowExpanded As CustomMasterRowEventHandler
        Public Event MasterRowCollapsed As CustomMasterRowEventHandler

        Protected Overrides Sub ApplyOptions()
            Dim g As GridControl = GridControl
            Dim ob As GridOptionsBehavior = m_OptionsBehavior, ov As GridOptionsView = m_OptionsView, os As GridOptionsSelection = m_OptionsSelection
            g.ReadOnly = Not ob.Editable OrElse ob.ReadOnly
            ' A new item row (drawn last whatever its position) takes the rows the user adds.
            g.AllowUserToAddRows = ov.NewItemRowPosition <> NewItemRowPosition.None AndAlso ob.AllowAddRows <> DefaultBoolean.False AndAlso Not g.ReadOnly
            g.RowHeadersVisible = ov.ShowIndicator
            g.ColumnHeadersVisible = ov.ShowColumnHeaders
            If ColumnPanelRowHeight > 0 Then
                g.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                g.ColumnHeadersHeight = ColumnPanelRowHeight
            End If
            g.AllowUserToOrderColumns = m_OptionsCustomization.AllowColumnMoving
            g.AllowUserToResizeColumns = m_OptionsCustomization.AllowColumnResizing
            If Not ov.ShowHorzLines AndAlso Not ov.ShowVertLines Then
                g.CellBorderStyle = DataGridViewCellBorderStyle.None
            ElseIf Not ov.ShowHorzLines Then
                g.CellBorderStyle = DataGridViewCellBorderStyle.SingleVertical
            ElseIf Not ov.ShowVertLines Then
                g.CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
            Else
                g.CellBorderStyle = DataGridViewCellBorderStyle.Single
            End If
            If ov.RowAutoHeight Then g.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            g.DefaultCellStyle.WrapMode = If(ov.RowAutoHeight, DataGridViewTriState.True, DataGridViewTriState.NotSet)
            g.AlternatingRowsDefaultCellStyle.BackColor = If(ov.EnableAppearanceEvenRow, SystemColors.ControlLight, Color.Empty)
            Dim sm As DataGridViewSelectionMode = If(os.MultiSelectMode = GridMultiSelectMode.RowSelect, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.CellSelect)
            If g.SelectionMode <> sm Then g.SelectionMode = sm
            g.MultiSelect = os.MultiSelect
            If Appearance.FocusedRow.BackColor <> Color.Empty Then g.DefaultCellStyle.SelectionBackColor = Appearance.FocusedRow.BackColor
            If Appearance.FocusedRow.ForeColor <> Color.Empty Then g.DefaultCellStyle.SelectionForeColor = Appearance.FocusedRow.ForeColor
            If Appearance.Empty.BackColor <> Color.Empty Then g.BackgroundColor = Appearance.Empty.BackColor
        End Sub

        Public Shadows Function CalcHitInfo(pt As Point) As GridHitInfo
            Dim info As New GridHitInfo With {.HitPoint = pt, .RowHandle = GridControl.InvalidRowHandle}
            If GridControl Is Nothing Then Return info
            Dim ht As DataGridView.HitTestInfo = GridControl.HitTest(pt.X, pt.Y)
            If ht.RowIndex >= 0 Then
                info.RowHandle = ht.RowIndex
                info.HitTest = If(ht.ColumnIndex >= 0, GridHitTest.RowCell, GridHitTest.Row)
            ElseIf ht.Type = DataGridViewHitTestType.ColumnHeader Then
                info.HitTest = GridHitTest.Column
            End If
            info.Column = GridControl.ViewColumn(ht.ColumnIndex)
            Return info
        End Function

        Protected Overrides Function CalcHitInfoCore(pt As Point) As DevExpress.XtraGrid.Views.Base.ViewInfo.BaseHitInfo
            Return CalcHitInfo(pt)
        End Function

        Friend Sub RaiseCustomDrawCell(e As RowCellCustomDrawEventArgs)
            RaiseEvent CustomDrawCell(Me, e)
        End Sub
        Friend Sub RaiseValidateRow(e As ValidateRowEventArgs)
            RaiseEvent ValidateRow(Me, e)
        End Sub
        Friend Sub RaiseRowCellStyle(e As RowCellStyleEventArgs)
            RaiseEvent RowCellStyle(Me, e)
        End Sub
        Friend Sub RaiseRowCellClick(e As RowCellClickEventArgs)
            RaiseEvent RowCellClick(Me, e)
        End Sub
        Friend Sub RaiseShownEditor()
            RaiseEvent ShownEditor(Me, EventArgs.Empty)
        End Sub
        Friend Sub RaiseLeftCoordChanged()
            RaiseEvent LeftCoordChanged(Me, EventArgs.Empty)
        End Sub
        Friend Sub RaiseSelectionChanged()
            RaiseEvent SelectionChanged(Me, New DevExpress.Data.SelectionChangedEventArgs)
        End Sub
        Protected Overrides Sub OnGroupingChanged()
            RaiseEvent EndGrouping(Me, EventArgs.Empty)
        End Sub

        Public Property FocusedColumn As GridColumn
            Get
                If GridControl Is Nothing OrElse GridControl.CurrentCell Is Nothing Then Return Nothing
                Return GridControl.ViewColumn(GridControl.CurrentCell.ColumnIndex)
            End Get
            Set(value As GridColumn)
                If GridControl Is Nothing OrElse value Is Nothing OrElse GridControl.CurrentCell Is Nothing Then Return
                For Each c As DataGridViewColumn In GridControl.Columns
                    If c.Visible AndAlso String.Equals(c.DataPropertyName, value.FieldName, StringComparison.OrdinalIgnoreCase) Then
                        GridControl.CurrentCell = GridControl.Rows(GridControl.CurrentCell.RowIndex).Cells(c.Index)
                    End If
                Next
            End Set
        End Property

        ''' <summary>The cell editor open in the grid, if any.</summary>
        Public ReadOnly Property ActiveEditor As Control
            Get
                Return If(GridControl Is Nothing, Nothing, GridControl.EditingControl)
            End Get
        End Property

        ''' <summary>Ends the cell edit and keeps the value.</summary>
        Public Sub CloseEditor()
            If GridControl IsNot Nothing AndAlso GridControl.IsCurrentCellInEditMode Then GridControl.EndEdit()
        End Sub

        ''' <summary>Ends the edit and writes the focused row to its data row; False when that fails.</summary>
        Public Function UpdateCurrentRow() As Boolean
            If GridControl Is Nothing Then Return True
            Try
                CloseEditor()
                Dim drv As DataRowView = TryCast(GetRow(FocusedRowHandle), DataRowView)
                If drv IsNot Nothing AndAlso (drv.IsEdit OrElse drv.IsNew) Then drv.EndEdit()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Footer totals are computed when they are read; the grid is only redrawn.</summary>
        Public Sub UpdateTotalSummary()
            Invalidate()
        End Sub

        ''' <summary>The horizontal scroll position in pixels.</summary>
        Public Property LeftCoord As Integer
            Get
                Return If(GridControl Is Nothing, 0, GridControl.HorizontalScrollingOffset)
            End Get
            Set(value As Integer)
                If GridControl IsNot Nothing AndAlso value >= 0 Then GridControl.HorizontalScrollingOffset = value
            End Set
        End Property

        Public ReadOnly Property VisibleColumns As List(Of GridColumn)
            Get
                Dim l As List(Of GridColumn) = Columns.FindAll(Function(c) c.Visible)
                l.Sort(Function(a, b) a.VisibleIndex.CompareTo(b.VisibleIndex))
                Return l
            End Get
        End Property

        ''' <summary>Shows the columns as the view now sets them (captions, visibility) and sizes them to their contents.</summary>
        Public Sub BestFitColumns()
            If GridControl Is Nothing Then Return
            GridControl.ApplyColumns()
            GridControl.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        End Sub

        Public Sub BeginSort()
        End Sub

        ''' <summary>Sorts the rows by the sort settings and the columns given a SortOrder.</summary>
        Public Sub EndSort()
            ApplyDataSettings()
        End Sub

        ''' <summary>Deletes the row's data row (it stays in its table as Deleted until the changes are saved).</summary>
        Public Sub DeleteRow(rowHandle As Integer)
            If GridControl Is Nothing OrElse rowHandle < 0 OrElse rowHandle >= GridControl.Rows.Count Then Return
            Dim drv As DataRowView = TryCast(GridControl.Rows(rowHandle).DataBoundItem, DataRowView)
            If drv IsNot Nothing Then drv.Delete()
        End Sub

        Public Sub DeleteSelectedRows()
            If GridControl Is Nothing Then Return
            Dim rows As New List(Of DataRowView)
            For Each h As Integer In GetSelectedRows()
                Dim drv As DataRowView = TryCast(GridControl.Rows(h).DataBoundItem, DataRowView)
                If drv IsNot Nothing Then rows.Add(drv)
            Next
            For Each drv As DataRowView In rows
                drv.Delete()
            Next
        End Sub

        ''' <summary>The handles of the selected rows (rows with a selected cell), else the focused row's.</summary>
        Public Function GetSelectedRows() As Integer()
            Dim l As New List(Of Integer)
            If GridControl Is Nothing Then Return l.ToArray()
            For Each c As DataGridViewCell In GridControl.SelectedCells
                If c.RowIndex >= 0 AndAlso Not l.Contains(c.RowIndex) AndAlso Not GridControl.Rows(c.RowIndex).IsNewRow Then l.Add(c.RowIndex)
            Next
            For Each r As DataGridViewRow In GridControl.SelectedRows
                If Not l.Contains(r.Index) AndAlso Not r.IsNewRow Then l.Add(r.Index)
            Next
            If l.Count = 0 AndAlso FocusedRowHandle >= 0 Then l.Add(FocusedRowHandle)
            l.Sort()
            Return l.ToArray()
        End Function

        Public ReadOnly Property SelectedRowsCount As Integer
            Get
                Return GetSelectedRows().Length
            End Get
        End Property

        ''' <summary>The selected cells of the view's columns, in row then column order.</summary>
        Public Function GetSelectedCells() As GridCell()
            Dim l As New List(Of GridCell)
            If GridControl Is Nothing Then Return l.ToArray()
            For Each c As DataGridViewCell In GridControl.SelectedCells
                Dim gc As GridColumn = GridControl.ViewColumn(c.ColumnIndex)
                If c.RowIndex >= 0 AndAlso gc IsNot Nothing Then l.Add(New GridCell(c.RowIndex, gc))
            Next
            l.Sort(Function(a, b) If(a.RowHandle <> b.RowHandle, a.RowHandle.CompareTo(b.RowHandle), a.Column.VisibleIndex.CompareTo(b.Column.VisibleIndex)))
            Return l.ToArray()
        End Function

        Public Function IsCellSelected(rowHandle As Integer, column As GridColumn) As Boolean
            If GridControl Is Nothing OrElse rowHandle < 0 OrElse rowHandle >= GridControl.Rows.Count OrElse column Is Nothing Then Return False
            For Each c As DataGridViewColumn In GridControl.Columns
                If String.Equals(c.DataPropertyName, column.FieldName, StringComparison.OrdinalIgnoreCase) Then Return GridControl.Rows(rowHandle).Cells(c.Index).Selected
            Next
            Return False
        End Function

        ''' <summary>Copies the selected cells as tab-separated text.</summary>
        Public Sub CopyToClipboard()
            If GridControl Is Nothing Then Return
            Dim data As DataObject = GridControl.GetClipboardContent()
            If data IsNot Nothing Then Clipboard.SetDataObject(data, True)
        End Sub

        Public Sub ExportToXls(fileName As String, options As DevExpress.XtraPrinting.XlsExportOptions)
            If GridControl IsNot Nothing Then GridControl.ExportToXls(fileName, options)
        End Sub

        Public Sub ExportToXlsx(fileName As String, options As DevExpress.XtraPrinting.XlsxExportOptions)
            If GridControl IsNot Nothing Then GridControl.ExportToXlsx(fileName, options)
        End Sub

        Public Overrides Function GetViewInfo() As DevExpress.XtraGrid.Views.Base.ViewInfo.BaseViewInfo
            Return New GridViewInfo(Me)
        End Function

        Friend Sub RaiseCustomDrawGroupRow(e As RowObjectCustomDrawEventArgs)
            RaiseEvent CustomDrawGroupRow(Me, e)
        End Sub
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
        Inherits DevExpress.XtraGrid.Views.Base.ViewInfo.BaseHitInfo
        Public Property RowHandle As Integer
        Public Property Column As GridColumn
        Public Property HitTest As GridHitTest = GridHitTest.None

        Public ReadOnly Property InColumnPanel As Boolean
            Get
                Return HitTest = GridHitTest.Column
            End Get
        End Property

        Public ReadOnly Property InRowCell As Boolean
            Get
                Return HitTest = GridHitTest.RowCell
            End Get
        End Property
    End Class
End Namespace
