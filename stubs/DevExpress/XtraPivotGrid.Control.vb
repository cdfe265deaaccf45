' Stand-in for DevExpress.XtraPivotGrid.PivotGridControl (no registry serves DevExpress): a Windows Forms control that
' pivots its DataSource and draws the result: field headers, row and column values with expand buttons, the data cells
' with totals. It answers the cell reads, focus and selection the parts make, raises the custom-draw, cell-value, menu and
' field events, edits cells, saves and restores its layout and collapsed state, exports what it shows and hands a chart
' its cells (IListSource). Its engine reads the DataSource's rows, keeps those every field's filter passes, groups them by
' the row and column fields into value trees (sorted by value, by a data field's summary or by the CustomFieldSort
' event; top values), sums each data field over every pair of row and column values (Count, Sum, Min, Max, Average,
' StdDev/Var) and lays the trees out as the grid's lines with totals and grand totals, honouring collapsed values.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Globalization
Imports System.IO
Imports System.Windows.Forms
Imports System.Xml
Imports DevExpress.Data.PivotGrid
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.XtraPivotGrid.ViewInfo

Namespace DevExpress.XtraPivotGrid
    Public Class PivotGridControl
        Inherits Control
        Implements IViewInfoControl, ISupportInitialize, IListSource

        Friend ReadOnly Engine As PivotEngine
        Private m_Data As PivotGridViewInfoData
        Private m_DataSource As Object
        Private m_UpdateCount As Integer
        Private m_Focused As Point
        Private m_Anchor As Point
        Private ReadOnly m_HScroll As New HScrollBar
        Private ReadOnly m_VScroll As New VScrollBar
        Private ReadOnly m_FieldCollapsed As New HashSet(Of PivotGridField)
        Private ReadOnly m_Toggled As New HashSet(Of String)
        Private m_Editor As DevExpress.XtraEditors.TextEdit
        Private m_EditCell As Point
        Private m_EditText As String
        Private m_CustomizationForm As Customization.CustomizationForm
        Private m_Headers As New List(Of KeyValuePair(Of Rectangle, PivotGridField))
        Private m_DragField As PivotGridField
        Private m_DragStart As Point
        Private m_MouseCell As Point = New Point(-1, -1)
        Private m_Selecting As Boolean
        Private m_SuppressContextMenu As Boolean
        Friend ExtendSelection As Boolean

        Public Sub New()
            Me.New(Nothing)
        End Sub

        Public Sub New(viewInfoData As PivotGridViewInfoData)
            Engine = New PivotEngine(Me)
            Fields = New PivotGridFieldCollection(Me)
            Cells = New PivotGridCells(Me)
            OptionsView = New PivotGridOptionsView(Me)
            OptionsDataField = New PivotGridOptionsDataField(Me)
            OptionsData = New PivotGridOptionsData(Me)
            FormatConditions = New PivotGridFormatConditionCollection(Me)
            m_Data = If(viewInfoData, CreateData())
            m_Data.Grid = Me
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or
                     ControlStyles.Selectable Or ControlStyles.UserPaint, True)
            BackColor = SystemColors.Window
            m_HScroll.Dock = DockStyle.Bottom
            m_VScroll.Dock = DockStyle.Right
            m_HScroll.Visible = False
            m_VScroll.Visible = False
            AddHandler m_HScroll.ValueChanged, Sub() Invalidate()
            AddHandler m_VScroll.ValueChanged, Sub() Invalidate()
            Controls.Add(m_HScroll)
            Controls.Add(m_VScroll)
        End Sub

        Protected Overridable Function CreateData() As PivotGridViewInfoData
            Return New PivotGridViewInfoData(Me)
        End Function

        Friend ReadOnly Property Data As PivotGridViewInfoData
            Get
                Return m_Data
            End Get
        End Property

#Region "Properties"
        Public ReadOnly Property Fields As PivotGridFieldCollection
        Public ReadOnly Property Cells As PivotGridCells
        Public ReadOnly Property Appearance As New PivotGridAppearances
        Public ReadOnly Property AppearancePrint As New PivotGridAppearances
        Public ReadOnly Property OptionsView As PivotGridOptionsView
        Public ReadOnly Property OptionsCustomization As New PivotGridOptionsCustomization
        Public ReadOnly Property OptionsBehavior As New PivotGridOptionsBehavior
        Public ReadOnly Property OptionsDataField As PivotGridOptionsDataField
        Public ReadOnly Property OptionsFilterPopup As New PivotGridOptionsFilterPopup
        Public ReadOnly Property OptionsData As PivotGridOptionsData
        Public ReadOnly Property OptionsPrint As New PivotGridOptionsPrint
        Public ReadOnly Property OptionsLayout As New PivotGridOptionsLayout
        Public ReadOnly Property FormatConditions As PivotGridFormatConditionCollection
        ''' <summary>The images the fields' ImageIndex picks for their headers.</summary>
        Public Property HeaderImages As ImageList

        ''' <summary>The rows to pivot: a DataTable, DataView or list. Setting it drops the collapsed state.</summary>
        Public Property DataSource As Object
            Get
                Return m_DataSource
            End Get
            Set(value As Object)
                m_DataSource = value
                m_FieldCollapsed.Clear()
                m_Toggled.Clear()
                RefreshData()
            End Set
        End Property

        ''' <summary>Printing goes through the printing system's link, which draws the grid.</summary>
        Public ReadOnly Property IsPrintingAvailable As Boolean
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property ActiveEditor As DevExpress.XtraEditors.TextEdit
            Get
                Return m_Editor
            End Get
        End Property

        ''' <summary>The field list window while it is open, else Nothing.</summary>
        Public ReadOnly Property CustomizationForm As Customization.CustomizationForm
            Get
                If m_CustomizationForm IsNot Nothing AndAlso m_CustomizationForm.IsDisposed Then m_CustomizationForm = Nothing
                Return m_CustomizationForm
            End Get
        End Property

        Friend Function SourceType(fieldName As String) As Type
            Return Engine.PropertyType(fieldName)
        End Function
#End Region

#Region "Events"
        Public Event CellClick As EventHandler(Of PivotCellEventArgs)
        Public Event CellDoubleClick As EventHandler(Of PivotCellEventArgs)
        Public Event CustomDrawCell As EventHandler(Of PivotCustomDrawCellEventArgs)
        Public Event CustomCellValue As EventHandler(Of PivotCellValueEventArgs)
        Public Event CustomDrawFieldValue As EventHandler(Of PivotCustomDrawFieldValueEventArgs)
        Public Event CellSelectionChanged As EventHandler
        Public Event FocusedCellChanged As EventHandler
        Public Event ShowMenu As EventHandler(Of PivotGridMenuEventArgs)
        Public Event FieldAreaChanged As EventHandler(Of PivotFieldEventArgs)
        Public Event FieldFilterChanged As EventHandler(Of PivotFieldEventArgs)
        ''' <summary>Field groups are not offered here; no field changes its expansion in a group.</summary>
        Public Event FieldExpandedInFieldGroupChanged As EventHandler(Of PivotFieldEventArgs)
        Public Event FieldValueCollapsed As EventHandler(Of PivotFieldValueEventArgs)
        Public Event FieldValueExpanded As EventHandler(Of PivotFieldValueEventArgs)
        Public Event CustomUnboundFieldData As EventHandler(Of CustomFieldDataEventArgs)
        Public Event CustomFieldSort As EventHandler(Of PivotGridCustomFieldSortEventArgs)
        Public Event CustomFieldValueCells As EventHandler(Of PivotCustomFieldValueCellsEventArgs)
        ''' <summary>There is no prefilter editor here, so the prefilter never changes.</summary>
        Public Event PrefilterCriteriaChanged As EventHandler
        Public Event EndRefresh As EventHandler
        Public Event EditValueChanged As EventHandler(Of EditValueChangedEventArgs)

        Friend Sub RaiseCustomUnboundFieldData(e As CustomFieldDataEventArgs)
            RaiseEvent CustomUnboundFieldData(Me, e)
        End Sub
        Friend Sub RaiseCustomFieldSort(e As PivotGridCustomFieldSortEventArgs)
            RaiseEvent CustomFieldSort(Me, e)
        End Sub
        Friend Sub RaiseCustomCellValue(e As PivotCellValueEventArgs)
            RaiseEvent CustomCellValue(Me, e)
        End Sub
        Friend Sub RaiseCustomFieldValueCells(e As PivotCustomFieldValueCellsEventArgs)
            RaiseEvent CustomFieldValueCells(Me, e)
        End Sub

        Friend Sub OnEngineBuilt()
            If m_Focused.X >= Engine.ColumnCount OrElse m_Focused.Y >= Engine.RowCount Then
                m_Focused = New Point(Math.Max(0, Math.Min(m_Focused.X, Engine.ColumnCount - 1)), Math.Max(0, Math.Min(m_Focused.Y, Engine.RowCount - 1)))
            End If
            RaiseEvent EndRefresh(Me, EventArgs.Empty)
        End Sub

        Friend Sub OnFieldAreaChanged(field As PivotGridField)
            LayoutChanged()
            RaiseEvent FieldAreaChanged(Me, New PivotFieldEventArgs(field))
        End Sub

        Friend Sub OnFieldFilterChanged(field As PivotGridField)
            LayoutChanged()
            RaiseEvent FieldFilterChanged(Me, New PivotFieldEventArgs(field))
        End Sub

        Friend Sub OnSelectionChanged()
            Invalidate()
            RaiseEvent CellSelectionChanged(Me, EventArgs.Empty)
        End Sub
#End Region

#Region "Updating"
        Public Sub BeginUpdate()
            m_UpdateCount += 1
        End Sub

        Public Sub EndUpdate()
            If m_UpdateCount > 0 Then m_UpdateCount -= 1
            If m_UpdateCount = 0 Then LayoutChanged()
        End Sub

        ''' <summary>Reads the data source again and recomputes.</summary>
        Public Sub RefreshData()
            Engine.Invalidate()
            Engine.ResetSource()
            If m_UpdateCount = 0 Then Invalidate()
        End Sub

        Friend Sub LayoutChanged()
            Engine.Invalidate()
            If m_UpdateCount = 0 Then Invalidate()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            BeginUpdate()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            EndUpdate()
        End Sub
#End Region

#Region "Expanding"
        Friend Function IsCollapsed(area As String, n As PivotNode) As Boolean
            Return m_FieldCollapsed.Contains(n.Field) Xor m_Toggled.Contains(NodeKey(area, n))
        End Function

        ''' <summary>A value's key in the collapsed state: its area, level and values.</summary>
        Private Shared Function NodeKey(area As String, n As PivotNode) As String
            Return area & n.Level & ChrW(30) & n.Key()
        End Function

        Friend Sub SetFieldExpanded(field As PivotGridField, expanded As Boolean)
            If expanded Then m_FieldCollapsed.Remove(field) Else m_FieldCollapsed.Add(field)
            Dim area As String = If(field.Area = PivotArea.ColumnArea, "C", "R")
            For Each n As PivotNode In Engine.NodesOf(field)
                m_Toggled.Remove(NodeKey(area, n))
            Next
            LayoutChanged()
        End Sub

        ''' <summary>Expands every value of every field.</summary>
        Public Sub ExpandAll()
            m_FieldCollapsed.Clear()
            m_Toggled.Clear()
            LayoutChanged()
        End Sub

        Private Sub ToggleValue(cell As FieldValueCell)
            Dim n As PivotNode = TryCast(cell.Node, PivotNode)
            If n Is Nothing OrElse n.Level < 0 Then Return
            Dim key As String = NodeKey(If(cell.IsColumn, "C", "R"), n)
            If Not m_Toggled.Remove(key) Then m_Toggled.Add(key)
            Dim wasCollapsed As Boolean = n.Collapsed
            LayoutChanged()
            Dim args As New PivotFieldValueEventArgs(Me, cell)
            If wasCollapsed Then RaiseEvent FieldValueExpanded(Me, args) Else RaiseEvent FieldValueCollapsed(Me, args)
        End Sub

        ''' <summary>Writes the collapsed state: the fields collapsed as a whole and the values that differ from their field.</summary>
        Public Sub SaveCollapsedStateToStream(stream As Stream)
            Dim w As New StreamWriter(stream, New System.Text.UTF8Encoding(False))
            w.WriteLine("PivotCollapsedState")
            For Each f As PivotGridField In m_FieldCollapsed
                w.WriteLine("F" & vbTab & FieldKey(f))
            Next
            For Each k As String In m_Toggled
                w.WriteLine("T" & vbTab & k.Replace(vbCr, "").Replace(vbLf, ""))
            Next
            w.Flush()
        End Sub

        Public Sub LoadCollapsedStateFromStream(stream As Stream)
            If stream Is Nothing Then Return
            Dim lines As New List(Of String)
            Dim r As New StreamReader(stream, System.Text.Encoding.UTF8)
            Dim line As String = r.ReadLine()
            If line <> "PivotCollapsedState" Then Return
            m_FieldCollapsed.Clear()
            m_Toggled.Clear()
            line = r.ReadLine()
            While line IsNot Nothing
                Dim parts As String() = line.Split(New Char() {ControlChars.Tab}, 2)
                If parts.Length = 2 AndAlso parts(0) = "F" Then
                    Dim f As PivotGridField = FindFieldByKey(parts(1))
                    If f IsNot Nothing Then m_FieldCollapsed.Add(f)
                ElseIf parts.Length = 2 AndAlso parts(0) = "T" Then
                    m_Toggled.Add(parts(1))
                End If
                line = r.ReadLine()
            End While
            LayoutChanged()
        End Sub

        Public Sub SaveCollapsedStateToFile(path As String)
            Using fs As New FileStream(path, FileMode.Create)
                SaveCollapsedStateToStream(fs)
            End Using
        End Sub

        Public Sub LoadCollapsedStateFromFile(path As String)
            Using fs As New FileStream(path, FileMode.Open, FileAccess.Read)
                LoadCollapsedStateFromStream(fs)
            End Using
        End Sub

        Private Shared Function FieldKey(f As PivotGridField) As String
            Return If(f.Name <> "", f.Name, f.FieldName)
        End Function

        Private Function FindFieldByKey(key As String) As PivotGridField
            For Each f As PivotGridField In Fields
                If FieldKey(f) = key Then Return f
            Next
            Return Nothing
        End Function
#End Region

