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

        Protected Overrides Sub OnDataBindingComplete(e As DataGridViewBindingCompleteEventArgs)
            MyBase.OnDataBindingComplete(e)
            ApplyColumns()
        End Sub

        ''' <summary>Shows the view's visible columns, in VisibleIndex order, with their captions.</summary>
        Friend Sub ApplyColumns()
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
                If gc.AppearanceCell.BackColor <> Color.Empty Then dc.DefaultCellStyle.BackColor = gc.AppearanceCell.BackColor
                If gc.AppearanceCell.ForeColor <> Color.Empty Then dc.DefaultCellStyle.ForeColor = gc.AppearanceCell.ForeColor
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

        ''' <summary>A view with no columns gets one for each column of the DataTable it is given.</summary>
        Protected Overrides Sub OnDataSourceChanged(e As EventArgs)
            Dim view As GridView = TryCast(m_MainView, GridView)
            If view IsNot Nothing AndAlso view.Columns.Count = 0 Then view.PopulateColumns()
            MyBase.OnDataSourceChanged(e)
        End Sub

        ''' <summary>Delete and the other keys go first to ProcessGridKey, then to the view's KeyDown.</summary>
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            RaiseEvent ProcessGridKey(Me, e)
            If Not e.Handled AndAlso m_MainView IsNot Nothing Then m_MainView.RaiseKeyDown(e)
            If Not e.Handled Then MyBase.OnKeyDown(e)
        End Sub

        ''' <summary>An edited or new row is offered to the view's ValidateRow before it is left; Valid False keeps it.</summary>
        Protected Overrides Sub OnRowValidating(e As DataGridViewCellCancelEventArgs)
            MyBase.OnRowValidating(e)
            Dim view As GridView = TryCast(m_MainView, GridView)
            If view Is Nothing OrElse e.RowIndex < 0 OrElse e.RowIndex >= Rows.Count OrElse Not IsCurrentRowDirty Then Return
            Dim drv As DataRowView = TryCast(Rows(e.RowIndex).DataBoundItem, DataRowView)
            If drv Is Nothing Then Return
            Dim args As New ValidateRowEventArgs(e.RowIndex, drv)
            view.RaiseValidateRow(args)
            Rows(e.RowIndex).ErrorText = If(args.Valid, "", args.ErrorText)
            If Not args.Valid Then e.Cancel = True
        End Sub

        ''' <summary>The view's CustomDrawCell may give a cell its own colours.</summary>
        Protected Overrides Sub OnCellPainting(e As DataGridViewCellPaintingEventArgs)
            Dim view As GridView = TryCast(m_MainView, GridView)
            If view IsNot Nothing AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                Dim ap As New AppearanceObject With {.Font = If(e.CellStyle.Font, Font)}
                view.RaiseCustomDrawCell(New RowCellCustomDrawEventArgs(e.RowIndex, view.Columns.ColumnByFieldName(Columns(e.ColumnIndex).DataPropertyName), e.Value, ap))
                If ap.BackColor <> Color.Empty Then e.CellStyle.BackColor = ap.BackColor
                If ap.ForeColor <> Color.Empty Then e.CellStyle.ForeColor = ap.ForeColor
                If ap.Font IsNot Nothing Then e.CellStyle.Font = ap.Font
            End If
            MyBase.OnCellPainting(e)
        End Sub

        ''' <summary>The visible columns in their order, and each row's cell texts as the grid shows them.</summary>
        Private Function ExportTable() As List(Of String())
            Dim cols As New List(Of DataGridViewColumn)
            For Each c As DataGridViewColumn In Columns
                If c.Visible Then cols.Add(c)
            Next
            cols.Sort(Function(a, b) a.DisplayIndex.CompareTo(b.DisplayIndex))
            Dim table As New List(Of String())
            table.Add(cols.ConvertAll(Function(c) c.HeaderText).ToArray())
            For Each r As DataGridViewRow In Rows
                If r.IsNewRow Then Continue For
                table.Add(cols.ConvertAll(Function(c) CStr(r.Cells(c.Index).FormattedValue & "")).ToArray())
            Next
            Return table
        End Function

        Private Sub ExportToWorkbook(fileName As String, book As NPOI.SS.UserModel.IWorkbook)
            Dim sheet As NPOI.SS.UserModel.ISheet = book.CreateSheet("Sheet1")
            Dim table As List(Of String()) = ExportTable()
            For r As Integer = 0 To table.Count - 1
                Dim row As NPOI.SS.UserModel.IRow = sheet.CreateRow(r)
                For c As Integer = 0 To table(r).Length - 1
                    Dim d As Double
                    If r > 0 AndAlso Double.TryParse(table(r)(c), Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, d) Then
                        row.CreateCell(c).SetCellValue(d)
                    Else
                        row.CreateCell(c).SetCellValue(table(r)(c))
                    End If
                Next
            Next
            Using fs As New IO.FileStream(fileName, IO.FileMode.Create, IO.FileAccess.Write)
                book.Write(fs)
            End Using
        End Sub

        Public Sub ExportToXls(fileName As String, options As DevExpress.XtraPrinting.XlsExportOptions)
            ExportToWorkbook(fileName, New NPOI.HSSF.UserModel.HSSFWorkbook)
        End Sub

        Public Sub ExportToXlsx(fileName As String, options As DevExpress.XtraPrinting.XlsxExportOptions)
            ExportToWorkbook(fileName, New NPOI.XSSF.UserModel.XSSFWorkbook)
        End Sub

        ''' <summary>One line a row, the cells joined by the options' separator; with QuoteStringsWithSeparators a cell
        ''' holding the separator (or a quote or line break) is put in quotes.</summary>
        Public Sub ExportToText(fileName As String, options As DevExpress.XtraPrinting.TextExportOptions)
            Dim sep As String = options.Separator
            Dim q As String = ChrW(34)
            Using w As New IO.StreamWriter(fileName, False)
                For Each line As String() In ExportTable()
                    w.WriteLine(String.Join(sep, Array.ConvertAll(line, Function(s)
                                                                           If options.QuoteStringsWithSeparators AndAlso (s.Contains(sep) OrElse s.Contains(q) OrElse s.Contains(vbLf)) Then Return q & s.Replace(q, q & q) & q
                                                                           Return s
                                                                       End Function)))
                Next
            End Using
        End Sub

        ''' <summary>The table on landscape pages, the header row first on each page, the columns of equal width.</summary>
        Public Sub ExportToPdf(fileName As String)
            Dim table As List(Of String()) = ExportTable()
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

        Private Sub DrawPdfRow(gfx As PdfSharp.Drawing.XGraphics, cells As String(), font As PdfSharp.Drawing.XFont, y As Double)
            Dim x As Double = 36
            Dim w As Double = (gfx.PageSize.Width - 72) / Math.Max(1, cells.Length)
            For Each s As String In cells
                gfx.DrawString(s, font, PdfSharp.Drawing.XBrushes.Black, New PdfSharp.Drawing.XRect(x, y, w - 4, 12), PdfSharp.Drawing.XStringFormats.TopLeft)
                x += w
            Next
        End Sub

        Public Sub ExportToHtml(fileName As String)
            Dim table As List(Of String()) = ExportTable()
            Using w As New IO.StreamWriter(fileName, False, System.Text.Encoding.UTF8)
                w.WriteLine("<html><head><meta charset=""utf-8""></head><body><table border=""1"">")
                For r As Integer = 0 To table.Count - 1
                    Dim tag As String = If(r = 0, "th", "td")
                    w.WriteLine("<tr>" & String.Concat(Array.ConvertAll(table(r), Function(s) "<" & tag & ">" & Net.WebUtility.HtmlEncode(s) & "</" & tag & ">")) & "</tr>")
                Next
                w.WriteLine("</table></body></html>")
            End Using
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
        Public Property Fixed As FixedStyle = FixedStyle.None
        Public Property UnboundExpression As String = ""
        Public Property UnboundType As DevExpress.Data.UnboundColumnType
        Public Property SortOrder As DevExpress.Data.ColumnSortOrder = DevExpress.Data.ColumnSortOrder.None
        Public ReadOnly Property AppearanceCell As New AppearanceObject
    End Class

    Public Class GridColumnCollection
        Inherits List(Of GridColumn)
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
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Base
    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs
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
            m_LastFocused = now
            RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs)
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
        Public Event KeyDown As KeyEventHandler

        Public ReadOnly Property RowCount As Integer
            Get
                If m_Grid Is Nothing Then Return 0
                Return m_Grid.Rows.Count - If(m_Grid.AllowUserToAddRows, 1, 0)
            End Get
        End Property

        Friend Sub RaiseKeyDown(e As KeyEventArgs)
            RaiseEvent KeyDown(Me, e)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Public Class GridOptionsBehavior
        Public Property Editable As Boolean = True
        Public Property AllowAddRows As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowDeleteRows As DefaultBoolean = DefaultBoolean.Default
    End Class
    Public Class GridOptionsCustomization
        Public Property AllowColumnMoving As Boolean = True
        Public Property AllowFilter As Boolean = True
        Public Property AllowGroup As Boolean = True
        Public Property AllowRowSizing As Boolean
        Public Property AllowSort As Boolean = True
    End Class
    Public Class GridOptionsMenu
        Public Property EnableColumnMenu As Boolean = True
        Public Property EnableFooterMenu As Boolean = True
        Public Property EnableGroupPanelMenu As Boolean = True
    End Class
    Public Class GridOptionsSelection
        Public Property UseIndicatorForSelection As Boolean = True
        Public Property MultiSelect As Boolean
        Public Property EnableAppearanceFocusedCell As Boolean = True
    End Class
    Public Class GridOptionsView
        Public Property ShowGroupPanel As Boolean = True
        Public Property ShowHorzLines As Boolean = True
        Public Property ShowIndicator As Boolean = True
        Public Property ShowVertLines As Boolean = True
        Public Property ColumnAutoWidth As Boolean = True
        Public Property EnableAppearanceOddRow As Boolean
        Public Property ShowFilterPanelMode As ShowFilterPanelMode = ShowFilterPanelMode.Default
        Public Property NewItemRowPosition As NewItemRowPosition = NewItemRowPosition.None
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

        ''' <summary>The value in the row of the column given as a GridColumn or a field name.</summary>
        Public Function GetRowCellValue(rowHandle As Integer, column As Object) As Object
            Dim r As DataRow = GetDataRow(rowHandle)
            Dim field As String = If(TypeOf column Is GridColumn, DirectCast(column, GridColumn).FieldName, column & "")
            If r Is Nothing OrElse column Is Nothing OrElse Not r.Table.Columns.Contains(field) Then Return Nothing
            Return r(field)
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

        Public Event CustomDrawCell As RowCellCustomDrawEventHandler
        Public Event ValidateRow As ValidateRowEventHandler
        Public ReadOnly Property OptionsNavigation As New GridOptionsNavigation
        Public Property HorzScrollVisibility As ScrollVisibility = ScrollVisibility.Auto
        Public Property VertScrollVisibility As ScrollVisibility = ScrollVisibility.Auto

        Friend Sub RaiseCustomDrawCell(e As RowCellCustomDrawEventArgs)
            RaiseEvent CustomDrawCell(Me, e)
        End Sub
        Friend Sub RaiseValidateRow(e As ValidateRowEventArgs)
            RaiseEvent ValidateRow(Me, e)
        End Sub

        Public Property FocusedColumn As GridColumn
            Get
                If GridControl Is Nothing OrElse GridControl.CurrentCell Is Nothing Then Return Nothing
                Return Columns.ColumnByFieldName(GridControl.Columns(GridControl.CurrentCell.ColumnIndex).DataPropertyName)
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

        Public ReadOnly Property DataRowCount As Integer
            Get
                Return RowCount
            End Get
        End Property

        Public ReadOnly Property VisibleColumns As List(Of GridColumn)
            Get
                Dim l As List(Of GridColumn) = Columns.FindAll(Function(c) c.Visible AndAlso c.VisibleIndex >= 0)
                l.Sort(Function(a, b) a.VisibleIndex.CompareTo(b.VisibleIndex))
                Return l
            End Get
        End Property

        Public Sub RefreshData()
            If GridControl IsNot Nothing Then GridControl.RefreshDataSource()
        End Sub

        ''' <summary>One column for each column of the grid's DataTable (or DataView), in its order.</summary>
        Public Sub PopulateColumns()
            If GridControl Is Nothing Then Return
            Dim dt As DataTable = TryCast(GridControl.DataSource, DataTable)
            If dt Is Nothing AndAlso TypeOf GridControl.DataSource Is DataView Then dt = DirectCast(GridControl.DataSource, DataView).Table
            If dt Is Nothing Then Return
            Columns.Clear()
            For Each c As DataColumn In dt.Columns
                Columns.Add(New GridColumn With {.Name = "col" & c.ColumnName, .FieldName = c.ColumnName, .Caption = c.Caption, .VisibleIndex = Columns.Count})
            Next
        End Sub

        ''' <summary>Shows the columns as the view now sets them (captions, visibility) and sizes them to their contents.</summary>
        Public Sub BestFitColumns()
            If GridControl Is Nothing Then Return
            GridControl.ApplyColumns()
            GridControl.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        End Sub

        Public Sub BeginSort()
        End Sub

        ''' <summary>Sorts the rows by the first column given a SortOrder.</summary>
        Public Sub EndSort()
            If GridControl Is Nothing Then Return
            For Each gc As GridColumn In Columns
                If gc.SortOrder = DevExpress.Data.ColumnSortOrder.None Then Continue For
                For Each c As DataGridViewColumn In GridControl.Columns
                    If String.Equals(c.DataPropertyName, gc.FieldName, StringComparison.OrdinalIgnoreCase) Then
                        GridControl.Sort(c, If(gc.SortOrder = DevExpress.Data.ColumnSortOrder.Descending, ListSortDirection.Descending, ListSortDirection.Ascending))
                        Return
                    End If
                Next
            Next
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
            For Each r As DataGridViewRow In GridControl.SelectedRows
                Dim drv As DataRowView = TryCast(r.DataBoundItem, DataRowView)
                If drv IsNot Nothing Then rows.Add(drv)
            Next
            If rows.Count = 0 AndAlso GridControl.CurrentRow IsNot Nothing AndAlso TypeOf GridControl.CurrentRow.DataBoundItem Is DataRowView Then rows.Add(DirectCast(GridControl.CurrentRow.DataBoundItem, DataRowView))
            For Each drv As DataRowView In rows
                drv.Delete()
            Next
        End Sub

        ''' <summary>The value in the focused row of the column given as a GridColumn or a field name.</summary>
        Public Function GetFocusedRowCellValue(column As Object) As Object
            Return GetRowCellValue(FocusedRowHandle, column)
        End Function

        Public Sub SetRowCellValue(rowHandle As Integer, column As Object, value As Object)
            Dim r As DataRow = GetDataRow(rowHandle)
            Dim field As String = If(TypeOf column Is GridColumn, DirectCast(column, GridColumn).FieldName, column & "")
            If r Is Nothing OrElse Not r.Table.Columns.Contains(field) Then Return
            r(field) = If(value, DBNull.Value)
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
        Public Property HitPoint As Point
        Public Property RowHandle As Integer
        Public Property Column As GridColumn
        Public Property HitTest As GridHitTest = GridHitTest.None
    End Class
End Namespace
