' Loads forecast event records for a WHERE clause and date range from the forecast generator and
' shows them in a pivot grid. Group fields form the rows, date buckets form the columns and
' EVENT_ID fills the data cells. Cells store numeric event ids, while the combobox editor, the
' context menu and the custom cell drawing show event names; two hashtables built at load convert
' between the two. The user can edit one cell through the combobox or set or clear every record
' under a header through the context menu. OK passes the edited table back to the generator to
' save.
Imports NorteVo
Imports BrasaZa

Public Class ForecastManageEvents

    ''' <summary>
    ''' Carries the drill-down rows under a right-clicked header and the chosen event name, or the
    ''' "Clear All" marker, from grd_ShowMenu to SetTo_Click through the menu item's Tag.
    ''' </summary>
    Private Class SetToStruct
        Public ds As DevExpress.XtraPivotGrid.PivotDrillDownDataSource
        Public Value As String
    End Class

    ''' <summary>
    ''' Source of the editor data, the event types and the forecast definition (group fields and
    ''' bucket type), and the target of UpdateEventData; only the reference is stored.
    ''' </summary>
    Private fgen As ForecastGeneratorRw
    ''' <summary>
    ''' The grid's data source. Its primary key is RECORD_ID so Rows.Find can locate the record
    ''' behind a cell, and it is reset with AcceptChanges at load so GetChanges in btnOK_Click holds
    ''' only user edits.
    ''' </summary>
    Private m_DataTable As DataTable

    Private m_WHEREClause As String

    Private m_FromDate As Date
    Private m_ToDate As Date
    ''' <summary>
    ''' Event names in the order the event-type query returns them; they fill both the combobox
    ''' items and the column-header context menu.
    ''' </summary>
    Private EventNames As ArrayList
    ''' <summary>
    ''' Maps an event name to its Integer id; on duplicate names the first row read wins.
    ''' </summary>
    Private EventNameLookup As Hashtable
    ''' <summary>
    ''' Maps an Integer id back to its name for drawing and for opening the editor; on duplicate ids
    ''' the first row read wins.
    ''' </summary>
    Private EventIDLookup As Hashtable

    ''' <summary>
    ''' Computed once at load from the current skin and used as the fill colour of selected cells.
    ''' </summary>
    Private m_SkinDarkColor As Color

    ''' <summary>
    ''' Set only in btnOK_Click when the table has pending changes. It is set before the save runs,
    ''' so it stays True even if UpdateEventData then fails.
    ''' </summary>
    Private m_IsDirty As Boolean

    ''' <summary>
    ''' Only stores the arguments; no data is read until the Load event.
    ''' </summary>
    Public Sub New(ByRef ForecastGen As ForecastGeneratorRw, _
                   ByVal WHEREClause As String, _
                   ByVal FromDate As Date, _
                   ByVal ToDate As Date)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_IsDirty = False
        Me.fgen = ForecastGen
        Me.m_WHEREClause = WHEREClause
        Me.m_FromDate = FromDate
        Me.m_ToDate = ToDate

        lblStatus.Text = ""
    End Sub


    ''' <summary>
    ''' The order matters here: the data and the lookups must exist before InitPivotGridLayout,
    ''' which binds the table and fills the combobox from EventNames.
    ''' </summary>
    Private Sub ForecastManageEvents_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim __PKColumnName As String = ""
        Dim __LockedBy As String = ""

        Dim dt As DataTable = Nothing
        Dim dr As DataRow = Nothing
        Dim dc As DataColumn = Nothing

        m_SkinDarkColor = DevExpress.Skins.CommonSkins.GetSkin(LookAndFeel).TranslateColor(SystemColors.ControlDark)

        '-- get the data with which to populate the pivot grid
        m_DataTable = _
            fgen.GetEventsDataForEditor(m_WHEREClause, m_FromDate, m_ToDate, __LockedBy)

        If Not m_DataTable Is Nothing Then
            '-- make all the columns read/write
            For Each dc In m_DataTable.Columns
                ' EVENT_ID must be writable, because both the combobox handler and SetTo_Click
                ' assign to it, and assigning to a read-only column throws.
                dc.ReadOnly = False
            Next
        End If

        If Not m_DataTable Is Nothing Then
            '-- set the primary key on the table
            Dim pk(1) As DataColumn
            ' With RECORD_ID as the key, riic_EditValueChanged can find a row with
            ' Rows.Find(lvRecordID).
            pk(0) = m_DataTable.Columns("RECORD_ID")
            m_DataTable.PrimaryKey = pk
            m_DataTable.AcceptChanges()
        End If


        EventNames = New ArrayList
        EventNameLookup = New Hashtable
        EventIDLookup = New Hashtable

        '-- get the list of events
        dt = fgen.GetEventTypesDataForEditor
        If Not dt Is Nothing Then
            For Each dr In dt.Rows
                ' A row with a null name is skipped entirely. A row with a name but a null id is
                ' still listed, but it gets no lookup entry, so choosing it stores 0 (blank).
                If Not IsDBNull(dr("EVENT_NAME")) Then
                    EventNames.Add(dr("EVENT_NAME"))

                    '-- load the event name lookup table
                    '-- this will help convert and event name
                    '-- to the event id which represents the
                    '-- event type in the table
                    If Not IsDBNull(dr("EVENT_ID")) Then
                        ' The Hashtable indexer returns Nothing for a missing key, so this test
                        ' stops Add from throwing on a duplicate name.
                        If EventNameLookup(dr("EVENT_NAME")) Is Nothing Then
                            EventNameLookup.Add(dr("EVENT_NAME"), CInt(dr("EVENT_ID")))
                        End If

                        '-- load the event id lookup table
                        '-- this will help convert an event id
                        '-- to the event name which represents
                        '-- the event type in the pivot grid
                        If EventIDLookup(dr("EVENT_ID")) Is Nothing Then
                            EventIDLookup.Add(CInt(dr("EVENT_ID")), dr("EVENT_NAME"))
                        End If
                    End If

                End If
            Next
        End If

        InitPivotGridLayout()
    End Sub

    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return m_IsDirty
        End Get
    End Property

    ''' <summary>
    ''' Builds the combobox editor, binds m_DataTable and defines every field. It runs inside
    ''' BeginUpdate and EndUpdate, so the grid lays itself out once.
    ''' </summary>
    Private Sub InitPivotGridLayout()
        Dim dc As DataColumn
        Dim e As DevExpress.XtraPivotGrid.PivotGridField
        Dim s As String
        Dim gf As String
        Dim ogf As String
        Dim en As String = ""
        Dim riic As New DevExpress.XtraEditors.Repository.RepositoryItemComboBox

        s = ""
        ogf = ""
        Try
            UpdateStatus("Loading data...")

            '-- populate the item list in the 
            '-- item editor with event names
            riic.Items.Clear()

            '-- add a blank item
            riic.Items.Add("")
            ' The blank item added above lets the user clear a cell: a blank is not in
            ' EventNameLookup, so it becomes id 0.
            For Each en In EventNames
                riic.Items.Add(en)
            Next

            ' This is paired with EndUpdate in the Finally block, so the grid is released even if
            ' building a field throws.
            grd.BeginUpdate()


            grd.DataSource = m_DataTable

            grd.Fields.Clear()

            If Not m_DataTable Is Nothing Then
                If m_DataTable.Columns.Count > 0 Then

                    ' RECORD_ID is hidden but stays in the data source, so drill-down rows still
                    ' expose it to riic_EditValueChanged.
                    e = grd.Fields.Add("RECORD_ID", DevExpress.XtraPivotGrid.PivotArea.FilterArea)
                    e.Name = "fieldRECORD_ID"
                    e.Options.AllowEdit = False
                    e.Caption = "ID"
                    e.Visible = False

                    '-- define the row fields
                    For Each s In fgen.ForecastDefinition.GroupFields
                        gf = s
                        s = s.ToUpper
                        For Each dc In m_DataTable.Columns
                            If s = dc.ColumnName.ToUpper Then
                                e = grd.Fields.Add(dc.ColumnName.ToUpper, _
                                                   DevExpress.XtraPivotGrid.PivotArea.RowArea)
                                e.Name = "field" & dc.ColumnName.ToUpper
                                e.SortOrder = DevExpress.XtraPivotGrid.PivotSortOrder.Ascending
                                e.SortMode = DevExpress.XtraPivotGrid.PivotSortMode.Value
                                e.Caption = gf
                                Exit For
                            End If
                        Next
                    Next

                    '-- define the column fields
                    e = grd.Fields.Add("BSDP_DATE_GROUPING", DevExpress.XtraPivotGrid.PivotArea.ColumnArea)
                    e.Name = "fieldBSDP_DATE_GROUPING"
                    e.CellFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                    e.ValueFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                    ' The daily, weekly and quarterly buckets share the MM/dd/yyyy format and
                    ' differ only by caption. Monthly buckets show "MMM, yyyy" and yearly buckets
                    ' show "yyyy". A type not listed here leaves the format and caption unset.
                    Select Case fgen.ForecastDefinition.GroupedIntoType
                        Case QueryDesigner.ForecastDefinition.GroupedIntoTypes.DailyBuckets
                            e.CellFormat.FormatString = "MM/dd/yyyy"
                            e.ValueFormat.FormatString = "MM/dd/yyyy"
                            e.Caption = "Days"
                        Case QueryDesigner.ForecastDefinition.GroupedIntoTypes.MonthlyBuckets
                            e.CellFormat.FormatString = "MMM, yyyy"
                            e.ValueFormat.FormatString = "MMM, yyyy"
                            e.Caption = "Months"
                        Case QueryDesigner.ForecastDefinition.GroupedIntoTypes.QuarterlyBuckets
                            e.CellFormat.FormatString = "MM/dd/yyyy"
                            e.ValueFormat.FormatString = "MM/dd/yyyy"
                            e.Caption = "Quarters"
                        Case QueryDesigner.ForecastDefinition.GroupedIntoTypes.WeeklyBuckets
                            e.CellFormat.FormatString = "MM/dd/yyyy"
                            e.ValueFormat.FormatString = "MM/dd/yyyy"
                            e.Caption = "Weeks"
                        Case QueryDesigner.ForecastDefinition.GroupedIntoTypes.YearlyBuckets
                            e.CellFormat.FormatString = "yyyy"
                            e.ValueFormat.FormatString = "yyyy"
                            e.Caption = "Years"
                    End Select
                    
                    ' Cells hold the raw event id. grd_CustomDrawCell paints the name, and riic
                    ' swaps between name and id while editing.
                    e = grd.Fields.Add("EVENT_ID", _
                                       DevExpress.XtraPivotGrid.PivotArea.DataArea)
                    e.Name = "fieldEVENT_ID"
                    e.Options.AllowEdit = True

                    '-- add the repository combobox
                    e.FieldEdit = riic
                    e.Caption = "Event"

                End If
            End If

            ' The editor opens on a single click, so riic_Enter runs as soon as a cell is clicked.
            grd.OptionsBehavior.EditorShowMode = DevExpress.Utils.EditorShowMode.Click
            grd.OptionsBehavior.CopyToClipboardWithFieldValues = True
            grd.OptionsCustomization.AllowEdit = True
            grd.OptionsCustomization.AllowHideFields = DevExpress.XtraPivotGrid.AllowHideFieldsType.Always

            '-- compact layout => 1
            '-- stepped layout => 0
            grd.OptionsCustomization.CustomizationFormStyle _
                = DevExpress.XtraPivotGrid.Customization.CustomizationFormStyle.Excel2007

            grd.OptionsCustomization.DeferredUpdates = True

            '-- disable changing the type of filter.
            '-- values in set must be chosen in this implementation
            grd.OptionsFilterPopup.AllowFilterTypeChanging = False


            riic.AppearanceFocused.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
            riic.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
            riic.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            ' These handlers are attached once per layout build. Enter turns the stored id into a
            ' name for display, and EditValueChanged writes the chosen id back.
            AddHandler riic.EditValueChanged, AddressOf riic_EditValueChanged
            AddHandler riic.Enter, AddressOf riic_Enter


        Catch ex As Exception
            ' The error is shown and the Finally block still ends the update, expands all rows and
            ' clears the status.
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.None, "Error")
        Finally
            grd.EndUpdate()
            grd.ExpandAll()

            UpdateStatus("")
        End Try
    End Sub

    Private Sub UpdateStatus(ByVal msg As String)
        lblStatus.Text = msg
        ' DoEvents lets the label repaint before the slow layout work; it also processes any other
        ' queued messages.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The editor opens holding the cell's event id. This swaps it for the event name so the
    ''' dropdown shows the current selection. Id 0 shows blank; an id not in EventIDLookup is left as is.
    ''' </summary>
    Private Sub riic_Enter(ByVal sender As Object, _
                           ByVal e As System.EventArgs)

        Dim cbe As DevExpress.XtraEditors.ComboBoxEdit
        Dim sWindowCaption As String = ""
        Dim eventid As Integer
        Dim retobj As Object
        cbe = DirectCast(sender, DevExpress.XtraEditors.ComboBoxEdit)
        eventid = CInt(cbe.EditValue)
        If eventid = 0 Then
            sWindowCaption = ""
        Else
            retobj = EventIDLookup(eventid)
            If Not retobj Is Nothing Then
                sWindowCaption = retobj.ToString
            Else
                Exit Sub
            End If
        End If
        cbe.EditValue = sWindowCaption
    End Sub

    ''' <summary>
    ''' Turns the chosen name into an id (blank or unknown gives 0), finds the focused cell's record
    ''' through its first drill-down row's RECORD_ID and writes EVENT_ID into m_DataTable. For
    ''' example, picking an event with id 7 on a cell whose first record is 42 sets row 42 to 7.
    ''' When a cell covers several records, only the first one changes.
    ''' </summary>
    Private Sub riic_EditValueChanged(ByVal sender As Object, _
                                      ByVal e As System.EventArgs)

        Dim cbe As DevExpress.XtraEditors.ComboBoxEdit
        Dim pce As DevExpress.XtraPivotGrid.PivotCellEventArgs = Nothing

        Dim dr As DataRow
        Dim ds As DevExpress.XtraPivotGrid.PivotDrillDownDataSource
        Dim NewEventID As Integer
        Dim lvRecordID As Integer

        cbe = DirectCast(sender, DevExpress.XtraEditors.ComboBoxEdit)


        Dim retobj As Object = EventNameLookup(cbe.EditValue)
        If Not retobj Is Nothing Then
            NewEventID = CInt(retobj)
        Else
            NewEventID = 0
        End If

        lvRecordID = 0

        pce = grd.Cells.GetCellInfo(grd.Cells.FocusedCell.X, grd.Cells.FocusedCell.Y)
        ds = pce.CreateDrillDownDataSource
        ' A cell with no underlying records has nothing to update, so the handler stops before
        ' Rows.Find.
        If ds.RowCount = 0 Then
            Exit Sub
        End If
        lvRecordID = CInt(ds.Item(0).Item("RECORD_ID"))

        dr = m_DataTable.Rows.Find(lvRecordID)

        If Not dr Is Nothing Then
            dr("EVENT_ID") = NewEventID
        End If

        ' RefreshData re-aggregates from m_DataTable so the edited cell shows the new id.
        grd.RefreshData()
        grd.Refresh()

    End Sub

    ''' <summary>
    ''' Paints each cell itself and sets Handled, so the default drawing is suppressed. A selected
    ''' cell gets the skin dark fill; a cell with an event gets a black fill and yellow text; any
    ''' other cell gets a white fill. Focused or selected cells also get a dotted border.
    ''' </summary>
    Private Sub grd_CustomDrawCell(ByVal sender As Object, _
                                   ByVal e As DevExpress.XtraPivotGrid.PivotCustomDrawCellEventArgs) _
        Handles grd.CustomDrawCell


        Dim sr As Rectangle
        Dim csr As Rectangle
        Dim gp As Pen = Nothing
        Dim sb As SolidBrush = Nothing
        Dim p As Padding
        Dim s As String = ""
        Dim retobj As String = Nothing

        Try
            If Not e Is Nothing Then
                ' Only cells where both the row and the column are plain values, not totals, are
                ' translated to a name; every other cell keeps s empty and is drawn blank.
                If (e.ColumnValueType = DevExpress.XtraPivotGrid.PivotGridValueType.Value And _
                    e.RowValueType = DevExpress.XtraPivotGrid.PivotGridValueType.Value) Then

                    ' CInt of a null value gives 0, and CStr of a missing Hashtable entry gives
                    ' Nothing, so an empty cell or an unknown id falls through with s left as "".
                    retobj = CStr(EventIDLookup(CInt(e.Value)))
                    If Not retobj Is Nothing Then
                        s = retobj.ToString
                    End If
                End If


                ' The border rectangle is 2 pixels smaller, so the dotted outline stays inside the
                ' cell; an 80x20 cell gives a 78x18 outline.
                sr = New Rectangle(e.Bounds.X, _
                                   e.Bounds.Y, _
                                   e.Bounds.Width - 2, _
                                   e.Bounds.Height - 2)

                p = New Padding(4, 0, 4, 0)
                ' The text area is inset 4 pixels on each side; an 80-pixel-wide cell at X gives a
                ' 72-pixel area starting at X+4.
                csr = New Rectangle(e.Bounds.X + p.Left, _
                                    e.Bounds.Y, _
                                    e.Bounds.Width - p.Left - p.Right, _
                                    e.Bounds.Height)

                e.Appearance.GradientMode = Drawing2D.LinearGradientMode.Vertical
                e.Appearance.Options.UseBackColor = True


                If e.Selected Then
                    sb = New SolidBrush(m_SkinDarkColor)
                    e.Graphics.FillRectangle(sb, e.Bounds)

                Else
                    If s.Trim <> "" Then
                        '-- color in cells which have events
                        sb = New SolidBrush(Color.Black)
                        e.Graphics.FillRectangle(sb, e.Bounds)
                    Else
                        '-- done previously to any changes
                        '-- of cell appearance to clear
                        '-- any junk on the background that 
                        '-- may have occurred through the mouse
                        '-- hovering over the control
                        sb = New SolidBrush(Color.White)
                        e.Graphics.FillRectangle(sb, e.Bounds)

                    End If
                End If


                If e.Focused Or e.Selected Then
                    gp = New Pen(Color.DarkGray)
                    gp.DashStyle = Drawing2D.DashStyle.Dot
                    e.Graphics.DrawRectangle(gp, sr)
                End If

                If s.Trim <> "" Then
                    If Not e.Selected Then
                        e.Appearance.DrawString(e.GraphicsCache, _
                                            s, _
                                            csr, _
                                            e.Appearance.Font, _
                                            Brushes.Yellow, _
                                            e.Appearance.GetStringFormat)
                        e.Handled = True
                    Else
                        e.Appearance.DrawString(e.GraphicsCache, _
                                            s, _
                                            csr, _
                                            e.Appearance.Font, _
                                            Brushes.Black, _
                                            e.Appearance.GetStringFormat)
                        e.Handled = True
                    End If

                Else
                    e.Appearance.DrawString(e.GraphicsCache, _
                                            "", _
                                            csr, _
                                            e.Appearance.Font, _
                                            Brushes.Black, _
                                            e.Appearance.GetStringFormat)

                    e.Handled = True
                End If


            End If
        Catch ex As Exception

        Finally
            ' Only one brush and at most one pen are created per call, and both are disposed here
            ' even when drawing throws.
            If Not sb Is Nothing Then
                sb.Dispose()
                sb = Nothing
            End If

            If Not gp Is Nothing Then
                gp.Dispose()
                gp = Nothing
            End If

            sr = Nothing
            csr = Nothing
            p = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Marks the form dirty if the table has pending edits, then always calls UpdateEventData, even
    ''' when nothing changed. On failure it shows the error text and keeps the form open; on success
    ''' it closes the form.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim retval As Boolean = True
        Dim lvError As String = ""
        Dim dt As DataTable
        dt = m_DataTable.GetChanges
        If Not dt Is Nothing Then
            If dt.Rows.Count > 0 Then
                m_IsDirty = True
            End If
        End If
        retval = fgen.UpdateEventData(m_DataTable, lvError)
        If Not retval Then
            Dim tvw As New TextViewer
            tvw.SetText(lvError)
            tvw.ShowDialog()
        Else
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Closes without saving, so edits left in m_DataTable are dropped by this form.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears every menu except a field-value (header) menu. A date-bucket header in the column
    ''' area gets one item per event name plus Clear; a row-area header gets Clear only. Each item
    ''' carries the drill-down rows under that header.
    ''' </summary>
    Private Sub grd_ShowMenu(ByVal sender As Object, _
                             ByVal e As DevExpress.XtraPivotGrid.PivotGridMenuEventArgs) _
        Handles grd.ShowMenu

        Dim dxmi As DevExpress.Utils.Menu.DXMenuItem = Nothing
        Dim bAddedItemForStock As Boolean = False
        Dim ds As DevExpress.XtraPivotGrid.PivotDrillDownDataSource = Nothing
        Dim sEvent As String = ""
        Dim bAddClearOption As Boolean = False

        Try
            If e.MenuType <> DevExpress.XtraPivotGrid.PivotGridMenuType.FieldValue Then
                '-- remove all the menu options as 
                '-- we dont want the grid user
                '-- trying to mess with the grid
                '-- itself the data displayed
                '-- is derived from the events table
                '-- and cannot be changed here.
                '-- the approach we'll take is that
                '-- if the event is to the right of 
                '-- the OID (which means it's an event
                '-- and NOT inline with a group by column)
                '-- then we'll put up a context
                '-- menu with all the events (values)
                '-- from a combobox item editor.  If an event
                '-- is selected, we'll just replace what 
                '-- where that cell value occurs with
                '-- the given event.

                '-- clear all the menu items
                e.Menu.Items.Clear()
                Exit Sub
            End If

            ' With no field under the click, both flags stay False and the menu ends up empty.
            If Not e.HitInfo.ValueInfo.Field Is Nothing Then
                If e.HitInfo.ValueInfo.Field.Area = DevExpress.XtraPivotGrid.PivotArea.ColumnArea Then
                    bAddedItemForStock = True
                End If

                If e.HitInfo.ValueInfo.Field.Area = DevExpress.XtraPivotGrid.PivotArea.RowArea Then
                    bAddClearOption = True
                End If
            End If


            ' The drill-down is taken before the items are cleared and covers every record under
            ' the clicked header; SetTo_Click later writes to all of them.
            ds = e.HitInfo.ValueInfo.CreateDrillDownDataSource
            e.Menu.Items.Clear()

            If bAddedItemForStock Then
                For Each sEvent In EventNames
                    Dim sn As New SetToStruct
                    sn.ds = ds
                    sn.Value = sEvent
                    dxmi = New DevExpress.Utils.Menu.DXMenuItem(sEvent, AddressOf SetTo_Click)
                    dxmi.BeginGroup = False
                    dxmi.Tag = sn
                    e.Menu.Items.Add(dxmi)
                Next
            End If

            If bAddedItemForStock Or bAddClearOption Then
                Dim sn As New SetToStruct
                sn.ds = ds
                sn.Value = "Clear All"
                dxmi = New DevExpress.Utils.Menu.DXMenuItem("Clear", AddressOf SetTo_Click)
                ' A separator is drawn only when the event-name items come before Clear.
                dxmi.BeginGroup = bAddedItemForStock
                dxmi.Tag = sn
                e.Menu.Items.Add(dxmi)
            End If


        Catch ex As Exception

        Finally


        End Try
    End Sub


    ''' <summary>
    ''' Resolves the chosen name to an id ("Clear All" gives 0; a name with no lookup entry gives
    ''' CInt(Nothing), which is 0) and sets EVENT_ID on every drill-down row. For example, choosing
    ''' an event on a month header that covers 12 records sets all 12.
    ''' </summary>
    Private Sub SetTo_Click(ByVal sender As Object, _
                            ByVal e As System.EventArgs)
        Dim new_stock_id As Integer = 0
        Dim i As Integer
        Dim dxmi As DevExpress.Utils.Menu.DXMenuItem = Nothing
        Dim sn As SetToStruct = Nothing

        Try
            ' The grid recalculates once, in EndUpdate, rather than after every row written in the
            ' loop.
            grd.BeginUpdate()

            dxmi = DirectCast(sender, DevExpress.Utils.Menu.DXMenuItem)
            If Not dxmi Is Nothing Then
                If Not dxmi.Tag Is Nothing Then
                    sn = DirectCast(dxmi.Tag, SetToStruct)
                    If Not sn Is Nothing Then
                        If sn.Value = "Clear All" Then
                            new_stock_id = 0
                        Else
                            new_stock_id = CInt(EventNameLookup(sn.Value))
                        End If

                        '-- fill in all the rows in these cells
                        For i = 0 To sn.ds.RowCount - 1
                            sn.ds.Item(i).Item("EVENT_ID") = new_stock_id
                        Next
                    End If
                End If
            End If


        Catch ex As Exception
            ' The error is shown, and the Finally block still ends the update and repaints.
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.None, "Error")
        Finally
            grd.EndUpdate()
            grd.Refresh()
        End Try
    End Sub

End Class
'-- END ForecastManageEvents.vb --'