#Region "Layout streams"
        ''' <summary>Writes the fields and, as OptionsLayout says (everything for FullLayout), their data and visual
        ''' settings, the view options and the appearances, as XML.</summary>
        Public Sub SaveLayoutToStream(stream As Stream, options As OptionsLayoutBase)
            Dim lo As PivotGridOptionsLayout = OptionsLayout
            Dim full As Boolean = options Is OptionsLayoutBase.FullLayout OrElse lo.StoreAllOptions
            Dim data As Boolean = full OrElse lo.StoreDataSettings
            Dim visual As Boolean = full OrElse lo.StoreVisualOptions
            Dim withAppearance As Boolean = full OrElse lo.StoreAppearance
            Using w As XmlWriter = XmlWriter.Create(stream, New XmlWriterSettings With {.CloseOutput = False, .Indent = True})
                w.WriteStartElement("PivotGridLayout")
                For Each f As PivotGridField In Fields
                    w.WriteStartElement("Field")
                    w.WriteAttributeString("Name", f.Name)
                    w.WriteAttributeString("FieldName", f.FieldName)
                    w.WriteAttributeString("UnboundFieldName", f.UnboundFieldName)
                    w.WriteAttributeString("UnboundType", f.UnboundType.ToString())
                    w.WriteAttributeString("UnboundExpression", f.UnboundExpression)
                    If data Then
                        w.WriteAttributeString("Area", f.Area.ToString())
                        w.WriteAttributeString("AreaIndex", f.AreaOrder.ToString(CultureInfo.InvariantCulture))
                        w.WriteAttributeString("Visible", f.Visible.ToString())
                        w.WriteAttributeString("SummaryType", f.SummaryType.ToString())
                        w.WriteAttributeString("SummaryDisplayType", f.SummaryDisplayType.ToString())
                        w.WriteAttributeString("GroupInterval", f.GroupInterval.ToString())
                        w.WriteAttributeString("SortOrder", f.SortOrder.ToString())
                        w.WriteAttributeString("SortMode", f.SortMode.ToString())
                        w.WriteAttributeString("SortBySummary", f.SortBySummaryInfo.FieldName)
                        w.WriteAttributeString("TopValueCount", f.TopValueCount.ToString(CultureInfo.InvariantCulture))
                        w.WriteAttributeString("TopValueType", f.TopValueType.ToString())
                        w.WriteAttributeString("TopValueShowOthers", f.TopValueShowOthers.ToString())
                        w.WriteAttributeString("KPIGraphic", f.KPIGraphic.ToString())
                        w.WriteAttributeString("AllowEdit", f.Options.AllowEdit.ToString())
                    End If
                    If visual Then
                        w.WriteAttributeString("Caption", f.Caption)
                        w.WriteAttributeString("Width", f.Width.ToString(CultureInfo.InvariantCulture))
                        w.WriteAttributeString("ColumnValueLineCount", f.ColumnValueLineCount.ToString(CultureInfo.InvariantCulture))
                        w.WriteAttributeString("CellFormatType", f.CellFormat.FormatType.ToString())
                        w.WriteAttributeString("CellFormatString", f.CellFormat.FormatString)
                        w.WriteAttributeString("ValueFormatType", f.ValueFormat.FormatType.ToString())
                        w.WriteAttributeString("ValueFormatString", f.ValueFormat.FormatString)
                    End If
                    If data Then
                        w.WriteStartElement("Filter")
                        w.WriteAttributeString("Type", f.FilterValues.FilterType.ToString())
                        w.WriteAttributeString("ShowBlanks", f.FilterValues.ShowBlanks.ToString())
                        For Each v As Object In f.FilterValues.ToArray()
                            w.WriteElementString("Value", PivotEngine.ValueToText(v))
                        Next
                        w.WriteEndElement()
                    End If
                    If withAppearance Then
                        WriteAppearance(w, "Header", f.Appearance.Header)
                        WriteAppearance(w, "Value", f.Appearance.Value)
                        WriteAppearance(w, "ValueTotal", f.Appearance.ValueTotal)
                    End If
                    w.WriteEndElement()
                Next
                If visual Then
                    w.WriteStartElement("OptionsView")
                    For Each p As PropertyDescriptor In TypeDescriptor.GetProperties(OptionsView)
                        If Not p.IsReadOnly Then w.WriteAttributeString(p.Name, Convert.ToString(p.GetValue(OptionsView), CultureInfo.InvariantCulture))
                    Next
                    w.WriteAttributeString("DataFieldArea", OptionsDataField.Area.ToString())
                    w.WriteEndElement()
                End If
                If withAppearance Then
                    For Each kv As KeyValuePair(Of String, AppearanceObject) In Appearance.All()
                        WriteAppearance(w, kv.Key, kv.Value)
                    Next
                End If
                w.WriteEndElement()
            End Using
        End Sub

        Private Shared Sub WriteAppearance(w As XmlWriter, name As String, a As AppearanceObject)
            w.WriteStartElement("Appearance")
            w.WriteAttributeString("Name", name)
            If a.BackColor <> Color.Empty Then w.WriteAttributeString("BackColor", a.BackColor.ToArgb().ToString(CultureInfo.InvariantCulture))
            If a.ForeColor <> Color.Empty Then w.WriteAttributeString("ForeColor", a.ForeColor.ToArgb().ToString(CultureInfo.InvariantCulture))
            If a.Font IsNot Nothing Then w.WriteAttributeString("Font", New FontConverter().ConvertToInvariantString(a.Font))
            w.WriteEndElement()
        End Sub

        Private Shared Sub ReadAppearance(e As XmlElement, a As AppearanceObject)
            If e.HasAttribute("BackColor") Then a.BackColor = Color.FromArgb(Integer.Parse(e.GetAttribute("BackColor"), CultureInfo.InvariantCulture))
            If e.HasAttribute("ForeColor") Then a.ForeColor = Color.FromArgb(Integer.Parse(e.GetAttribute("ForeColor"), CultureInfo.InvariantCulture))
            If e.HasAttribute("Font") Then a.Font = DirectCast(New FontConverter().ConvertFromInvariantString(e.GetAttribute("Font")), Font)
        End Sub

        ''' <summary>Reads a layout SaveLayoutToStream wrote: the fields it names are updated or added; the grid's other
        ''' fields stay when OptionsLayout.Columns.AddNewColumns is set, else they go.</summary>
        Public Sub RestoreLayoutFromStream(stream As Stream, options As OptionsLayoutBase)
            If stream Is Nothing Then Return
            Dim doc As New XmlDocument
            doc.Load(stream)
            BeginUpdate()
            Try
                Dim seen As New List(Of PivotGridField)
                Dim sortBy As New Dictionary(Of PivotGridField, String)
                For Each e As XmlElement In doc.DocumentElement.SelectNodes("Field")
                    Dim key As String = If(e.GetAttribute("Name") <> "", e.GetAttribute("Name"), e.GetAttribute("FieldName"))
                    Dim f As PivotGridField = FindFieldByKey(key)
                    If f Is Nothing Then
                        f = New PivotGridField(e.GetAttribute("FieldName"), PivotArea.FilterArea) With {.Name = e.GetAttribute("Name")}
                        Fields.Add(f)
                    End If
                    seen.Add(f)
                    f.FieldName = e.GetAttribute("FieldName")
                    If e.GetAttribute("UnboundFieldName") <> f.FieldName Then f.UnboundFieldName = e.GetAttribute("UnboundFieldName")
                    f.UnboundType = ParseEnum(e, "UnboundType", f.UnboundType)
                    f.UnboundExpression = e.GetAttribute("UnboundExpression")
                    If e.HasAttribute("Area") Then
                        f.Area = ParseEnum(e, "Area", f.Area)
                        f.Visible = Boolean.Parse(e.GetAttribute("Visible"))
                        f.AreaOrder = Integer.Parse(e.GetAttribute("AreaIndex"), CultureInfo.InvariantCulture)
                        f.SummaryType = ParseEnum(e, "SummaryType", f.SummaryType)
                        f.SummaryDisplayType = ParseEnum(e, "SummaryDisplayType", f.SummaryDisplayType)
                        f.GroupInterval = ParseEnum(e, "GroupInterval", f.GroupInterval)
                        f.SortOrder = ParseEnum(e, "SortOrder", f.SortOrder)
                        f.SortMode = ParseEnum(e, "SortMode", f.SortMode)
                        sortBy(f) = e.GetAttribute("SortBySummary")
                        f.TopValueCount = Integer.Parse(e.GetAttribute("TopValueCount"), CultureInfo.InvariantCulture)
                        f.TopValueType = ParseEnum(e, "TopValueType", f.TopValueType)
                        f.TopValueShowOthers = Boolean.Parse(e.GetAttribute("TopValueShowOthers"))
                        f.KPIGraphic = ParseEnum(e, "KPIGraphic", f.KPIGraphic)
                        f.Options.AllowEdit = Boolean.Parse(e.GetAttribute("AllowEdit"))
                    End If
                    If e.HasAttribute("Width") Then
                        f.Caption = e.GetAttribute("Caption")
                        f.Width = Integer.Parse(e.GetAttribute("Width"), CultureInfo.InvariantCulture)
                        f.ColumnValueLineCount = Integer.Parse(e.GetAttribute("ColumnValueLineCount"), CultureInfo.InvariantCulture)
                        f.CellFormat.FormatType = ParseEnum(e, "CellFormatType", f.CellFormat.FormatType)
                        f.CellFormat.FormatString = e.GetAttribute("CellFormatString")
                        f.ValueFormat.FormatType = ParseEnum(e, "ValueFormatType", f.ValueFormat.FormatType)
                        f.ValueFormat.FormatString = e.GetAttribute("ValueFormatString")
                    End If
                    Dim filter As XmlElement = TryCast(e.SelectSingleNode("Filter"), XmlElement)
                    If filter IsNot Nothing Then
                        Dim vals As New List(Of Object)
                        For Each v As XmlElement In filter.SelectNodes("Value")
                            vals.Add(PivotEngine.TextToValue(v.InnerText))
                        Next
                        f.FilterValues.SetValues(vals.ToArray(), ParseEnum(filter, "Type", PivotFilterType.Excluded), Boolean.Parse(filter.GetAttribute("ShowBlanks")))
                    End If
                    For Each a As XmlElement In e.SelectNodes("Appearance")
                        Select Case a.GetAttribute("Name")
                            Case "Header" : ReadAppearance(a, f.Appearance.Header)
                            Case "Value" : ReadAppearance(a, f.Appearance.Value)
                            Case "ValueTotal" : ReadAppearance(a, f.Appearance.ValueTotal)
                        End Select
                    Next
                Next
                For Each kv As KeyValuePair(Of PivotGridField, String) In sortBy
                    kv.Key.SortBySummaryInfo.Field = If(kv.Value = "", Nothing, FindFieldByKey(kv.Value))
                    If kv.Value <> "" AndAlso kv.Key.SortBySummaryInfo.Field Is Nothing Then kv.Key.SortBySummaryInfo.FieldName = kv.Value
                Next
                If Not OptionsLayout.Columns.AddNewColumns Then
                    For i As Integer = Fields.Count - 1 To 0 Step -1
                        If Not seen.Contains(Fields(i)) Then Fields.RemoveAt(i)
                    Next
                End If
                Dim ov As XmlElement = TryCast(doc.DocumentElement.SelectSingleNode("OptionsView"), XmlElement)
                If ov IsNot Nothing Then
                    For Each p As PropertyDescriptor In TypeDescriptor.GetProperties(OptionsView)
                        If p.IsReadOnly OrElse Not ov.HasAttribute(p.Name) Then Continue For
                        Dim text As String = ov.GetAttribute(p.Name)
                        p.SetValue(OptionsView, If(p.PropertyType.IsEnum, [Enum].Parse(p.PropertyType, text), Convert.ChangeType(text, p.PropertyType, CultureInfo.InvariantCulture)))
                    Next
                    OptionsDataField.Area = ParseEnum(ov, "DataFieldArea", OptionsDataField.Area)
                End If
                Dim all As Dictionary(Of String, AppearanceObject) = Appearance.All()
                For Each a As XmlElement In doc.DocumentElement.SelectNodes("Appearance")
                    If all.ContainsKey(a.GetAttribute("Name")) Then ReadAppearance(a, all(a.GetAttribute("Name")))
                Next
            Finally
                EndUpdate()
            End Try
        End Sub

        Private Shared Function ParseEnum(Of T As Structure)(e As XmlElement, name As String, current As T) As T
            Dim v As T
            If [Enum].TryParse(e.GetAttribute(name), v) Then Return v
            Return current
        End Function

        Public Sub SaveLayoutToXml(path As String)
            Using fs As New FileStream(path, FileMode.Create)
                SaveLayoutToStream(fs, OptionsLayout)
            End Using
        End Sub

        Public Sub RestoreLayoutFromXml(path As String)
            Using fs As New FileStream(path, FileMode.Open, FileAccess.Read)
                RestoreLayoutFromStream(fs, OptionsLayout)
            End Using
        End Sub
#End Region

#Region "Focus and selection"
        Friend ReadOnly Property FocusedCellPoint As Point
            Get
                Return m_Focused
            End Get
        End Property

        ''' <summary>Moves the focus; extend makes the selection the block from the anchor to the new cell, else the new
        ''' cell alone (and the anchor).</summary>
        Friend Sub SetFocusedCell(p As Point, extend As Boolean)
            Dim cols As Integer = Engine.ColumnCount, rows As Integer = Engine.RowCount
            If cols = 0 OrElse rows = 0 Then Return
            p = New Point(Math.Max(0, Math.Min(p.X, cols - 1)), Math.Max(0, Math.Min(p.Y, rows - 1)))
            Dim changed As Boolean = p <> m_Focused
            m_Focused = p
            If Not extend Then m_Anchor = p
            Dim sel As New List(Of Point)
            For y As Integer = Math.Min(m_Anchor.Y, p.Y) To Math.Max(m_Anchor.Y, p.Y)
                For x As Integer = Math.Min(m_Anchor.X, p.X) To Math.Max(m_Anchor.X, p.X)
                    sel.Add(New Point(x, y))
                Next
            Next
            Cells.MultiSelection.SetWithoutEvent(sel)
            EnsureVisible(p)
            If changed Then RaiseEvent FocusedCellChanged(Me, EventArgs.Empty)
            OnSelectionChanged()
        End Sub

        Friend Sub MoveFocusByKey(e As KeyEventArgs)
            Dim p As Point = m_Focused
            Dim page As Integer = Math.Max(1, CellsViewport().Height \ RowHeight)
            Select Case e.KeyCode
                Case Keys.Left : p.X -= 1
                Case Keys.Right : p.X += 1
                Case Keys.Up : p.Y -= 1
                Case Keys.Down : p.Y += 1
                Case Keys.PageUp : p.Y -= page
                Case Keys.PageDown : p.Y += page
                Case Keys.Home : p.X = 0 : If e.Control Then p.Y = 0
                Case Keys.End : p.X = Engine.ColumnCount - 1 : If e.Control Then p.Y = Engine.RowCount - 1
                Case Else : Return
            End Select
            SetFocusedCell(p, e.Shift)
            e.Handled = True
        End Sub

        ''' <summary>The selected block as text: a line a row, tab between cells; with CopyToClipboardWithFieldValues the
        ''' row and column values too.</summary>
        Friend Function SelectionText() As String
            Dim r As Rectangle = Cells.Selection
            If r.IsEmpty Then r = New Rectangle(m_Focused, New Size(1, 1))
            If Not Engine.IsCell(r.X, r.Y) Then Return ""
            Dim withValues As Boolean = OptionsBehavior.CopyToClipboardWithFieldValues
            Dim sb As New System.Text.StringBuilder
            If withValues Then
                sb.Append(vbTab)
                For x As Integer = r.Left To r.Right - 1
                    sb.Append(LineText(True, x)).Append(If(x < r.Right - 1, vbTab, ""))
                Next
                sb.AppendLine()
            End If
            For y As Integer = r.Top To r.Bottom - 1
                If withValues Then sb.Append(LineText(False, y)).Append(vbTab)
                For x As Integer = r.Left To r.Right - 1
                    sb.Append(Engine.GetCellText(x, y)).Append(If(x < r.Right - 1, vbTab, ""))
                Next
                sb.AppendLine()
            Next
            Return sb.ToString()
        End Function

        ''' <summary>A row's or column's values joined, outermost first (e.g. "2020 | Q1 | Sales").</summary>
        Private Function LineText(isColumn As Boolean, index As Integer) As String
            Dim parts As New List(Of String)
            For Each c As FieldValueCell In Engine.ValueCells(isColumn)
                If c.MinIndex <= index AndAlso index <= c.MaxIndex AndAlso c.Text <> "" Then parts.Add(c.Text)
            Next
            Return String.Join(" | ", parts)
        End Function
#End Region

#Region "Geometry"
        Private ReadOnly Property RowHeight As Integer
            Get
                Return Math.Max(18, Font.Height + 6)
            End Get
        End Property

        Private ReadOnly Property HeaderHeight As Integer
            Get
                Return Font.Height + 8
            End Get
        End Property

        Private Function FilterAreaHeight() As Integer
            Return If(OptionsView.ShowFilterHeaders, HeaderHeight + 6, 0)
        End Function

        Private Function HeaderBandHeight() As Integer
            Return If(OptionsView.ShowDataHeaders OrElse OptionsView.ShowColumnHeaders, HeaderHeight + 6, 0)
        End Function

        Private Function LevelHeights(isColumn As Boolean) As List(Of Integer)
            Dim res As New List(Of Integer)
            Dim fields As List(Of PivotGridField) = If(isColumn, Engine.ColumnFields, Engine.RowFields)
            For j As Integer = 0 To Engine.LevelCount(isColumn) - 1
                If isColumn Then
                    res.Add(RowHeight * If(j < fields.Count, fields(j).ColumnValueLineCount, 1))
                Else
                    Dim df As List(Of PivotGridField) = Engine.DataFields
                    res.Add(If(j < fields.Count, fields(j).Width, If(fields.Count = 0 AndAlso j = 0, 100, If(df.Count > 0, df(0).Width, 100))))
                End If
            Next
            Return res
        End Function

        ''' <summary>Works out where the data cells start and each column's offset (UpdateGeometry keeps them).</summary>
        Private Sub ComputeMetrics()
            m_ColLevels = LevelHeights(True)
            m_RowLevels = LevelHeights(False)
            m_ColPad = If(OptionsView.ShowRowHeaders, Math.Max(0, HeaderHeight + 4 - m_ColLevels.Sum()), 0)
            m_CellsTop = FilterAreaHeight() + HeaderBandHeight() + m_ColPad + m_ColLevels.Sum()
            m_CellsLeft = m_RowLevels.Sum()
            Dim lines As List(Of PivotLine) = Engine.Lines(True)
            Dim df As List(Of PivotGridField) = Engine.DataFields
            Dim deflt As Integer = If(df.Count > 0, df(0).Width, 100)
            ReDim m_Lefts(lines.Count)
            For i As Integer = 0 To lines.Count - 1
                m_Lefts(i + 1) = m_Lefts(i) + If(lines(i).DataField IsNot Nothing, lines(i).DataField.Width, deflt)
            Next
        End Sub
        Private m_ColLevels As New List(Of Integer)
        Private m_RowLevels As New List(Of Integer)
        Private m_CellsTop As Integer
        ''' <summary>Room above the column values so the row headers, drawn beside them, fit.</summary>
        Private m_ColPad As Integer
        Private m_CellsLeft As Integer
        Private m_Lefts As Integer() = {0}

        Private Function ColumnWidth(x As Integer) As Integer
            Return m_Lefts(x + 1) - m_Lefts(x)
        End Function

        Private ReadOnly Property CellsTop As Integer
            Get
                Return m_CellsTop
            End Get
        End Property

        Private ReadOnly Property CellsLeft As Integer
            Get
                Return m_CellsLeft
            End Get
        End Property

        Private Function ScrollX() As Integer
            Return If(m_HScroll.Visible, m_HScroll.Value, 0)
        End Function

        Private Function ScrollY() As Integer
            Return If(m_VScroll.Visible, m_VScroll.Value, 0)
        End Function

        ''' <summary>The x offset of the row area: it scrolls with the cells when HorizontalScrolling is Control.</summary>
        Private Function RowAreaShift() As Integer
            Return If(OptionsBehavior.HorizontalScrolling = PivotGridScrolling.Control, ScrollX(), 0)
        End Function

        Private Function ColumnLeft(x As Integer) As Integer
            Return m_CellsLeft - ScrollX() + m_Lefts(x)
        End Function

        Private Function CellsViewport() As Rectangle
            Dim w As Integer = ClientSize.Width - If(m_VScroll.Visible, m_VScroll.Width, 0)
            Dim h As Integer = ClientSize.Height - If(m_HScroll.Visible, m_HScroll.Height, 0)
            Dim left As Integer = CellsLeft - RowAreaShift()
            Return New Rectangle(left, CellsTop, Math.Max(0, w - left), Math.Max(0, h - CellsTop))
        End Function

        Friend Function CellBounds(x As Integer, y As Integer) As Rectangle
            Return New Rectangle(ColumnLeft(x), CellsTop + y * RowHeight - ScrollY(), ColumnWidth(x), RowHeight)
        End Function

        ''' <summary>Places every field value cell and sizes the scroll bars for the current result.</summary>
        Private Sub UpdateGeometry()
            ComputeMetrics()
            Dim colLevels As List(Of Integer) = m_ColLevels, rowLevels As List(Of Integer) = m_RowLevels
            Dim top As Integer = FilterAreaHeight() + HeaderBandHeight() + m_ColPad
            Dim cellsTop As Integer = m_CellsTop
            Dim lefts As New List(Of Integer)
            For i As Integer = 0 To m_Lefts.Length - 1
                lefts.Add(ColumnLeft(i))
            Next
            For Each c As FieldValueCell In Engine.ValueCells(True)
                Dim y As Integer = top + colLevels.GetRange(0, c.StartLevel).Sum()
                c.Bounds = Rectangle.FromLTRB(lefts(c.MinIndex), y, lefts(c.MaxIndex + 1), y + colLevels.GetRange(c.StartLevel, c.EndLevel - c.StartLevel + 1).Sum())
            Next
            For Each c As FieldValueCell In Engine.ValueCells(False)
                Dim left As Integer = rowLevels.GetRange(0, c.StartLevel).Sum() - RowAreaShift()
                c.Bounds = New Rectangle(left, cellsTop + c.MinIndex * RowHeight - ScrollY(), rowLevels.GetRange(c.StartLevel, c.EndLevel - c.StartLevel + 1).Sum(),
                                         (c.MaxIndex - c.MinIndex + 1) * RowHeight)
            Next
            Dim contentW As Integer = lefts(lefts.Count - 1) + ScrollX() - CellsLeft + If(OptionsBehavior.HorizontalScrolling = PivotGridScrolling.Control, CellsLeft, 0)
            Dim contentH As Integer = Engine.RowCount * RowHeight
            Dim needV As Boolean = contentH > ClientSize.Height - cellsTop - If(m_HScroll.Visible, m_HScroll.Height, 0)
            Dim viewW As Integer = ClientSize.Width - If(needV, m_VScroll.Width, 0) - If(OptionsBehavior.HorizontalScrolling = PivotGridScrolling.Control, 0, CellsLeft)
            Dim needH As Boolean = contentW > viewW
            SetScroll(m_VScroll, needV, contentH, ClientSize.Height - cellsTop - If(needH, m_HScroll.Height, 0), RowHeight)
            SetScroll(m_HScroll, needH, contentW, viewW, 20)
        End Sub

        Private Shared Sub SetScroll(bar As ScrollBar, needed As Boolean, content As Integer, view As Integer, small As Integer)
            If bar.Visible <> needed Then bar.Visible = needed
            If Not needed Then
                bar.Value = 0
                Return
            End If
            bar.Maximum = Math.Max(0, content)
            bar.LargeChange = Math.Max(1, view)
            bar.SmallChange = small
            If bar.Value > Math.Max(0, content - view) Then bar.Value = Math.Max(0, content - view)
        End Sub

        Private Sub EnsureVisible(p As Point)
            If Not Engine.IsCell(p.X, p.Y) Then Return
            UpdateGeometry()
            Dim view As Rectangle = CellsViewport()
            Dim r As Rectangle = CellBounds(p.X, p.Y)
            If m_VScroll.Visible Then
                If r.Top < view.Top Then m_VScroll.Value = Math.Max(0, m_VScroll.Value - (view.Top - r.Top))
                If r.Bottom > view.Bottom Then m_VScroll.Value = Math.Min(m_VScroll.Maximum, m_VScroll.Value + (r.Bottom - view.Bottom))
            End If
            If m_HScroll.Visible Then
                If r.Left < view.Left Then m_HScroll.Value = Math.Max(0, m_HScroll.Value - (view.Left - r.Left))
                If r.Right > view.Right Then m_HScroll.Value = Math.Min(m_HScroll.Maximum, m_HScroll.Value + (r.Right - view.Right))
            End If
        End Sub

        Private Function CellAt(pt As Point) As Point
            UpdateGeometry()
            Dim view As Rectangle = CellsViewport()
            If Not view.Contains(pt) Then Return New Point(-1, -1)
            Dim y As Integer = (pt.Y - CellsTop + ScrollY()) \ RowHeight
            If y >= Engine.RowCount Then Return New Point(-1, -1)
            For x As Integer = 0 To Engine.ColumnCount - 1
                Dim l As Integer = ColumnLeft(x)
                If pt.X >= l AndAlso pt.X < l + ColumnWidth(x) Then Return New Point(x, y)
            Next
            Return New Point(-1, -1)
        End Function

        Friend Function ValueCellAt(pt As Point) As FieldValueCell
            UpdateGeometry()
            For Each isColumn As Boolean In {True, False}
                For Each c As FieldValueCell In Engine.ValueCells(isColumn)
                    If c.Bounds.Contains(pt) Then Return c
                Next
            Next
            Return Nothing
        End Function

        Private Function HeaderAt(pt As Point) As PivotGridField
            For Each kv As KeyValuePair(Of Rectangle, PivotGridField) In m_Headers
                If kv.Key.Contains(pt) Then Return kv.Value
            Next
            Return Nothing
        End Function

        ''' <summary>What lies under a point: a data cell, a field value or a field header.</summary>
        Public Function CalcHitInfo(pt As Point) As PivotGridHitInfo
            Dim cell As Point = CellAt(pt)
            Dim cellInfo As PivotCellEventArgs = If(cell.X >= 0, New PivotCellEventArgs(Me, cell.X, cell.Y), Nothing)
            Dim v As FieldValueCell = If(cellInfo Is Nothing, ValueCellAt(pt), Nothing)
            Return New PivotGridHitInfo(pt, cellInfo, If(v Is Nothing, Nothing, New PivotFieldValueEventArgs(Me, v)), HeaderAt(pt))
        End Function
#End Region

#Region "Painting"
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            UpdateGeometry()
            m_Headers.Clear()
            Dim lineColor As Color = SystemColors.ControlDark
            Dim hh As Integer = HeaderHeight
            Dim fa As Integer = FilterAreaHeight()
            If fa > 0 Then
                g.FillRectangle(SystemBrushes.Control, 0, 0, ClientSize.Width, fa)
                DrawHeaders(g, PivotArea.FilterArea, New Point(4, 3), "Drop Filter Fields Here")
                If OptionsView.ShowFilterSeparatorBar Then g.DrawLine(SystemPens.ControlDark, 0, fa - 1, ClientSize.Width, fa - 1)
            End If
            Dim hb As Integer = HeaderBandHeight()
            If hb > 0 Then
                g.FillRectangle(SystemBrushes.Control, 0, fa, ClientSize.Width, hb)
                If OptionsView.ShowDataHeaders Then DrawHeaders(g, PivotArea.DataArea, New Point(4, fa + 3), "Drop Data Items Here")
                If OptionsView.ShowColumnHeaders Then DrawHeaders(g, PivotArea.ColumnArea, New Point(CellsLeft + 4, fa + 3), "Drop Column Fields Here")
            End If
            If OptionsView.ShowRowHeaders Then
                Dim levels As List(Of Integer) = LevelHeights(False)
                Dim x As Integer = -RowAreaShift()
                Dim fields As List(Of PivotGridField) = Engine.RowFields
                For j As Integer = 0 To fields.Count - 1
                    DrawHeader(g, fields(j), New Rectangle(x + 1, CellsTop - hh - 2, levels(j) - 2, hh))
                    x += levels(j)
                Next
                If fields.Count = 0 Then g.DrawString("Drop Row Fields Here", Font, SystemBrushes.GrayText, 4, CellsTop - hh)
            End If
            Dim view As Rectangle = CellsViewport()
            Dim state As Drawing2D.GraphicsState = g.Save()
            g.SetClip(Rectangle.FromLTRB(view.Left, fa + hb, view.Right, view.Top))
            For Each c As FieldValueCell In Engine.ValueCells(True)
                DrawValueCell(g, c)
            Next
            g.Restore(state)
            state = g.Save()
            g.SetClip(Rectangle.FromLTRB(0, view.Top, If(OptionsBehavior.HorizontalScrolling = PivotGridScrolling.Control, view.Right, CellsLeft), view.Bottom))
            For Each c As FieldValueCell In Engine.ValueCells(False)
                DrawValueCell(g, c)
            Next
            g.Restore(state)
            state = g.Save()
            g.SetClip(view)
            Dim firstRow As Integer = Math.Max(0, ScrollY() \ RowHeight)
            Dim lastRow As Integer = Math.Min(Engine.RowCount - 1, (ScrollY() + view.Height) \ RowHeight)
            For x As Integer = 0 To Engine.ColumnCount - 1
                Dim left As Integer = ColumnLeft(x)
                If left > view.Right Then Exit For
                If left + ColumnWidth(x) < view.Left Then Continue For
                For y As Integer = firstRow To lastRow
                    DrawCell(g, x, y)
                Next
            Next
            g.Restore(state)
        End Sub

        Private Sub DrawHeaders(g As Graphics, area As PivotArea, origin As Point, emptyText As String)
            Dim areaFields As List(Of PivotGridField) = Fields.GetAreaFields(area)
            If areaFields.Count = 0 Then
                g.DrawString(emptyText, Font, SystemBrushes.GrayText, origin.X, origin.Y + 2)
                Return
            End If
            Dim x As Integer = origin.X
            For Each f As PivotGridField In areaFields
                Dim w As Integer = Math.Max(60, TextRenderer.MeasureText(f.HeaderText, Font).Width + 28)
                DrawHeader(g, f, New Rectangle(x, origin.Y, w, HeaderHeight))
                x += w + 4
            Next
        End Sub

        ''' <summary>A field header: its caption, a sort arrow in the row and column areas, a filter mark when it filters.</summary>
        Private Sub DrawHeader(g As Graphics, f As PivotGridField, r As Rectangle)
            m_Headers.Add(New KeyValuePair(Of Rectangle, PivotGridField)(r, f))
            Dim ap As New AppearanceObject
            Merge(ap, Appearance.FieldHeader)
            Merge(ap, f.Appearance.Header)
            Using b As New SolidBrush(If(ap.BackColor.IsEmpty, SystemColors.ControlLight, ap.BackColor))
                g.FillRectangle(b, r)
            End Using
            ControlPaint.DrawBorder3D(g, r, Border3DStyle.RaisedInner)
            Dim textRect As New Rectangle(r.X + 4, r.Y, r.Width - 24, r.Height)
            If HeaderImages IsNot Nothing AndAlso f.ImageIndex >= 0 AndAlso f.ImageIndex < HeaderImages.Images.Count Then
                Dim img As Image = HeaderImages.Images(f.ImageIndex)
                g.DrawImage(img, r.X + 3, r.Y + (r.Height - img.Height) \ 2, img.Width, img.Height)
                textRect = Rectangle.FromLTRB(r.X + img.Width + 6, r.Y, textRect.Right, r.Bottom)
            End If
            TextRenderer.DrawText(g, f.HeaderText, If(ap.Font, Font), textRect, If(ap.ForeColor.IsEmpty, SystemColors.ControlText, ap.ForeColor),
                                  TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.Left)
            Dim gx As Integer = r.Right - 16, gy As Integer = r.Y + r.Height \ 2
            If f.Area = PivotArea.RowArea OrElse f.Area = PivotArea.ColumnArea Then
                Dim up As Boolean = f.SortOrder = PivotSortOrder.Ascending
                Dim pts As Point() = If(up, {New Point(gx, gy + 3), New Point(gx + 8, gy + 3), New Point(gx + 4, gy - 3)},
                                            {New Point(gx, gy - 3), New Point(gx + 8, gy - 3), New Point(gx + 4, gy + 3)})
                g.FillPolygon(If(f.FilterValues.IsEmpty, SystemBrushes.ControlDark, Brushes.RoyalBlue), pts)
            ElseIf Not f.FilterValues.IsEmpty Then
                g.FillPolygon(Brushes.RoyalBlue, {New Point(gx, gy - 3), New Point(gx + 8, gy - 3), New Point(gx + 4, gy + 3)})
            End If
        End Sub

        Private Sub DrawValueCell(g As Graphics, c As FieldValueCell)
            Dim ap As New AppearanceObject
            Dim fieldAp As AppearanceObject = Nothing
            If c.Field IsNot Nothing AndAlso c.DataField Is Nothing Then fieldAp = If(c.ValueType = PivotGridValueType.Total, c.Field.Appearance.ValueTotal, c.Field.Appearance.Value)
            Dim gridAp As AppearanceObject = If(c.ValueType = PivotGridValueType.GrandTotal, Appearance.FieldValueGrandTotal,
                                                If(c.ValueType = PivotGridValueType.Total, Appearance.FieldValueTotal, Appearance.FieldValue))
            Merge(ap, gridAp)
            If fieldAp IsNot Nothing Then Merge(ap, fieldAp)
            If ap.Font Is Nothing Then ap.Font = Font
            Dim info As New PivotFieldsAreaCellViewInfo(c.Bounds, ap)
            Dim args As New PivotCustomDrawFieldValueEventArgs(Me, c, g, ap, info)
            RaiseEvent CustomDrawFieldValue(Me, args)
            If args.Handled Then Return
            Using b As New SolidBrush(If(ap.BackColor.IsEmpty, SystemColors.Control, ap.BackColor))
                g.FillRectangle(b, c.Bounds)
            End Using
            g.DrawRectangle(SystemPens.ControlDark, c.Bounds.X, c.Bounds.Y, c.Bounds.Width - 1, c.Bounds.Height - 1)
            Dim textRect As Rectangle = Rectangle.Inflate(c.Bounds, -3, -1)
            If c.HasButton Then
                Dim box As New Rectangle(c.Bounds.X + 3, c.Bounds.Y + 3, 9, 9)
                g.FillRectangle(SystemBrushes.Window, box)
                g.DrawRectangle(SystemPens.ControlDarkDark, box)
                g.DrawLine(SystemPens.ControlText, box.X + 2, box.Y + 4, box.X + 6, box.Y + 4)
                If c.Collapsed Then g.DrawLine(SystemPens.ControlText, box.X + 4, box.Y + 2, box.X + 4, box.Y + 6)
                textRect = Rectangle.FromLTRB(box.Right + 3, textRect.Top, textRect.Right, textRect.Bottom)
            End If
            TextRenderer.DrawText(g, c.Text, ap.Font, textRect, If(ap.ForeColor.IsEmpty, SystemColors.ControlText, ap.ForeColor),
                                  TextFormatFlags.Top Or TextFormatFlags.EndEllipsis Or TextFormatFlags.WordBreak Or AlignFlags(ap, TextFormatFlags.Left))
        End Sub

        Private Shared Sub Merge(target As AppearanceObject, source As AppearanceObject)
            If Not source.BackColor.IsEmpty Then target.BackColor = source.BackColor
            If Not source.ForeColor.IsEmpty Then target.ForeColor = source.ForeColor
            If source.Font IsNot Nothing Then target.Font = source.Font
            If source.TextOptions.HAlignment <> HorzAlignment.Default Then target.TextOptions.HAlignment = source.TextOptions.HAlignment
        End Sub

        Private Shared Function AlignFlags(ap As AppearanceObject, deflt As TextFormatFlags) As TextFormatFlags
            Select Case ap.TextOptions.HAlignment
                Case HorzAlignment.Near : Return TextFormatFlags.Left
                Case HorzAlignment.Center : Return TextFormatFlags.HorizontalCenter
                Case HorzAlignment.Far : Return TextFormatFlags.Right
            End Select
            Return deflt
        End Function

        Private Sub DrawCell(g As Graphics, x As Integer, y As Integer)
            Dim r As Rectangle = CellBounds(x, y)
            Dim rowType As PivotGridValueType = Engine.LineValueType(False, y), colType As PivotGridValueType = Engine.LineValueType(True, x)
            Dim type As PivotGridValueType = If(rowType = PivotGridValueType.GrandTotal OrElse colType = PivotGridValueType.GrandTotal, PivotGridValueType.GrandTotal,
                                                If(rowType = PivotGridValueType.Total OrElse colType = PivotGridValueType.Total, PivotGridValueType.Total, PivotGridValueType.Value))
            Dim selected As Boolean = Cells.MultiSelection.Contains(New Point(x, y))
            Dim focused As Boolean = m_Focused = New Point(x, y) AndAlso Focused
            Dim ap As New AppearanceObject
            Merge(ap, Appearance.Cell)
            If type = PivotGridValueType.Total Then Merge(ap, Appearance.TotalCell)
            If type = PivotGridValueType.GrandTotal Then Merge(ap, Appearance.GrandTotalCell)
            Dim df As PivotGridField = Engine.CellDataField(x, y)
            Dim value As Object = Engine.GetCellValue(x, y)
            For Each fc As PivotGridStyleFormatCondition In FormatConditions.Items()
                If fc.Applies(df, type, value) Then Merge(ap, fc.Appearance)
            Next
            If selected Then Merge(ap, Appearance.SelectedCell)
            If ap.Font Is Nothing Then ap.Font = Font
            If ap.BackColor.IsEmpty Then
                ap.BackColor = If(selected, SystemColors.Highlight, If(type = PivotGridValueType.Value, BackColor, Color.FromArgb(240, 240, 232)))
                If selected AndAlso ap.ForeColor.IsEmpty Then ap.ForeColor = SystemColors.HighlightText
            End If
            Dim args As New PivotCustomDrawCellEventArgs(Me, x, y, g, r, ap, selected, focused)
            RaiseEvent CustomDrawCell(Me, args)
            If Not args.Handled Then
                Using b As New SolidBrush(ap.BackColor)
                    g.FillRectangle(b, r)
                End Using
                Dim kpi As PivotKPIGraphic = If(df Is Nothing, PivotKPIGraphic.None, df.KPIGraphic)
                If kpi <> PivotKPIGraphic.None AndAlso kpi <> PivotKPIGraphic.ServerDefined AndAlso value IsNot Nothing AndAlso PivotValues.IsNumber(value) Then
                    DrawKpi(g, r, kpi, Math.Sign(Convert.ToDecimal(value)))
                Else
                    Dim flags As TextFormatFlags = AlignFlags(ap, If(value IsNot Nothing AndAlso PivotValues.IsNumber(value), TextFormatFlags.Right, TextFormatFlags.Left))
                    TextRenderer.DrawText(g, Engine.GetCellText(x, y), ap.Font, Rectangle.Inflate(r, -3, 0), If(ap.ForeColor.IsEmpty, ForeColor, ap.ForeColor),
                                          flags Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine)
                End If
            End If
            If OptionsView.ShowHorzLines Then g.DrawLine(SystemPens.ControlLight, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
            If OptionsView.ShowVertLines Then g.DrawLine(SystemPens.ControlLight, r.Right - 1, r.Top, r.Right - 1, r.Bottom - 1)
            If focused Then ControlPaint.DrawFocusRectangle(g, Rectangle.Inflate(r, -1, -1))
        End Sub

        ''' <summary>A KPI value (-1, 0, 1) as a glyph: an arrow for the arrow graphics, else a coloured disc (red, amber,
        ''' green; reversed graphics swap red and green).</summary>
        Private Shared Sub DrawKpi(g As Graphics, r As Rectangle, kpi As PivotKPIGraphic, sign As Integer)
            Dim reversed As Boolean = kpi.ToString().StartsWith("Reversed")
            Dim good As Integer = If(reversed, -sign, sign)
            Dim color As Color = If(good > 0, Color.ForestGreen, If(good < 0, Color.Firebrick, Color.Goldenrod))
            Dim s As Integer = Math.Min(r.Height - 4, 12)
            Dim cx As Integer = r.X + r.Width \ 2, cy As Integer = r.Y + r.Height \ 2
            Using b As New SolidBrush(color)
                Select Case kpi
                    Case PivotKPIGraphic.StandardArrow, PivotKPIGraphic.StatusArrow, PivotKPIGraphic.ReversedStatusArrow, PivotKPIGraphic.VarianceArrow
                        Dim pts As Point()
                        If sign > 0 Then
                            pts = {New Point(cx - s \ 2, cy + s \ 2), New Point(cx + s \ 2, cy + s \ 2), New Point(cx, cy - s \ 2)}
                        ElseIf sign < 0 Then
                            pts = {New Point(cx - s \ 2, cy - s \ 2), New Point(cx + s \ 2, cy - s \ 2), New Point(cx, cy + s \ 2)}
                        Else
                            pts = {New Point(cx - s \ 2, cy - s \ 2), New Point(cx - s \ 2, cy + s \ 2), New Point(cx + s \ 2, cy)}
                        End If
                        g.FillPolygon(b, pts)
                    Case Else
                        g.FillEllipse(b, cx - s \ 2, cy - s \ 2, s, s)
                End Select
            End Using
        End Sub
#End Region

#Region "Mouse and keys"
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Dim dx As New DXMouseEventArgs(e)
            MyBase.OnMouseDown(dx)
            If dx.Handled Then Return
            If Not Focused Then Focus()
            m_SuppressContextMenu = False
            m_DragField = Nothing
            Dim header As PivotGridField = HeaderAt(e.Location)
            Dim cell As Point = CellAt(e.Location)
            Dim value As FieldValueCell = If(cell.X < 0 AndAlso header Is Nothing, ValueCellAt(e.Location), Nothing)
            If e.Button = MouseButtons.Right Then
                If header IsNot Nothing OrElse value IsNot Nothing Then m_SuppressContextMenu = True
                Return
            End If
            If e.Button <> MouseButtons.Left Then Return
            CloseEditor()
            If header IsNot Nothing Then
                m_DragField = header
                m_DragStart = e.Location
            ElseIf cell.X >= 0 Then
                Dim wasFocused As Boolean = cell = m_Focused
                m_MouseCell = cell
                If (ModifierKeys And Keys.Control) = Keys.Control Then
                    Dim sel As New List(Of Point)(Cells.MultiSelection.SelectedCells)
                    If Not sel.Remove(cell) Then sel.Add(cell)
                    m_Focused = cell : m_Anchor = cell
                    Cells.MultiSelection.SetSelection(sel.ToArray())
                    RaiseEvent FocusedCellChanged(Me, EventArgs.Empty)
                Else
                    SetFocusedCell(cell, (ModifierKeys And Keys.Shift) = Keys.Shift)
                    m_Selecting = True
                End If
                Dim mode As EditorShowMode = OptionsBehavior.EditorShowMode
                If mode = EditorShowMode.MouseDown OrElse (mode = EditorShowMode.MouseDownFocused AndAlso wasFocused) Then ShowEditor()
            ElseIf value IsNot Nothing Then
                If value.HasButton AndAlso e.X <= value.Bounds.X + 14 AndAlso e.Y <= value.Bounds.Y + 14 Then
                    ToggleValue(value)
                Else
                    SelectLines(value)
                End If
            End If
        End Sub

        ''' <summary>Selects the cells under a field value (all its rows or columns).</summary>
        Private Sub SelectLines(v As FieldValueCell)
            Dim pts As New List(Of Point)
            Dim other As Integer = If(v.IsColumn, Engine.RowCount, Engine.ColumnCount)
            For i As Integer = v.MinIndex To v.MaxIndex
                For j As Integer = 0 To other - 1
                    pts.Add(If(v.IsColumn, New Point(i, j), New Point(j, i)))
                Next
            Next
            If pts.Count = 0 Then Return
            m_Focused = pts(0) : m_Anchor = pts(0)
            Cells.MultiSelection.SetSelection(pts.ToArray())
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If m_Selecting AndAlso e.Button = MouseButtons.Left Then
                Dim cell As Point = CellAt(e.Location)
                If cell.X >= 0 AndAlso cell <> m_Focused Then SetFocusedCell(cell, True)
            End If
            Cursor = If(m_DragField IsNot Nothing AndAlso Math.Abs(e.X - m_DragStart.X) + Math.Abs(e.Y - m_DragStart.Y) > 6, Cursors.Hand, Cursors.Default)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            m_Selecting = False
            If e.Button = MouseButtons.Right Then
                ShowPopupMenu(e.Location)
                Return
            End If
            If e.Button <> MouseButtons.Left Then Return
            If m_DragField IsNot Nothing Then
                Dim f As PivotGridField = m_DragField
                m_DragField = Nothing
                Cursor = Cursors.Default
                If Math.Abs(e.X - m_DragStart.X) + Math.Abs(e.Y - m_DragStart.Y) > 6 Then
                    DropField(f, e.Location)
                ElseIf e.X >= HeaderRect(f).Right - 20 Then
                    ShowFilterPopup(f)
                ElseIf (f.Area = PivotArea.RowArea OrElse f.Area = PivotArea.ColumnArea) AndAlso f.Options.AllowSort <> DefaultBoolean.False Then
                    f.SortOrder = If(f.SortOrder = PivotSortOrder.Ascending, PivotSortOrder.Descending, PivotSortOrder.Ascending)
                End If
                Return
            End If
            Dim cell As Point = CellAt(e.Location)
            If cell.X >= 0 AndAlso cell = m_MouseCell Then
                RaiseEvent CellClick(Me, New PivotCellEventArgs(Me, cell.X, cell.Y))
                Dim mode As EditorShowMode = OptionsBehavior.EditorShowMode
                If mode = EditorShowMode.Click OrElse mode = EditorShowMode.Default Then
                    If cell = m_Focused AndAlso m_Editor Is Nothing AndAlso m_LastClickCell = cell Then ShowEditor()
                End If
                m_LastClickCell = cell
            End If
            m_MouseCell = New Point(-1, -1)
        End Sub
        Private m_LastClickCell As Point = New Point(-1, -1)

        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            MyBase.OnDoubleClick(e)
            Dim cell As Point = CellAt(PointToClient(MousePosition))
            If cell.X >= 0 Then RaiseEvent CellDoubleClick(Me, New PivotCellEventArgs(Me, cell.X, cell.Y))
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If m_VScroll.Visible Then
                m_VScroll.Value = Math.Max(0, Math.Min(m_VScroll.Maximum - m_VScroll.LargeChange + 1, m_VScroll.Value - Math.Sign(e.Delta) * RowHeight * 3))
            End If
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Left, Keys.Right, Keys.Up, Keys.Down, Keys.Tab, Keys.Enter, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled Then Return
            If e.Control AndAlso e.KeyCode = Keys.C Then
                Cells.CopySelectionToClipboard()
                e.Handled = True
            ElseIf e.KeyCode = Keys.F2 OrElse e.KeyCode = Keys.Enter Then
                ShowEditor()
            Else
                m_Data.ViewInfo.KeyDown(e)
            End If
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub WndProc(ByRef m As Message)
            Const WM_CONTEXTMENU As Integer = &H7B
            If m.Msg = WM_CONTEXTMENU AndAlso m_SuppressContextMenu Then
                m_SuppressContextMenu = False
                Return
            End If
            MyBase.WndProc(m)
        End Sub

        Private Function HeaderRect(f As PivotGridField) As Rectangle
            For Each kv As KeyValuePair(Of Rectangle, PivotGridField) In m_Headers
                If kv.Value Is f Then Return kv.Key
            Next
            Return Rectangle.Empty
        End Function

        ''' <summary>Moves a dragged header to the area it was dropped on, before the header it was dropped on.</summary>
        Private Sub DropField(f As PivotGridField, pt As Point)
            If Not OptionsCustomization.AllowDrag OrElse f.Options.AllowDrag = DefaultBoolean.False Then Return
            Dim fa As Integer = FilterAreaHeight(), hb As Integer = HeaderBandHeight()
            Dim area As PivotArea
            If pt.Y < fa Then
                area = PivotArea.FilterArea
            ElseIf pt.Y < fa + hb Then
                area = If(pt.X < CellsLeft, PivotArea.DataArea, PivotArea.ColumnArea)
            ElseIf pt.X < CellsLeft Then
                area = PivotArea.RowArea
            Else
                Return
            End If
            Dim target As PivotGridField = HeaderAt(pt)
            Dim index As Integer = If(target IsNot Nothing AndAlso target.Area = area, target.AreaIndex, Fields.GetAreaFields(area).Count)
            BeginUpdate()
            f.Area = area
            f.Visible = True
            f.AreaIndex = index
            EndUpdate()
        End Sub

        ''' <summary>The field's values with check boxes; the unchecked ones are filtered out.</summary>
        Private Sub ShowFilterPopup(f As PivotGridField)
            If f.Options.AllowFilter = DefaultBoolean.False Then Return
            Dim values As New List(Of Object)
            Dim hasBlank As Boolean
            For i As Integer = 0 To Engine.ListCount - 1
                Dim v As Object = Engine.GroupedValue(i, f)
                If v Is Nothing Then
                    hasBlank = True
                ElseIf Not values.Exists(Function(x) PivotValues.AreEqual(x, v)) Then
                    values.Add(v)
                End If
            Next
            values.Sort(AddressOf PivotValues.Compare)
            Using dlg As New Form With {.Text = f.HeaderText, .Size = New Size(260, 360), .FormBorderStyle = FormBorderStyle.SizableToolWindow,
                                        .StartPosition = FormStartPosition.Manual, .Location = MousePosition}
                Dim list As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True}
                For Each v As Object In values
                    list.Items.Add(New FilterItem(v, PivotEngine.FormatFieldValue(f, v)), f.FilterValues.Passes(v))
                Next
                If hasBlank Then list.Items.Add(New FilterItem(Nothing, "(Blank)"), f.FilterValues.ShowBlanks)
                Dim ok As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
                dlg.Controls.Add(list)
                dlg.Controls.Add(ok)
                dlg.AcceptButton = ok
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
                Dim excluded As New List(Of Object)
                Dim blanks As Boolean = True
                For i As Integer = 0 To list.Items.Count - 1
                    Dim item As FilterItem = DirectCast(list.Items(i), FilterItem)
                    If list.GetItemChecked(i) Then Continue For
                    If item.Value Is Nothing Then blanks = False Else excluded.Add(item.Value)
                Next
                f.FilterValues.SetValues(excluded.ToArray(), PivotFilterType.Excluded, blanks)
            End Using
        End Sub

        Private NotInheritable Class FilterItem
            Friend ReadOnly Value As Object
            Private ReadOnly m_Text As String
            Friend Sub New(value As Object, text As String)
                Me.Value = value
                m_Text = text
            End Sub
            Public Overrides Function ToString() As String
                Return m_Text
            End Function
        End Class

        ''' <summary>Raises ShowMenu for a header or field value with the grid's own items (the handler may add, remove or
        ''' clear them) and shows what is left.</summary>
        Private Sub ShowPopupMenu(pt As Point)
            Dim hit As PivotGridHitInfo = CalcHitInfo(pt)
            Dim menu As New DXPopupMenu
            Dim type As PivotGridMenuType
            Dim field As PivotGridField
            If hit.HeaderField IsNot Nothing Then
                type = PivotGridMenuType.Header
                field = hit.HeaderField
                menu.Items.Add(New DXMenuItem("Refresh Data", Sub() RefreshData()))
                If OptionsCustomization.AllowHideFields = AllowHideFieldsType.Always Then
                    menu.Items.Add(New DXMenuItem("Hide", Sub() field.Visible = False))
                End If
                menu.Items.Add(New DXMenuItem("Show Field List", Sub() FieldsCustomization()))
            ElseIf hit.ValueInfo IsNot Nothing Then
                type = PivotGridMenuType.FieldValue
                field = hit.ValueInfo.Field
                Dim v As FieldValueCell = hit.ValueInfo.Cell
                If v.HasButton Then menu.Items.Add(New DXMenuItem(If(v.Collapsed, "Expand", "Collapse"), Sub() ToggleValue(v)))
                If field IsNot Nothing AndAlso field.Area <> PivotArea.DataArea Then
                    menu.Items.Add(New DXMenuItem("Expand All", Sub() field.ExpandAll()))
                    menu.Items.Add(New DXMenuItem("Collapse All", Sub() field.CollapseAll()))
                End If
            Else
                Return
            End If
            RaiseEvent ShowMenu(Me, New PivotGridMenuEventArgs(type, menu, field, hit))
            menu.Show(Me, pt)
        End Sub
#End Region

#Region "Editing"
        Private Function CanEdit(p As Point) As Boolean
            Dim df As PivotGridField = Engine.CellDataField(p.X, p.Y)
            Return OptionsCustomization.AllowEdit AndAlso df IsNot Nothing AndAlso df.Options.AllowEdit AndAlso df.FieldEdit IsNot Nothing
        End Function

        ''' <summary>Opens a text editor over the focused cell when its data field can be edited.</summary>
        Public Sub ShowEditor()
            If m_Editor IsNot Nothing OrElse Not Engine.IsCell(m_Focused.X, m_Focused.Y) OrElse Not CanEdit(m_Focused) Then Return
            m_EditCell = m_Focused
            UpdateGeometry()
            Dim v As Object = Engine.GetCellValue(m_EditCell.X, m_EditCell.Y)
            m_EditText = If(v Is Nothing, "", Convert.ToString(v, CultureInfo.CurrentCulture))
            m_Editor = New DevExpress.XtraEditors.TextEdit With {.Bounds = CellBounds(m_EditCell.X, m_EditCell.Y), .Text = m_EditText, .BorderStyle = BorderStyle.FixedSingle}
            AddHandler m_Editor.KeyDown, AddressOf Editor_KeyDown
            AddHandler m_Editor.LostFocus, Sub() CloseEditor()
            Controls.Add(m_Editor)
            m_Editor.Focus()
            m_Editor.SelectAll()
        End Sub

        Private Sub Editor_KeyDown(sender As Object, e As KeyEventArgs)
            If e.KeyCode = Keys.Enter Then
                CloseEditor()
                Focus()
                e.Handled = True
            ElseIf e.KeyCode = Keys.Escape Then
                m_EditText = m_Editor.Text
                CloseEditor()
                Focus()
                e.Handled = True
            End If
        End Sub

        ''' <summary>Hands a changed editor value to the EditValueChanged handlers (which write it to the data).</summary>
        Public Sub PostEditor()
            If m_Editor Is Nothing OrElse m_Editor.Text = m_EditText Then Return
            m_EditText = m_Editor.Text
            RaiseEvent EditValueChanged(Me, New EditValueChangedEventArgs(Me, m_EditCell.X, m_EditCell.Y, m_Editor))
        End Sub

        ''' <summary>Posts the editor's value and removes the editor.</summary>
        Public Sub CloseEditor()
            If m_Editor Is Nothing Then Return
            Dim ed As DevExpress.XtraEditors.TextEdit = m_Editor
            PostEditor()
            m_Editor = Nothing
            Dim hadFocus As Boolean = ed.Focused
            Controls.Remove(ed)
            If hadFocus Then Focus()
            If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf ed.Dispose)) Else ed.Dispose()
            Invalidate()
        End Sub
#End Region

#Region "Customization form, best fit"
        ''' <summary>Opens the field list: the hidden fields and the four areas, between which fields can be moved.</summary>
        Public Sub FieldsCustomization()
            If CustomizationForm Is Nothing Then
                m_CustomizationForm = New Customization.CustomizationForm(Me)
                Dim owner As Form = FindForm()
                If owner IsNot Nothing Then m_CustomizationForm.Owner = owner
                m_CustomizationForm.Show()
            End If
            m_CustomizationForm.Activate()
        End Sub

        ''' <summary>Widens each data field and row field to its longest text.</summary>
        Public Sub BestFit()
            Dim widths As New Dictionary(Of PivotGridField, Integer)
            Dim fit As Action(Of PivotGridField, String) = Sub(f, s)
                                                                If f Is Nothing Then Return
                                                                Dim w As Integer = TextRenderer.MeasureText(s, Font).Width + 12
                                                                Dim cur As Integer = 0
                                                                widths.TryGetValue(f, cur)
                                                                widths(f) = Math.Max(cur, w)
                                                            End Sub
            For x As Integer = 0 To Engine.ColumnCount - 1
                For y As Integer = 0 To Engine.RowCount - 1
                    fit(Engine.CellDataField(x, y), Engine.GetCellText(x, y))
                Next
            Next
            For Each c As FieldValueCell In Engine.ValueCells(True)
                If c.MinIndex = c.MaxIndex Then fit(Engine.CellDataField(c.MinIndex, 0), c.Text)
            Next
            For Each c As FieldValueCell In Engine.ValueCells(False)
                If c.StartLevel = c.EndLevel AndAlso c.StartLevel < Engine.RowFields.Count Then fit(Engine.RowFields(c.StartLevel), c.Text & "    ")
            Next
            For Each kv As KeyValuePair(Of PivotGridField, Integer) In widths
                kv.Key.Width = kv.Value
            Next
        End Sub
#End Region

#Region "Export and chart data"
        ''' <summary>What the grid shows as a table: the row fields' columns, then a column a data column named by its
        ''' column values; a row a data row.</summary>
        Private Function ExportTableData() As DataTable
            Dim t As New DataTable("Pivot")
            Dim rowLevels As Integer = Engine.LevelCount(False)
            For j As Integer = 0 To rowLevels - 1
                Dim name As String = If(j < Engine.RowFields.Count, Engine.RowFields(j).HeaderText, " ")
                While t.Columns.Contains(name)
                    name &= " "
                End While
                t.Columns.Add(name, GetType(String))
            Next
            For x As Integer = 0 To Engine.ColumnCount - 1
                Dim name As String = LineText(True, x)
                If name = "" Then name = " "
                While t.Columns.Contains(name)
                    name &= " "
                End While
                t.Columns.Add(name, GetType(String))
            Next
            For y As Integer = 0 To Engine.RowCount - 1
                Dim row As DataRow = t.NewRow()
                For Each c As FieldValueCell In Engine.ValueCells(False)
                    If c.MinIndex <= y AndAlso y <= c.MaxIndex Then row(c.StartLevel) = c.Text
                Next
                For x As Integer = 0 To Engine.ColumnCount - 1
                    row(rowLevels + x) = Engine.GetCellText(x, y)
                Next
                t.Rows.Add(row)
            Next
            Return t
        End Function

        ''' <summary>Exports through a grid control holding ExportTableData (its writers make the files).</summary>
        Private Sub ExportThroughGrid(export As Action(Of DevExpress.XtraGrid.GridControl))
            Using g As New DevExpress.XtraGrid.GridControl
                g.BindingContext = New BindingContext
                g.DataSource = ExportTableData()
                export(g)
            End Using
        End Sub

        Public Sub ExportToXls(fileName As String, options As DevExpress.XtraPrinting.XlsExportOptions)
            ExportThroughGrid(Sub(g) g.ExportToXls(fileName, options))
        End Sub

        Public Sub ExportToXlsx(fileName As String, options As DevExpress.XtraPrinting.XlsxExportOptions)
            ExportThroughGrid(Sub(g) g.ExportToXlsx(fileName, options))
        End Sub

        Public Sub ExportToPdf(fileName As String)
            ExportThroughGrid(Sub(g) g.ExportToPdf(fileName))
        End Sub

        Public Sub ExportToHtml(fileName As String)
            ExportThroughGrid(Sub(g) g.ExportToHtml(fileName))
        End Sub

        Private ReadOnly Property ContainsListCollection As Boolean Implements IListSource.ContainsListCollection
            Get
                Return False
            End Get
        End Property

        ''' <summary>The cells a chart bound to the grid draws: the selected cells (all value cells when at most one is
        ''' selected), each as a point of the series named by its column values at the argument named by its row values.</summary>
        Private Function GetList() As IList Implements IListSource.GetList
            Dim t As New DataTable("PivotChartData")
            t.Columns.Add("Series", GetType(String))
            t.Columns.Add("Arguments", GetType(String))
            t.Columns.Add("Values", GetType(Double))
            Dim pts As New List(Of Point)(Cells.MultiSelection.SelectedCells)
            If pts.Count <= 1 Then
                pts.Clear()
                For y As Integer = 0 To Engine.RowCount - 1
                    For x As Integer = 0 To Engine.ColumnCount - 1
                        If Engine.LineValueType(False, y) = PivotGridValueType.Value AndAlso Engine.LineValueType(True, x) = PivotGridValueType.Value Then pts.Add(New Point(x, y))
                    Next
                Next
            End If
            For Each p As Point In pts
                Dim v As Object = Engine.GetCellValue(p.X, p.Y)
                If v Is Nothing OrElse Not PivotValues.IsNumber(v) Then Continue For
                t.Rows.Add(LineText(True, p.X), LineText(False, p.Y), Convert.ToDouble(v))
            Next
            Return t.DefaultView
        End Function
#End Region
    End Class
End Namespace

Namespace DevExpress.XtraPivotGrid.Customization
    ''' <summary>The field list: the hidden fields and the filter, column, row and data areas; a field is moved by choosing
    ''' it and the area to move it to (with DeferredUpdates the moves wait for Update).</summary>
    Public Class CustomizationForm
        Inherits Form
        Private ReadOnly m_Grid As PivotGridControl
        Private ReadOnly m_Lists As New Dictionary(Of String, ListBox)
        Private ReadOnly m_Pending As New List(Of KeyValuePair(Of PivotGridField, String))
        Private ReadOnly m_Table As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2}
        Private ReadOnly m_Defer As New CheckBox With {.Text = "Defer Layout Update", .AutoSize = True}
        Private m_FormLayout As CustomizationFormLayout = CustomizationFormLayout.StackedDefault

        Friend Sub New(grid As PivotGridControl)
            m_Grid = grid
            Text = "PivotGrid Field List"
            FormBorderStyle = FormBorderStyle.SizableToolWindow
            ShowInTaskbar = False
            Size = New Size(400, 460)
            For Each name As String In {"Hidden", "Filter", "Column", "Row", "Data"}
                Dim l As New ListBox With {.Dock = DockStyle.Fill, .Tag = name}
                AddHandler l.DoubleClick, AddressOf List_DoubleClick
                m_Lists(name) = l
            Next
            Dim bottom As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True}
            Dim update As New Button With {.Text = "Update", .AutoSize = True}
            AddHandler update.Click, Sub() ApplyPending()
            m_Defer.Checked = grid.OptionsCustomization.DeferredUpdates
            bottom.Controls.Add(m_Defer)
            bottom.Controls.Add(update)
            Controls.Add(m_Table)
            Controls.Add(bottom)
            Arrange()
            Fill()
        End Sub

        Public Property FormLayout As CustomizationFormLayout
            Get
                Return m_FormLayout
            End Get
            Set(value As CustomizationFormLayout)
                m_FormLayout = value
                Arrange()
            End Set
        End Property

        ''' <summary>StackedDefault: the hidden fields on top, the areas two by two below; BottomPanelOnly2by2: the areas only.</summary>
        Private Sub Arrange()
            m_Table.SuspendLayout()
            m_Table.Controls.Clear()
            m_Table.RowStyles.Clear()
            Dim names As String() = If(m_FormLayout = CustomizationFormLayout.StackedDefault, {"Hidden", "Filter", "Column", "Row", "Data"}, {"Filter", "Column", "Row", "Data"})
            Dim r As Integer = 0, c As Integer = 0
            For Each name As String In names
                Dim box As New GroupBox With {.Text = name & If(name = "Hidden", " Fields", " Area"), .Dock = DockStyle.Fill}
                box.Controls.Add(m_Lists(name))
                If name = "Hidden" Then
                    m_Table.Controls.Add(box, 0, r)
                    m_Table.SetColumnSpan(box, 2)
                    r += 1
                Else
                    m_Table.Controls.Add(box, c, r)
                    c += 1
                    If c = 2 Then c = 0 : r += 1
                End If
            Next
            m_Table.RowCount = r
            m_Table.ColumnStyles.Clear()
            m_Table.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
            m_Table.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
            For i As Integer = 0 To r - 1
                m_Table.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F / r))
            Next
            m_Table.ResumeLayout()
        End Sub

        Private Sub Fill()
            For Each l As ListBox In m_Lists.Values
                l.Items.Clear()
            Next
            For Each area As PivotArea In {PivotArea.FilterArea, PivotArea.ColumnArea, PivotArea.RowArea, PivotArea.DataArea}
                For Each f As PivotGridField In m_Grid.Fields.GetAreaFields(area)
                    m_Lists(area.ToString().Replace("Area", "")).Items.Add(f)
                Next
            Next
            For Each f As PivotGridField In m_Grid.Fields
                If Not f.Visible Then m_Lists("Hidden").Items.Add(f)
            Next
        End Sub

        ''' <summary>A double click moves the field on: to the next list (hidden, filter, column, row, data, hidden).</summary>
        Private Sub List_DoubleClick(sender As Object, e As EventArgs)
            Dim l As ListBox = DirectCast(sender, ListBox)
            Dim f As PivotGridField = TryCast(l.SelectedItem, PivotGridField)
            If f Is Nothing Then Return
            Dim order As String() = {"Hidden", "Filter", "Column", "Row", "Data"}
            Dim target As String = order((Array.IndexOf(order, CStr(l.Tag)) + 1) Mod order.Length)
            If target = "Hidden" AndAlso m_Grid.OptionsCustomization.AllowHideFields = AllowHideFieldsType.Never Then target = "Filter"
            l.Items.Remove(f)
            m_Lists(target).Items.Add(f)
            m_Pending.Add(New KeyValuePair(Of PivotGridField, String)(f, target))
            If Not m_Defer.Checked Then ApplyPending()
        End Sub

        Private Sub ApplyPending()
            m_Grid.BeginUpdate()
            For Each kv As KeyValuePair(Of PivotGridField, String) In m_Pending
                If kv.Value = "Hidden" Then
                    kv.Key.Visible = False
                Else
                    kv.Key.Area = DirectCast([Enum].Parse(GetType(PivotArea), kv.Value & "Area"), PivotArea)
                    kv.Key.Visible = True
                End If
            Next
            m_Pending.Clear()
            m_Grid.EndUpdate()
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraPivotGrid
    ''' <summary>One value of a row or column field under its parent value; the root holds every row.</summary>
    Friend NotInheritable Class PivotNode
        Friend ReadOnly Field As PivotGridField
        Friend ReadOnly Level As Integer
        Friend ReadOnly Value As Object
        Friend ReadOnly Parent As PivotNode
        Friend Children As New List(Of PivotNode)
        Friend Rows As New List(Of Integer)
        Friend ChildMap As Dictionary(Of Object, PivotNode)
        Friend Id As Integer
        Friend IsOthers As Boolean
        Friend Collapsed As Boolean

        Friend Sub New(field As PivotGridField, level As Integer, value As Object, parent As PivotNode)
            Me.Field = field : Me.Level = level : Me.Value = value : Me.Parent = parent
        End Sub

        Friend Function AncestorAt(level As Integer) As PivotNode
            Dim n As PivotNode = Me
            While n IsNot Nothing AndAlso n.Level > level
                n = n.Parent
            End While
            Return n
        End Function

        ''' <summary>The node's values from the outermost level, as text that survives a save.</summary>
        Friend Function Key() As String
            Dim parts As New List(Of String)
            Dim n As PivotNode = Me
            While n IsNot Nothing AndAlso n.Level >= 0
                parts.Insert(0, PivotEngine.ValueToText(n.Value))
                n = n.Parent
            End While
            Return String.Join(ChrW(31), parts)
        End Function
    End Class

    ''' <summary>A row or column of the grid: a value, a group's total or the grand total, for one data field when the
    ''' data fields are laid out in this area.</summary>
    Friend NotInheritable Class PivotLine
        Friend ReadOnly Node As PivotNode
        Friend ReadOnly ValueType As PivotGridValueType
        Friend ReadOnly DataField As PivotGridField
        Friend Sub New(node As PivotNode, valueType As PivotGridValueType, dataField As PivotGridField)
            Me.Node = node : Me.ValueType = valueType : Me.DataField = dataField
        End Sub
    End Class

    ''' <summary>The running summary of one data field over a set of rows.</summary>
    Friend NotInheritable Class PivotAccumulator
        Private m_Count As Integer
        Private m_Sum As Decimal
        Private m_SumD As Double
        Private m_SumSq As Double
        Private m_Min As Object
        Private m_Max As Object

        Friend Sub Add(v As Object)
            v = PivotValues.Normalize(v)
            If v Is Nothing Then Return
            m_Count += 1
            If m_Min Is Nothing OrElse PivotValues.Compare(v, m_Min) < 0 Then m_Min = v
            If m_Max Is Nothing OrElse PivotValues.Compare(v, m_Max) > 0 Then m_Max = v
            Dim x As Double
            If PivotValues.IsNumber(v) Then
                x = Convert.ToDouble(v)
            ElseIf Not Double.TryParse(v.ToString(), x) Then
                Return
            End If
            m_SumD += x
            m_SumSq += x * x
            If m_Exact Then
                Try
                    m_Sum += If(PivotValues.IsNumber(v), Convert.ToDecimal(v), Decimal.Parse(v.ToString()))
                Catch ex As Exception When TypeOf ex Is OverflowException OrElse TypeOf ex Is FormatException
                    m_Exact = False
                End Try
            End If
        End Sub
        ''' <summary>False once a value (or the sum) left Decimal's range: Sum and Average then come from the Double sum.</summary>
        Private m_Exact As Boolean = True

        Friend Function Result(t As PivotSummaryType) As Object
            If m_Count = 0 Then Return Nothing
            Select Case t
                Case PivotSummaryType.Count : Return m_Count
                Case PivotSummaryType.Sum : Return If(m_Exact, CObj(m_Sum), m_SumD)
                Case PivotSummaryType.Min : Return m_Min
                Case PivotSummaryType.Max : Return m_Max
                Case PivotSummaryType.Average : Return If(m_Exact, CObj(m_Sum / m_Count), m_SumD / m_Count)
                Case PivotSummaryType.Var, PivotSummaryType.StdDev
                    If m_Count < 2 Then Return Nothing
                    Dim var As Double = Math.Max(0, (m_SumSq - m_SumD * m_SumD / m_Count) / (m_Count - 1))
                    Return If(t = PivotSummaryType.Var, var, Math.Sqrt(var))
                Case PivotSummaryType.Varp, PivotSummaryType.StdDevp
                    Dim var As Double = Math.Max(0, (m_SumSq - m_SumD * m_SumD / m_Count) / m_Count)
                    Return If(t = PivotSummaryType.Varp, var, Math.Sqrt(var))
            End Select
            Return Nothing
        End Function
    End Class

    Friend NotInheritable Class PivotEngine
        Private ReadOnly m_Grid As PivotGridControl
        Private m_Valid As Boolean
        Private m_Building As Boolean
        Private m_Items As Object() = New Object() {}
        Private m_Props As PropertyDescriptorCollection
        Private ReadOnly m_Values As New Dictionary(Of PivotGridField, Object())
        Private m_RowFields As New List(Of PivotGridField)
        Private m_ColFields As New List(Of PivotGridField)
        Private m_DataFields As New List(Of PivotGridField)
        Private m_RowRoot As PivotNode
        Private m_ColRoot As PivotNode
        Private m_RowLeaf As PivotNode()
        Private m_ColLeaf As PivotNode()
        Private m_RowLines As New List(Of PivotLine)
        Private m_ColLines As New List(Of PivotLine)
        Private m_RowCells As New List(Of FieldValueCell)
        Private m_ColCells As New List(Of FieldValueCell)
        Private m_DataInColumns As Boolean
        Private ReadOnly m_Acc As New Dictionary(Of Long, PivotAccumulator)
        Private ReadOnly m_CellCache As New Dictionary(Of Long, Object)
        Private ReadOnly m_Removed As New Dictionary(Of Boolean, HashSet(Of Integer))
        Private m_ColNodeCount As Integer

        Friend Sub New(grid As PivotGridControl)
            m_Grid = grid
        End Sub

        ''' <summary>Marks the result stale; the next read builds it again from the data source.</summary>
        Friend Sub Invalidate()
            If m_Building Then Return
            m_Valid = False
        End Sub

        ''' <summary>Drops what was read from the data source (it is read again at the next build).</summary>
        Friend Sub ResetSource()
            m_Props = Nothing
            m_Values.Clear()
        End Sub

        Friend Sub Ensure()
            If Not m_Valid AndAlso Not m_Building Then Build()
        End Sub

#Region "Source values"
        ''' <summary>Takes the data source's rows as they are now (a DataRowView as its DataRow, which stays the same row
        ''' when the view changes).</summary>
        Private Sub ReadSource()
            m_Values.Clear()
            Dim src As Object = m_Grid.DataSource
            Dim list As IList = If(src Is Nothing, Nothing, TryCast(ListBindingHelper.GetList(src), IList))
            If list Is Nothing Then list = New ArrayList
            m_Props = ListBindingHelper.GetListItemProperties(list)
            ReDim m_Items(list.Count - 1)
            For i As Integer = 0 To list.Count - 1
                Dim rv As DataRowView = TryCast(list(i), DataRowView)
                m_Items(i) = If(rv Is Nothing, list(i), rv.Row)
            Next
        End Sub

        Private Sub EnsureSource()
            If m_Props Is Nothing Then ReadSource()
        End Sub

        Friend ReadOnly Property ListCount As Integer
            Get
                EnsureSource()
                Return m_Items.Length
            End Get
        End Property

        Friend Function ListItem(row As Integer) As Object
            EnsureSource()
            Return If(row >= 0 AndAlso row < m_Items.Length, m_Items(row), Nothing)
        End Function

        Friend Function PropertyType(name As String) As Type
            EnsureSource()
            Dim pd As PropertyDescriptor = m_Props.Find(name, True)
            If pd Is Nothing Then Return Nothing
            Return If(Nullable.GetUnderlyingType(pd.PropertyType), pd.PropertyType)
        End Function

        ''' <summary>A column's value in a data source row.</summary>
        Friend Function GetListValue(row As Integer, name As String) As Object
            Return GetItemValue(ListItem(row), name)
        End Function

        Friend Function GetItemValue(item As Object, name As String) As Object
            If item Is Nothing Then Return Nothing
            Dim dr As DataRow = TryCast(item, DataRow)
            If dr IsNot Nothing Then
                If dr.RowState = DataRowState.Deleted OrElse dr.RowState = DataRowState.Detached Then Return Nothing
                Dim i As Integer = dr.Table.Columns.IndexOf(name)
                Return If(i < 0, Nothing, dr(i))
            End If
            EnsureSource()
            Dim pd As PropertyDescriptor = m_Props.Find(name, True)
            Return If(pd Is Nothing, Nothing, pd.GetValue(item))
        End Function

        ''' <summary>Writes a column's value in a data source row; the grid computes again at its next read.</summary>
        Friend Sub SetItemValue(item As Object, name As String, value As Object)
            Dim dr As DataRow = TryCast(item, DataRow)
            If dr IsNot Nothing Then
                dr(name) = If(value, DBNull.Value)
            Else
                EnsureSource()
                Dim pd As PropertyDescriptor = m_Props.Find(name, True)
                If pd Is Nothing Then Throw New ArgumentException("The data source has no column " & name & ".")
                pd.SetValue(item, value)
            End If
            m_Values.Clear()
            m_Grid.LayoutChanged()
        End Sub

        ''' <summary>A field's value in a data source row: the column's, or for an unbound field the CustomUnboundFieldData
        ''' event's.</summary>
        Friend Function GetFieldValue(row As Integer, field As PivotGridField) As Object
            EnsureSource()
            Dim vals As Object() = Nothing
            If Not m_Values.TryGetValue(field, vals) Then
                Dim unbound As Boolean = field.UnboundType <> DevExpress.Data.UnboundColumnType.Bound
                If unbound AndAlso field.UnboundExpression <> "" Then
                    vals = EvaluateExpression(field.UnboundExpression)
                Else
                    ReDim vals(m_Items.Length - 1)
                    For i As Integer = 0 To vals.Length - 1
                        If unbound Then
                            Dim e As New CustomFieldDataEventArgs(m_Grid, field, i)
                            m_Grid.RaiseCustomUnboundFieldData(e)
                            vals(i) = PivotValues.Normalize(e.Value)
                        Else
                            vals(i) = PivotValues.Normalize(GetItemValue(m_Items(i), field.FieldName))
                        End If
                    Next
                End If
                m_Values(field) = vals
            End If
            If row < 0 OrElse row >= vals.Length Then Return Nothing
            Return vals(row)
        End Function

        ''' <summary>An expression's value in every row: the rows' columns copied into a table with the expression as a
        ''' computed column (System.Data's expression syntax).</summary>
        Private Function EvaluateExpression(expression As String) As Object()
            Dim t As New DataTable With {.Locale = CultureInfo.InvariantCulture}
            Dim names As New List(Of String)
            For Each pd As PropertyDescriptor In m_Props
                Dim type As Type = If(Nullable.GetUnderlyingType(pd.PropertyType), pd.PropertyType)
                If Not t.Columns.Contains(pd.Name) AndAlso (type.IsPrimitive OrElse type Is GetType(Decimal) OrElse type Is GetType(String) OrElse type Is GetType(DateTime)) Then
                    t.Columns.Add(pd.Name, type)
                    names.Add(pd.Name)
                End If
            Next
            For Each item As Object In m_Items
                Dim r As DataRow = t.NewRow()
                For Each name As String In names
                    r(name) = If(GetItemValue(item, name), DBNull.Value)
                Next
                t.Rows.Add(r)
            Next
            Dim vals(m_Items.Length - 1) As Object
            Try
                Dim c As DataColumn = t.Columns.Add("pivot$expression", GetType(Object), expression)
                For i As Integer = 0 To vals.Length - 1
                    vals(i) = PivotValues.Normalize(t.Rows(i)(c))
                Next
            Catch ex As Exception When TypeOf ex Is EvaluateException OrElse TypeOf ex Is SyntaxErrorException
            End Try
            Return vals
        End Function

        ''' <summary>The value a row or column field groups a row under: its value, or a part of a date.</summary>
        Friend Function GroupedValue(row As Integer, field As PivotGridField) As Object
            Return GroupValue(GetFieldValue(row, field), field.GroupInterval)
        End Function

        Friend Shared Function GroupValue(v As Object, interval As PivotGroupInterval) As Object
            If v Is Nothing OrElse interval = PivotGroupInterval.Default OrElse Not TypeOf v Is DateTime Then Return v
            Dim d As DateTime = DirectCast(v, DateTime)
            Dim cal As Calendar = CultureInfo.CurrentCulture.Calendar
            Select Case interval
                Case PivotGroupInterval.Date : Return d.Date
                Case PivotGroupInterval.DateDay : Return d.Day
                Case PivotGroupInterval.DateDayOfWeek : Return d.DayOfWeek
                Case PivotGroupInterval.DateDayOfYear : Return d.DayOfYear
                Case PivotGroupInterval.DateWeekOfMonth : Return (d.Day + CInt(New DateTime(d.Year, d.Month, 1).DayOfWeek) - 1) \ 7 + 1
                Case PivotGroupInterval.DateWeekOfYear
                    Return cal.GetWeekOfYear(d, CultureInfo.CurrentCulture.DateTimeFormat.CalendarWeekRule, CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek)
                Case PivotGroupInterval.DateMonth : Return d.Month
                Case PivotGroupInterval.DateQuarter : Return (d.Month - 1) \ 3 + 1
                Case PivotGroupInterval.DateYear : Return d.Year
                Case PivotGroupInterval.Hour : Return d.Hour
                Case PivotGroupInterval.DayAge : Return CInt(Math.Floor((DateTime.Today - d.Date).TotalDays))
                Case PivotGroupInterval.WeekAge : Return CInt(Math.Floor((DateTime.Today - d.Date).TotalDays / 7))
                Case PivotGroupInterval.MonthAge : Return (DateTime.Today.Year - d.Year) * 12 + DateTime.Today.Month - d.Month
                Case PivotGroupInterval.YearAge : Return DateTime.Today.Year - d.Year
            End Select
            Return v
        End Function

        Friend Shared Function ValueToText(v As Object) As String
            If v Is Nothing Then Return ChrW(0)
            Return v.GetType().FullName & ":" & Convert.ToString(v, CultureInfo.InvariantCulture)
        End Function

        Friend Shared Function TextToValue(s As String) As Object
            If s = ChrW(0) OrElse s Is Nothing Then Return Nothing
            Dim i As Integer = s.IndexOf(":"c)
            Dim t As Type = Type.GetType(s.Substring(0, i))
            Dim text As String = s.Substring(i + 1)
            If t Is Nothing Then Return text
            If t.IsEnum Then Return [Enum].Parse(t, text)
            Return Convert.ChangeType(text, t, CultureInfo.InvariantCulture)
        End Function
#End Region

#Region "Build"
        Private Sub Build()
            m_Building = True
            Try
                ReadSource()
                m_RowFields = m_Grid.Fields.GetAreaFields(PivotArea.RowArea)
                m_ColFields = m_Grid.Fields.GetAreaFields(PivotArea.ColumnArea)
                m_DataFields = m_Grid.Fields.GetAreaFields(PivotArea.DataArea)
                m_DataInColumns = m_Grid.OptionsDataField.Area <> PivotDataArea.RowArea

                Dim rows As New List(Of Integer)
                Dim filtered As New List(Of PivotGridField)
                For Each f As PivotGridField In m_Grid.Fields
                    If f.Visible AndAlso Not f.FilterValues.IsEmpty Then filtered.Add(f)
                Next
                For i As Integer = 0 To m_Items.Length - 1
                    Dim pass As Boolean = True
                    For Each f As PivotGridField In filtered
                        If Not f.FilterValues.Passes(GroupedValue(i, f)) Then pass = False : Exit For
                    Next
                    If pass Then rows.Add(i)
                Next

                ReDim m_RowLeaf(m_Items.Length - 1)
                ReDim m_ColLeaf(m_Items.Length - 1)
                m_RowRoot = BuildTree(m_RowFields, rows, m_RowLeaf, "R")
                m_ColRoot = BuildTree(m_ColFields, rows, m_ColLeaf, "C")
                NumberNodes(m_RowRoot, 0)
                m_ColNodeCount = NumberNodes(m_ColRoot, 0)

                m_Acc.Clear()
                Dim dCount As Integer = m_DataFields.Count
                For Each r As Integer In rows
                    Dim rn As PivotNode = m_RowLeaf(r)
                    While rn IsNot Nothing
                        Dim cn As PivotNode = m_ColLeaf(r)
                        While cn IsNot Nothing
                            For d As Integer = 0 To dCount - 1
                                Dim k As Long = AccKey(rn.Id, cn.Id, d)
                                Dim acc As PivotAccumulator = Nothing
                                If Not m_Acc.TryGetValue(k, acc) Then
                                    acc = New PivotAccumulator
                                    m_Acc(k) = acc
                                End If
                                acc.Add(GetFieldValue(r, m_DataFields(d)))
                            Next
                            cn = cn.Parent
                        End While
                        rn = rn.Parent
                    End While
                Next

                Dim ov As PivotGridOptionsView = m_Grid.OptionsView
                Dim rowData As List(Of PivotGridField) = If(Not m_DataInColumns AndAlso dCount > 1, m_DataFields, Nothing)
                Dim colData As List(Of PivotGridField) = If(m_DataInColumns AndAlso dCount > 1, m_DataFields, Nothing)
                m_RowLines = MakeLines(m_RowRoot, m_RowFields.Count, ov.ShowRowTotals, ov.ShowRowGrandTotals,
                                       ov.RowTotalsLocation <> PivotRowTotalsLocation.Far, rowData)
                m_ColLines = MakeLines(m_ColRoot, m_ColFields.Count, ov.ShowColumnTotals, ov.ShowColumnGrandTotals,
                                       ov.ColumnTotalsLocation = PivotTotalsLocation.Near, colData)
                m_CellCache.Clear()
                m_RowCells = MakeValueCells(False)
                m_ColCells = MakeValueCells(True)
                m_Valid = True
            Finally
                m_Building = False
            End Try
            m_Removed.Clear()
            m_Grid.RaiseCustomFieldValueCells(New PivotCustomFieldValueCellsEventArgs(m_Grid))
            ApplyRemovals()
            m_Grid.OnEngineBuilt()
        End Sub

        Private Function AccKey(rowNode As Integer, colNode As Integer, dataIndex As Integer) As Long
            Return (CLng(rowNode) * Math.Max(1, m_ColNodeCount) + colNode) * Math.Max(1, m_DataFields.Count) + dataIndex
        End Function

        Private Function BuildTree(fields As List(Of PivotGridField), rows As List(Of Integer), leaf As PivotNode(), area As String) As PivotNode
            Dim root As New PivotNode(Nothing, -1, Nothing, Nothing)
            For Each r As Integer In rows
                Dim n As PivotNode = root
                n.Rows.Add(r)
                For level As Integer = 0 To fields.Count - 1
                    Dim v As Object = GroupedValue(r, fields(level))
                    If n.ChildMap Is Nothing Then n.ChildMap = New Dictionary(Of Object, PivotNode)(New ValueKeyComparer)
                    Dim key As Object = If(v, ValueKeyComparer.NullKey)
                    Dim c As PivotNode = Nothing
                    If Not n.ChildMap.TryGetValue(key, c) Then
                        c = New PivotNode(fields(level), level, v, n)
                        n.ChildMap(key) = c
                        n.Children.Add(c)
                    End If
                    n = c
                    n.Rows.Add(r)
                Next
                leaf(r) = n
            Next
            SortNode(root, leaf)
            SetCollapsed(root, fields.Count, area)
            Return root
        End Function

        Private Sub SortNode(n As PivotNode, leaf As PivotNode())
            n.ChildMap = Nothing
            If n.Children.Count = 0 Then Return
            Dim field As PivotGridField = n.Children(0).Field
            n.Children = n.Children.OrderBy(Function(c) c, New NodeComparer(Me, field)).ToList()
            Dim top As Integer = field.TopValueCount
            If top > 0 Then
                If field.TopValueType = PivotTopValueType.Percent Then top = CInt(Math.Ceiling(n.Children.Count * Math.Min(top, 100) / 100.0))
                If n.Children.Count > top Then
                    Dim rest As List(Of PivotNode) = n.Children.GetRange(top, n.Children.Count - top)
                    n.Children.RemoveRange(top, rest.Count)
                    If field.TopValueShowOthers Then
                        Dim others As New PivotNode(field, n.Children(0).Level, "Others", n) With {.IsOthers = True}
                        For Each c As PivotNode In rest
                            others.Rows.AddRange(c.Rows)
                        Next
                        others.Rows.Sort()
                        For Each r As Integer In others.Rows
                            leaf(r) = others
                        Next
                        n.Children.Add(others)
                    End If
                End If
            End If
            For Each c As PivotNode In n.Children
                SortNode(c, leaf)
            Next
        End Sub

        Private Sub SetCollapsed(n As PivotNode, fieldCount As Integer, area As String)
            For Each c As PivotNode In n.Children
                c.Collapsed = c.Level < fieldCount - 1 AndAlso (c.IsOthers OrElse m_Grid.IsCollapsed(area, c))
                SetCollapsed(c, fieldCount, area)
            Next
        End Sub

        Private Function NumberNodes(n As PivotNode, nextId As Integer) As Integer
            n.Id = nextId
            nextId += 1
            For Each c As PivotNode In n.Children
                nextId = NumberNodes(c, nextId)
            Next
            Return nextId
        End Function

        ''' <summary>Orders a field's values: by a data field's summary (SortBySummaryInfo), by the CustomFieldSort event
        ''' (SortMode Custom) or by value; descending when the field says so; "Others" last.</summary>
        Private NotInheritable Class NodeComparer
            Implements IComparer(Of PivotNode)
            Private ReadOnly m_Engine As PivotEngine
            Private ReadOnly m_Field As PivotGridField
            Private ReadOnly m_SortBy As PivotGridField
            Private ReadOnly m_Summaries As New Dictionary(Of PivotNode, Object)

            Friend Sub New(engine As PivotEngine, field As PivotGridField)
                m_Engine = engine
                m_Field = field
                m_SortBy = field.SortBySummaryInfo.Resolve(engine.m_Grid)
            End Sub

            Public Function Compare(a As PivotNode, b As PivotNode) As Integer Implements IComparer(Of PivotNode).Compare
                If a.IsOthers OrElse b.IsOthers Then Return If(a.IsOthers, 1, 0) - If(b.IsOthers, 1, 0)
                Dim c As Integer
                If m_SortBy IsNot Nothing Then
                    c = PivotValues.Compare(Summary(a), Summary(b))
                ElseIf m_Field.SortMode = PivotSortMode.Custom Then
                    Dim e As New PivotGridCustomFieldSortEventArgs(m_Engine.m_Grid, m_Field, a.Value, b.Value, a.Rows(0), b.Rows(0))
                    m_Engine.m_Grid.RaiseCustomFieldSort(e)
                    c = If(e.Handled, e.Result, PivotValues.Compare(a.Value, b.Value))
                Else
                    c = PivotValues.Compare(a.Value, b.Value)
                End If
                Return If(m_Field.SortOrder = PivotSortOrder.Descending, -c, c)
            End Function

            ''' <summary>The sort field's summary over the value's rows that meet every sort condition.</summary>
            Private Function Summary(n As PivotNode) As Object
                Dim s As Object = Nothing
                If m_Summaries.TryGetValue(n, s) Then Return s
                Dim acc As New PivotAccumulator
                Dim conds As List(Of PivotGridFieldSortCondition) = m_Field.SortBySummaryInfo.Conditions
                For Each r As Integer In n.Rows
                    Dim ok As Boolean = True
                    For Each cond As PivotGridFieldSortCondition In conds
                        If cond.Field IsNot Nothing AndAlso Not PivotValues.AreEqual(m_Engine.GroupedValue(r, cond.Field), cond.Value) Then ok = False : Exit For
                    Next
                    If ok Then acc.Add(m_Engine.GetFieldValue(r, m_SortBy))
                Next
                s = acc.Result(m_SortBy.SummaryType)
                m_Summaries(n) = s
                Return s
            End Function
        End Class

        ''' <summary>Dictionary keys for values: equal when PivotValues says so (1 and 1D are one value).</summary>
        Private NotInheritable Class ValueKeyComparer
            Implements IEqualityComparer(Of Object)
            Friend Shared ReadOnly NullKey As New Object
            Public Overloads Function Equals(x As Object, y As Object) As Boolean Implements IEqualityComparer(Of Object).Equals
                If x Is NullKey OrElse y Is NullKey Then Return x Is y
                Return PivotValues.AreEqual(x, y)
            End Function
            Public Overloads Function GetHashCode(o As Object) As Integer Implements IEqualityComparer(Of Object).GetHashCode
                If PivotValues.IsNumber(o) Then Return Convert.ToDouble(o).GetHashCode()
                Return o.GetHashCode()
            End Function
        End Class

        ''' <summary>The lines of one area: each shown value, the totals of expanded groups (before or after their members)
        ''' and the grand total; each repeated per data field when the data fields are laid out in this area.</summary>
        Private Function MakeLines(root As PivotNode, fieldCount As Integer, showTotals As Boolean, showGrand As Boolean,
                                   totalsNear As Boolean, dataFields As List(Of PivotGridField)) As List(Of PivotLine)
            Dim base As New List(Of PivotLine)
            If fieldCount = 0 Then
                base.Add(New PivotLine(root, PivotGridValueType.GrandTotal, Nothing))
            Else
                AddNodeLines(root, fieldCount, showTotals, totalsNear, base)
                If showGrand AndAlso (root.Children.Count > 1 OrElse m_Grid.OptionsView.ShowGrandTotalsForSingleValues OrElse
                                      (root.Children.Count = 1 AndAlso root.Children(0).Children.Count > 0)) Then
                    base.Add(New PivotLine(root, PivotGridValueType.GrandTotal, Nothing))
                End If
            End If
            If dataFields Is Nothing Then Return base
            Dim lines As New List(Of PivotLine)
            For Each l As PivotLine In base
                For Each d As PivotGridField In dataFields
                    lines.Add(New PivotLine(l.Node, l.ValueType, d))
                Next
            Next
            Return lines
        End Function

        Private Sub AddNodeLines(n As PivotNode, fieldCount As Integer, showTotals As Boolean, totalsNear As Boolean, lines As List(Of PivotLine))
            For Each c As PivotNode In n.Children
                If c.Level = fieldCount - 1 OrElse c.Collapsed Then
                    lines.Add(New PivotLine(c, PivotGridValueType.Value, Nothing))
                    Continue For
                End If
                Dim total As Boolean = showTotals AndAlso (c.Children.Count > 1 OrElse m_Grid.OptionsView.ShowTotalsForSingleValues)
                If total AndAlso totalsNear Then lines.Add(New PivotLine(c, PivotGridValueType.Total, Nothing))
                AddNodeLines(c, fieldCount, showTotals, totalsNear, lines)
                If total AndAlso Not totalsNear Then lines.Add(New PivotLine(c, PivotGridValueType.Total, Nothing))
            Next
        End Sub

        ''' <summary>The area's field value cells, level by level: each line's own value (or total, spanning the deeper
        ''' levels), its ancestors' values merged over their members' lines, and the data field captions.</summary>
        Private Function MakeValueCells(isColumn As Boolean) As List(Of FieldValueCell)
            Dim lines As List(Of PivotLine) = If(isColumn, m_ColLines, m_RowLines)
            Dim fields As List(Of PivotGridField) = If(isColumn, m_ColFields, m_RowFields)
            Dim last As Integer = Math.Max(1, fields.Count) - 1
            Dim split As Boolean = lines.Count > 0 AndAlso lines(0).DataField IsNot Nothing
            Dim cells As New List(Of FieldValueCell)
            Dim allowExpand As Boolean = m_Grid.OptionsCustomization.AllowExpand
            For j As Integer = 0 To last
                Dim i As Integer = 0
                While i < lines.Count
                    Dim ln As PivotLine = lines(i)
                    Dim k As Integer = ln.Node.Level
                    Dim owner As PivotNode
                    Dim own As Boolean
                    If ln.ValueType = PivotGridValueType.GrandTotal Then
                        If j > 0 Then i += 1 : Continue While
                        owner = ln.Node : own = True
                    ElseIf j > k Then
                        i += 1 : Continue While
                    Else
                        own = (j = k)
                        owner = ln.Node.AncestorAt(j)
                    End If
                    Dim e As Integer = i
                    While e + 1 < lines.Count AndAlso SameOwner(lines(e + 1), j, owner, own, ln.ValueType)
                        e += 1
                    End While
                    Dim endLevel As Integer = If(own AndAlso (ln.ValueType <> PivotGridValueType.Value OrElse k < last), last, j)
                    Dim vt As PivotGridValueType = If(own, ln.ValueType, PivotGridValueType.Value)
                    Dim c As New FieldValueCell(isColumn, owner.Field, owner.Value, vt, j, endLevel, i, e, owner, Nothing)
                    c.Text = ValueCellText(owner, vt, fields.Count)
                    c.HasButton = allowExpand AndAlso vt = PivotGridValueType.Value AndAlso owner.Level < fields.Count - 1 AndAlso Not owner.IsOthers
                    c.Collapsed = own AndAlso owner.Collapsed
                    cells.Add(c)
                    i = e + 1
                End While
            Next
            If split Then
                For i As Integer = 0 To lines.Count - 1
                    Dim df As PivotGridField = lines(i).DataField
                    Dim c As New FieldValueCell(isColumn, df, df.HeaderText, PivotGridValueType.Value, last + 1, last + 1, i, i, lines(i).Node, df)
                    c.Text = df.HeaderText
                    cells.Add(c)
                Next
            End If
            Return cells
        End Function

        Private Shared Function SameOwner(l As PivotLine, j As Integer, owner As PivotNode, own As Boolean, valueType As PivotGridValueType) As Boolean
            If own Then Return l.Node Is owner AndAlso l.ValueType = valueType
            If l.ValueType = PivotGridValueType.GrandTotal OrElse l.Node.Level <= j Then Return False
            Return l.Node.AncestorAt(j) Is owner
        End Function

        Private Function ValueCellText(n As PivotNode, vt As PivotGridValueType, fieldCount As Integer) As String
            If vt = PivotGridValueType.GrandTotal Then
                Dim show As Boolean = If(n Is m_ColRoot, m_Grid.OptionsView.ShowColumnGrandTotalHeader, m_Grid.OptionsView.ShowRowGrandTotalHeader)
                If Not show Then Return ""
                If fieldCount = 0 AndAlso m_DataFields.Count = 1 Then Return m_DataFields(0).HeaderText
                Return "Grand Total"
            End If
            Dim t As String = If(n.IsOthers, "Others", FormatFieldValue(n.Field, n.Value))
            Return If(vt = PivotGridValueType.Total, t & " Total", t)
        End Function

        ''' <summary>Drops the lines the CustomFieldValueCells handler removed, then lays the value cells out again.</summary>
        Private Sub ApplyRemovals()
            If m_Removed.Count = 0 Then Return
            For Each isColumn As Boolean In m_Removed.Keys
                Dim lines As List(Of PivotLine) = If(isColumn, m_ColLines, m_RowLines)
                Dim keep As New List(Of PivotLine)
                For i As Integer = 0 To lines.Count - 1
                    If Not m_Removed(isColumn).Contains(i) Then keep.Add(lines(i))
                Next
                If isColumn Then m_ColLines = keep Else m_RowLines = keep
            Next
            m_Removed.Clear()
            m_CellCache.Clear()
            m_RowCells = MakeValueCells(False)
            m_ColCells = MakeValueCells(True)
        End Sub

        Friend Sub RemoveLines(cell As FieldValueCell)
            If cell Is Nothing Then Return
            If Not m_Removed.ContainsKey(cell.IsColumn) Then m_Removed(cell.IsColumn) = New HashSet(Of Integer)
            For i As Integer = cell.MinIndex To cell.MaxIndex
                m_Removed(cell.IsColumn).Add(i)
            Next
        End Sub
#End Region

#Region "Reading the result"
        Friend ReadOnly Property RowFields As List(Of PivotGridField)
            Get
                Ensure()
                Return m_RowFields
            End Get
        End Property

        Friend ReadOnly Property ColumnFields As List(Of PivotGridField)
            Get
                Ensure()
                Return m_ColFields
            End Get
        End Property

        Friend ReadOnly Property DataFields As List(Of PivotGridField)
            Get
                Ensure()
                Return m_DataFields
            End Get
        End Property

        Friend ReadOnly Property Lines(isColumn As Boolean) As List(Of PivotLine)
            Get
                Ensure()
                Return If(isColumn, m_ColLines, m_RowLines)
            End Get
        End Property

        Friend ReadOnly Property ValueCells(isColumn As Boolean) As List(Of FieldValueCell)
            Get
                Ensure()
                Return If(isColumn, m_ColCells, m_RowCells)
            End Get
        End Property

        ''' <summary>The area's levels: one a field (at least one), and one more for the data field captions.</summary>
        Friend Function LevelCount(isColumn As Boolean) As Integer
            Ensure()
            Dim fields As Integer = Math.Max(1, If(isColumn, m_ColFields, m_RowFields).Count)
            Dim lines As List(Of PivotLine) = If(isColumn, m_ColLines, m_RowLines)
            Return fields + If(lines.Count > 0 AndAlso lines(0).DataField IsNot Nothing, 1, 0)
        End Function

        Friend ReadOnly Property ColumnCount As Integer
            Get
                Ensure()
                Return m_ColLines.Count
            End Get
        End Property

        Friend ReadOnly Property RowCount As Integer
            Get
                Ensure()
                Return m_RowLines.Count
            End Get
        End Property

        Friend Function IsCell(x As Integer, y As Integer) As Boolean
            Ensure()
            Return x >= 0 AndAlso y >= 0 AndAlso x < m_ColLines.Count AndAlso y < m_RowLines.Count
        End Function

        Friend Function CellDataField(x As Integer, y As Integer) As PivotGridField
            If Not IsCell(x, y) Then Return Nothing
            If m_ColLines(x).DataField IsNot Nothing Then Return m_ColLines(x).DataField
            If m_RowLines(y).DataField IsNot Nothing Then Return m_RowLines(y).DataField
            Return If(m_DataFields.Count > 0, m_DataFields(0), Nothing)
        End Function

        Friend Function LineField(isColumn As Boolean, index As Integer) As PivotGridField
            Dim l As List(Of PivotLine) = Lines(isColumn)
            If index < 0 OrElse index >= l.Count Then Return Nothing
            Return l(index).Node.Field
        End Function

        Friend Function LineValueType(isColumn As Boolean, index As Integer) As PivotGridValueType
            Dim l As List(Of PivotLine) = Lines(isColumn)
            If index < 0 OrElse index >= l.Count Then Return PivotGridValueType.Value
            Return l(index).ValueType
        End Function

        Friend Function LineFields(isColumn As Boolean, index As Integer) As PivotGridField()
            Dim l As List(Of PivotLine) = Lines(isColumn)
            Dim fields As List(Of PivotGridField) = If(isColumn, m_ColFields, m_RowFields)
            If index < 0 OrElse index >= l.Count Then Return New PivotGridField() {}
            Return fields.GetRange(0, l(index).Node.Level + 1).ToArray()
        End Function

        Friend Function CellFieldValue(x As Integer, y As Integer, field As PivotGridField) As Object
            If Not IsCell(x, y) OrElse field Is Nothing Then Return Nothing
            For Each ln As PivotLine In {m_RowLines(y), m_ColLines(x)}
                Dim n As PivotNode = ln.Node
                While n IsNot Nothing AndAlso n.Level >= 0
                    If n.Field Is field Then Return n.Value
                    n = n.Parent
                End While
            Next
            Return Nothing
        End Function

        ''' <summary>The source rows under both the cell's row value and column value.</summary>
        Friend Function CellRows(x As Integer, y As Integer) As List(Of Integer)
            If Not IsCell(x, y) Then Return New List(Of Integer)
            Dim a As List(Of Integer) = m_RowLines(y).Node.Rows, b As List(Of Integer) = m_ColLines(x).Node.Rows
            Dim res As New List(Of Integer)
            Dim i As Integer, j As Integer
            While i < a.Count AndAlso j < b.Count
                If a(i) = b(j) Then
                    res.Add(a(i)) : i += 1 : j += 1
                ElseIf a(i) < b(j) Then
                    i += 1
                Else
                    j += 1
                End If
            End While
            Return res
        End Function

        Friend Function ValueCellRows(cell As FieldValueCell) As List(Of Integer)
            Dim n As PivotNode = TryCast(cell.Node, PivotNode)
            Return If(n Is Nothing, New List(Of Integer), New List(Of Integer)(n.Rows))
        End Function

        Private Function NodeSummary(rowNode As PivotNode, colNode As PivotNode, df As PivotGridField) As Object
            Dim d As Integer = m_DataFields.IndexOf(df)
            If d < 0 OrElse rowNode Is Nothing OrElse colNode Is Nothing Then Return Nothing
            Dim acc As PivotAccumulator = Nothing
            If Not m_Acc.TryGetValue(AccKey(rowNode.Id, colNode.Id, d), acc) Then Return Nothing
            Return acc.Result(df.SummaryType)
        End Function

        ''' <summary>A field's summary at a cell's row and column (a field outside the data area is summed over the cell's
        ''' rows by its own summary type).</summary>
        Friend Function SummaryAt(x As Integer, y As Integer, df As PivotGridField) As Object
            If Not IsCell(x, y) OrElse df Is Nothing Then Return Nothing
            If m_DataFields.Contains(df) Then Return NodeSummary(m_RowLines(y).Node, m_ColLines(x).Node, df)
            Dim acc As New PivotAccumulator
            For Each r As Integer In CellRows(x, y)
                acc.Add(GetFieldValue(r, df))
            Next
            Return acc.Result(df.SummaryType)
        End Function

        ''' <summary>The cell's value as shown: the summary, as its data field's display type gives it, as the
        ''' CustomCellValue event leaves it.</summary>
        Friend Function GetCellValue(x As Integer, y As Integer) As Object
            If Not IsCell(x, y) Then Return Nothing
            Dim key As Long = CLng(y) * (m_ColLines.Count + 1) + x
            Dim v As Object = Nothing
            If m_CellCache.TryGetValue(key, v) Then Return v
            Dim df As PivotGridField = CellDataField(x, y)
            If df IsNot Nothing Then
                v = DisplayValue(m_RowLines(y).Node, m_ColLines(x), df)
                m_CellCache(key) = v
                Dim e As New PivotCellValueEventArgs(m_Grid, x, y, v)
                m_Grid.RaiseCustomCellValue(e)
                v = e.Value
            End If
            m_CellCache(key) = v
            Return v
        End Function

        Private Function DisplayValue(rowNode As PivotNode, col As PivotLine, df As PivotGridField) As Object
            Dim raw As Object = NodeSummary(rowNode, col.Node, df)
            Select Case df.SummaryDisplayType
                Case PivotSummaryDisplayType.PercentOfColumn
                    Return Ratio(raw, NodeSummary(m_RowRoot, col.Node, df))
                Case PivotSummaryDisplayType.PercentOfRow
                    Return Ratio(raw, NodeSummary(rowNode, m_ColRoot, df))
                Case PivotSummaryDisplayType.AbsoluteVariation, PivotSummaryDisplayType.PercentVariation
                    Dim prev As PivotNode = PreviousNode(col.Node)
                    If prev Is Nothing OrElse raw Is Nothing Then Return Nothing
                    Dim p As Object = NodeSummary(rowNode, prev, df)
                    If p Is Nothing Then Return Nothing
                    Dim diff As Decimal = Convert.ToDecimal(raw) - Convert.ToDecimal(p)
                    If df.SummaryDisplayType = PivotSummaryDisplayType.AbsoluteVariation Then Return diff
                    Return Ratio(diff, Math.Abs(Convert.ToDecimal(p)))
            End Select
            Return raw
        End Function

        Private Shared Function Ratio(a As Object, b As Object) As Object
            If a Is Nothing OrElse b Is Nothing Then Return Nothing
            Dim db As Decimal = Convert.ToDecimal(b)
            If db = 0 Then Return Nothing
            Return Convert.ToDecimal(a) / db
        End Function

        ''' <summary>The column value before this one at its level: within its group, or across groups when
        ''' OptionsData.AllowCrossGroupVariation is set.</summary>
        Private Function PreviousNode(n As PivotNode) As PivotNode
            If n Is Nothing OrElse n.Parent Is Nothing Then Return Nothing
            Dim i As Integer = n.Parent.Children.IndexOf(n)
            If i > 0 Then Return n.Parent.Children(i - 1)
            If Not m_Grid.OptionsData.AllowCrossGroupVariation Then Return Nothing
            Dim p As PivotNode = PreviousNode(n.Parent)
            If p Is Nothing OrElse p.Children.Count = 0 Then Return Nothing
            Return p.Children(p.Children.Count - 1)
        End Function

        Friend Function GetCellText(x As Integer, y As Integer) As String
            Return FormatCellValue(CellDataField(x, y), GetCellValue(x, y))
        End Function

        ''' <summary>A cell value as text: by the data field's cell format, as a percentage for the percent display types.</summary>
        Friend Shared Function FormatCellValue(df As PivotGridField, v As Object) As String
            If v Is Nothing Then Return ""
            If df IsNot Nothing AndAlso df.UseNativeFormat <> DevExpress.Utils.DefaultBoolean.True Then
                If df.CellFormat.FormatType <> DevExpress.Utils.FormatType.None AndAlso df.CellFormat.FormatString <> "" Then
                    Return ApplyFormat(df.CellFormat.FormatString, v)
                End If
                Select Case df.SummaryDisplayType
                    Case PivotSummaryDisplayType.PercentOfColumn, PivotSummaryDisplayType.PercentOfRow, PivotSummaryDisplayType.PercentVariation
                        Return ApplyFormat("0.00%", v)
                End Select
            End If
            If TypeOf v Is Decimal OrElse TypeOf v Is Double OrElse TypeOf v Is Single Then Return ApplyFormat("#,##0.##", v)
            Return v.ToString()
        End Function

        ''' <summary>A field value as text: by the field's value format, dates without their time, months and days of the
        ''' week by name.</summary>
        Friend Shared Function FormatFieldValue(field As PivotGridField, v As Object) As String
            If v Is Nothing Then Return ""
            If field IsNot Nothing Then
                If field.ValueFormat.FormatType <> DevExpress.Utils.FormatType.None AndAlso field.ValueFormat.FormatString <> "" Then
                    Return ApplyFormat(field.ValueFormat.FormatString, v)
                End If
                Select Case field.GroupInterval
                    Case PivotGroupInterval.DateMonth : Return CultureInfo.CurrentCulture.DateTimeFormat.GetMonthName(Convert.ToInt32(v))
                    Case PivotGroupInterval.DateDayOfWeek : Return CultureInfo.CurrentCulture.DateTimeFormat.GetDayName(DirectCast(v, DayOfWeek))
                    Case PivotGroupInterval.Date : Return DirectCast(v, DateTime).ToShortDateString()
                End Select
            End If
            Return v.ToString()
        End Function

        ''' <summary>Formats by a .NET format string, plain ("n2") or composite ("{0:n2}").</summary>
        Friend Shared Function ApplyFormat(format As String, v As Object) As String
            Try
                If format.Contains("{0") Then Return String.Format(format, v)
                Dim f As IFormattable = TryCast(v, IFormattable)
                Return If(f Is Nothing, v.ToString(), f.ToString(format, CultureInfo.CurrentCulture))
            Catch ex As FormatException
                Return v.ToString()
            End Try
        End Function
#End Region

        ''' <summary>Every node of an area at one field's level (for collapsing a whole field).</summary>
        Friend Function NodesOf(field As PivotGridField) As List(Of PivotNode)
            Ensure()
            Dim res As New List(Of PivotNode)
            Dim stack As New Stack(Of PivotNode)
            stack.Push(If(field.Area = PivotArea.ColumnArea, m_ColRoot, m_RowRoot))
            While stack.Count > 0
                Dim n As PivotNode = stack.Pop()
                If n Is Nothing Then Continue While
                If n.Field Is field Then res.Add(n)
                For Each c As PivotNode In n.Children
                    stack.Push(c)
                Next
            End While
            Return res
        End Function
    End Class
End Namespace
