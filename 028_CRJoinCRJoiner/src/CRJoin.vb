' User control that lists the fields of one file structure in a grid, pairing each output column
' name with VB.NET mapping code and a hidden expression flag. InitializeClasses builds a
' CODE/COLUMN/EXPRESSION DataTable from the file structure entries and binds it, after which the
' grid's layout and row events size the columns, lock them against typing and bold key fields.
' Code is edited through one shared code window opened from a CODE cell's button, and is written
' back only when the window's Status is true. Cells can also be dragged out as a tilde-separated,
' NUL-terminated UTF-8 stream under the CSV data format, and a drop writes the values down one
' column row by row. The host learns of changes through the GridCellSelected, JoinDataChanged,
' JoinIconClick and CodeStoreClick events.
Imports Infragistics.Win.UltraWinGrid
Imports System.ComponentModel
Imports DrataRa.CRStructure
Imports PelreTo
Imports CRAdmin
Imports CRAppConfig
Imports System.Collections.Generic
Imports CRJoin.CRJoiner.CRJoin

''' <summary>
''' Implements IComparer so that Array.Sort in GetSelectedData can order CellData entries by row and
''' then column, with the control itself passed as the comparer.
''' </summary>
Public Class CRJoin
#Region "Interfaces Implemented"
    Implements IComparer
#End Region

#Region "Control Structures"
    ''' <summary>
    ''' One selected grid cell captured for dragging. Text stays Nothing for columns that are
    ''' neither String nor Decimal, and such a cell then packs as an empty field.
    ''' </summary>
    Public Structure CellData
        Dim RowIndex As Long
        Dim ColIndex As Long
        Dim Text As String
    End Structure
#End Region

#Region "Events"
    '// Raised when clicking on new cell
    Public Event GridCellSelected(ByVal sender As Object)
    ''' <summary>
    ''' Raised only by the join button. The control does no join work of its own on that click and
    ''' leaves it to the host.
    ''' </summary>
    Public Event JoinIconClick(ByVal sender As Object)
    ''' <summary>
    ''' Raised once after each drop onto a cell outside the Column column, whether or not any value
    ''' was written.
    ''' </summary>
    Public Event JoinDataChanged(ByVal sender As Object)
    ''' <summary>
    ''' Relayed from the shared code window's CodeStoreClick through CodeStore_Click, with no sender
    ''' argument.
    ''' </summary>
    Public Event CodeStoreClick()
#End Region

#Region "Data Members"
    ''' <summary>
    ''' Backing table bound to the grid. It is rebuilt from scratch each time InitializeDataTable
    ''' runs, so edits made to the previous table are dropped.
    ''' </summary>
    Private m_DataTable As DataTable
    ''' <summary>
    ''' File structure whose entries supply the grid rows. InitializeClasses returns False and
    ''' leaves the grid unbound while this is Nothing.
    ''' </summary>
    Private m_Fs As CRFileStructure
    Private m_FsJoinItem As CRFileStructure
    Private m_HeaderText As String
    ''' <summary>
    ''' When non-blank, this prefixes COLUMN values as ALIAS.FIELD during table building and is
    ''' shown in parentheses after the header text.
    ''' </summary>
    Private m_AliasText As String
    Private m_HideCode As Boolean
    Private m_HideJoin As Boolean
    Private m_HideFilter As Boolean
    ''' <summary>
    ''' Read only while the table is built, so a change takes effect only on the next
    ''' InitializeClasses call.
    ''' </summary>
    Private m_HideNonKeyFields As Boolean
    Private m_AllowExpression As Boolean
    Private m_Conn As PelreTo.PririRia.SmartConnection
    Private m_ServerWaitTime As Integer
    ''' <summary>
    ''' Mouse position at the last armed left press, used as the origin of the 10-pixel drag
    ''' threshold in ug_MouseMove.
    ''' </summary>
    Private prevX, prevY As Integer
    ''' <summary>
    ''' Set by a left press over a draggable cell and cleared on release. A drag can start only
    ''' while this is True.
    ''' </summary>
    Private c_blnGrid1LeftMouseDown As Boolean = False
    ''' <summary>
    ''' One code window created in the constructor and reused for every CODE cell edit. The
    ''' AddTrigger methods forward to this same instance.
    ''' </summary>
    Private cw As CodeWindow
#End Region

    ''' <summary>
    ''' Builds the control without a file structure, so the grid stays unbound until FileStructure
    ''' is set and InitializeClasses is called.
    ''' </summary>
    Public Sub New(ByVal Conn As PelreTo.PririRia.SmartConnection, ByVal WaitTime As Integer)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_DataTable = Nothing
        m_Fs = Nothing
        m_HeaderText = ""
        m_AliasText = ""
        m_HideCode = False
        m_HideJoin = False
        m_HideFilter = False
        m_HideNonKeyFields = False
        m_AllowExpression = False
        m_Conn = Conn
        m_ServerWaitTime = WaitTime
        'Reusable codewindow, used with named delegates
        cw = New CodeWindow(m_Conn, m_ServerWaitTime, True)
        ' The handler is attached once per control because the same window instance serves every
        ' edit.
        AddHandler cw.CodeStoreClick, AddressOf CodeStore_Click

    End Sub

    ''' <summary>
    ''' Builds the control around a file structure and binds the grid at once. m_HideNonKeyFields
    ''' keeps its default of False here, so every field gets a row.
    ''' </summary>
    Public Sub New(ByVal fs As CRFileStructure, ByVal Conn As PelreTo.PririRia.SmartConnection, ByVal WaitTime As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Connection and wait time are stored before InitializeClasses, but only the code window
        ' created below uses them.
        m_Conn = Conn
        m_ServerWaitTime = WaitTime

        m_DataTable = Nothing
        m_Fs = fs
        m_HeaderText = ""
        m_AliasText = ""
        m_HideCode = False
        m_HideJoin = False
        m_HideFilter = False
        m_AllowExpression = False
        ' Runs while AliasText is still blank, so COLUMN values are the bare field names. Setting
        ' AliasText later only changes the header label and leaves these rows as they are.
        InitializeClasses()
        'Reusable codewindow, used with named delegates
        cw = New CodeWindow(m_Conn, m_ServerWaitTime, True)
        AddHandler cw.CodeStoreClick, AddressOf CodeStore_Click

    End Sub

#Region "Properties"
    ''' <summary>
    ''' Requires an active cell with a non-Nothing value; reading it otherwise raises an exception.
    ''' </summary>
    Public ReadOnly Property ActiveCellValue() As String
        Get
            Return ug.ActiveCell.Value.ToString
        End Get
    End Property

    ''' <summary>
    ''' Height of the first row. When there are no rows, indexing row 0 throws and the whole grid
    ''' height is returned instead.
    ''' </summary>
    Public ReadOnly Property GridRowHeight() As Integer
        Get
            Dim intHeight As Integer

            Try
                intHeight = ug.Rows(0).Height
            Catch ex As Exception
                intHeight = ug.Height
            End Try

            Return intHeight
        End Get
    End Property

    ''' <summary>
    ''' Falls back to 0 if the grid's row collection cannot be read.
    ''' </summary>
    Public ReadOnly Property GridRowCount() As Integer
        Get
            Dim intRow As Integer

            Try
                intRow = ug.Rows.Count
            Catch ex As Exception
                intRow = 0
            End Try

            Return intRow
        End Get
    End Property

    Public Property HideFilter() As Boolean
        Get
            Return m_HideFilter
        End Get
        Set(ByVal value As Boolean)
            m_HideFilter = value
        End Set
    End Property

    Public Property AllowExpression() As Boolean
        Get
            Return m_AllowExpression
        End Get
        Set(ByVal value As Boolean)
            m_AllowExpression = value
        End Set
    End Property

    ''' <summary>
    ''' Shows or hides the join button at once, together with storing the flag.
    ''' </summary>
    Public Property HideJoin() As Boolean
        Get
            Return m_HideJoin
        End Get
        Set(ByVal Value As Boolean)
            m_HideJoin = Value
            If m_HideJoin Then
                btnJoin.Visible = False
            Else
                btnJoin.Visible = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the clear button's visibility directly, with no backing field.
    ''' </summary>
    Public Property ClearButtonVisible() As Boolean
        Get
            Return btnClear.Visible
        End Get
        Set(ByVal Value As Boolean)
            btnClear.Visible = Value
        End Set
    End Property

    Public Property HideNonKeyFields() As Boolean
        Get
            Return m_HideNonKeyFields
        End Get
        Set(ByVal Value As Boolean)
            m_HideNonKeyFields = Value
        End Set
    End Property

    ''' <summary>
    ''' Applies at once when the CODE column exists. Before the grid is bound, the column lookup
    ''' throws and is ignored, and ug_InitializeLayout applies the stored flag when the layout is
    ''' built.
    ''' </summary>
    Public Property HideCodeColumn() As Boolean
        Get
            Return m_HideCode
        End Get
        Set(ByVal Value As Boolean)
            m_HideCode = Value
            If m_HideCode Then
                Try
                    ug.DisplayLayout.Bands(0).Columns("CODE").Hidden = True
                Catch ex As Exception

                End Try
            Else
                Try
                    ug.DisplayLayout.Bands(0).Columns("CODE").Hidden = False
                Catch ex As Exception

                End Try
            End If
        End Set
    End Property

    ''' <summary>
    ''' HeaderText and AliasText rebuild the label the same way, so setting them in either order
    ''' gives 'Header (Alias)'; for example, Customers and C give 'Customers (C)'. A blank or
    ''' Nothing alias leaves just the header.
    ''' </summary>
    Public Property HeaderText() As String
        Get
            Return m_HeaderText
        End Get
        Set(ByVal Value As String)
            m_HeaderText = Value
            lblHeader.Text = m_HeaderText
            If Not IsNothing(m_AliasText) AndAlso m_AliasText.Trim <> "" Then
                lblHeader.Text = m_HeaderText & " (" & m_AliasText & ")"
            End If
        End Set
    End Property

    Public Property AliasText() As String
        Get
            Return m_AliasText
        End Get
        Set(ByVal Value As String)
            m_AliasText = Value
            lblHeader.Text = m_HeaderText
            If Not IsNothing(m_AliasText) AndAlso m_AliasText.Trim <> "" Then
                lblHeader.Text = m_HeaderText & " (" & m_AliasText & ")"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Typed as Object but stored in a CRFileStructure field, so a value of any other type fails to
    ''' convert when it is assigned.
    ''' </summary>
    Public Property FileStructure() As Object
        Get
            Return m_Fs
        End Get
        Set(ByVal Value As Object)
            m_Fs = Value
        End Set
    End Property

    Public Property JoinFileStructure() As Object
        Get
            Return m_FsJoinItem
        End Get
        Set(ByVal Value As Object)
            m_FsJoinItem = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting this replaces the field but does not rebind the grid, which stays attached to the
    ''' table bound in InitializeDataTable.
    ''' </summary>
    Public Property DataTable() As DataTable
        Get
            Return m_DataTable
        End Get
        Set(ByVal Value As DataTable)
            m_DataTable = Value
        End Set
    End Property

    Public ReadOnly Property CodeWindow() As CodeWindow
        Get
            Return cw
        End Get
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' These forward to the shared code window. The overload is chosen by the third argument: an
    ''' ArrayList of fields or a single field type string.
    ''' </summary>
    Public Sub AddTrigger(ByVal DataSourceName As String, ByVal AliasName As String, ByVal al As ArrayList)
        cw.AddTrigger(DataSourceName, AliasName, al)
    End Sub

    Public Sub AddTrigger(ByVal AliasName As String, ByVal Fld As String, ByVal FldType As String)
        cw.AddTrigger(AliasName, Fld, FldType)
    End Sub

    Public Sub AddIntellisenseTriggers(ByVal AliasName As String, ByVal Fields As ArrayList)
        cw.AddIntellisenseTriggers(AliasName, Fields)
    End Sub

    ''' <summary>
    ''' Public so it can serve as the handler for the code window's event; it re-raises that event
    ''' to this control's host.
    ''' </summary>
    Public Sub CodeStore_Click()
        RaiseEvent CodeStoreClick()
    End Sub

    ''' <summary>
    ''' Returns False when no file structure is set. The grid appearance and cursor are applied in
    ''' either case, and only the table build depends on the file structure.
    ''' </summary>
    Public Function InitializeClasses() As Boolean
        Dim blnSuccess As Boolean = True
        Dim str As IO.Stream = Nothing

        If IsNothing(m_Fs) Then
            blnSuccess = False
        End If

        If blnSuccess Then
            InitializeDataTable()
        End If

        'Appearance definitions for the textbox
        ug.DisplayLayout.Override.CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        ug.DisplayLayout.Override.CellAppearance.BackColor = Color.Silver
        ug.DisplayLayout.Override.CellAppearance.BackColor2 = Color.White
        ug.DisplayLayout.Override.CellAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        ug.DisplayLayout.Override.HeaderAppearance.ForeColor = Color.Black
        ug.DisplayLayout.Override.HeaderAppearance.BackColor = Color.Gray
        ug.DisplayLayout.Override.HeaderAppearance.BackColor2 = Color.Silver
        ug.DisplayLayout.Override.HeaderAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        ug.DisplayLayout.Override.ActiveCellAppearance.BackColor = Color.Blue
        ug.DisplayLayout.Override.ActiveCellAppearance.BackColor2 = Color.White
        ug.DisplayLayout.Override.ActiveCellAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        ug.DisplayLayout.Override.SelectedCellAppearance.BackColor = Color.Blue
        ug.DisplayLayout.Override.SelectedCellAppearance.BackColor2 = Color.White
        ug.DisplayLayout.Override.SelectedCellAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        ug.DisplayLayout.ScrollStyle = ScrollStyle.Immediate

        ' Loads a cursor embedded as a manifest resource. If the resource is missing the default
        ' cursor stays, and any load error is swallowed; the stream is closed in Finally after the
        ' cursor has been created from it.
        Try
            str = Me.GetType().Assembly.GetManifestResourceStream("CRJoin.harrow.cur")
            If Not IsNothing(str) Then
                ug.Cursor = New Cursor(str)
            End If
        Catch ex As Exception

        Finally
            If Not IsNothing(str) Then
                str.Close()
            End If
        End Try

        Return blnSuccess
    End Function

    ''' <summary>
    ''' Recreates the table from the current file structure, alias text and key filter, then binds
    ''' it to the grid.
    ''' </summary>
    Private Sub InitializeDataTable()
        Dim code As DataColumn  '// Database code for column [Code]
        Dim column As DataColumn '// Table column name [ColumnAlias]
        Dim exp As DataColumn '// Is this an expression

        Dim dr As DataRow
        Dim fs As FileStructure

        m_DataTable = Nothing

        m_DataTable = New DataTable("CRXForm")

        code = New DataColumn("CODE", GetType(String))
        code.MaxLength = 1024000  '//Always 1024000, regardless of the actual server setting
        m_DataTable.Columns.Add(code)

        column = New DataColumn("COLUMN", GetType(String))
        column.MaxLength = 128
        m_DataTable.Columns.Add(column)

        exp = New DataColumn("EXPRESSION", GetType(Boolean))
        m_DataTable.Columns.Add(exp)

        ' One row per file structure entry, in entry order. With HideNonKeyFields set, only
        ' entries flagged IsKey are added, although a row is still created for every entry.
        For Each fs In m_Fs
            dr = m_DataTable.NewRow
            dr("COLUMN") = fs.AliasColumnName
            '// If I Hide the columns, then all the columns will need aliases, as will
            '// any joins/filters that occur within joined files
            If Not IsNothing(m_AliasText) AndAlso m_AliasText.Trim <> "" Then
                ' With alias ' ORD ' and field 'Amount ' the value becomes 'ORD.Amount', with both
                ' parts trimmed; without an alias the field name is used untrimmed.
                dr("COLUMN") = m_AliasText.Trim & "." & fs.AliasColumnName.Trim
            End If
            dr("CODE") = fs.Code
            dr("EXPRESSION") = fs.AsExpression
            If m_HideNonKeyFields Then
                If fs.IsKey Then
                    m_DataTable.Rows.Add(dr)
                End If
            Else
                m_DataTable.Rows.Add(dr)
            End If
        Next

        ' Binding fires the grid's InitializeLayout and InitializeRow handlers, which size the
        ' columns and colour the key rows.
        ug.DataSource = m_DataTable
        ug.DataBind()

    End Sub

    ''' <summary>
    ''' Sets CODE on every row whose COLUMN has the form SECTION.FIELD with FIELD equal to
    ''' MatchColumn, ignoring case. Without ShouldOverwrite only rows with blank CODE are filled, so
    ''' existing code is kept. A COLUMN value with no period, such as an unaliased one, never
    ''' matches.
    ''' </summary>
    Public Sub UpdateCodeForMatchedColumnName(ByVal MatchColumn As String, ByVal Code As String, ByVal ShouldOverwrite As Boolean)
        Dim dr As DataRow
        Dim strColumn As String
        Dim strColumnAlias As String
        Dim strCode As String
        Dim arr() As String
        Dim ex As Exception
        'Loop through all of the data rows
        If m_DataTable.Rows.Count > 0 Then
            For Each dr In m_DataTable.Rows
                'Get the column alias
                Try
                    strColumn = CType(dr("COLUMN"), String)
                Catch ex
                    strColumn = ""
                End Try

                'Get the current value in the code column
                Try
                    strCode = CType(dr("CODE"), String)
                Catch ex
                    strCode = ""
                End Try

                If strColumn.Trim <> "" Then
                    'Split the Column Alias on the '.'
                    arr = strColumn.Split(CType(".", Char))

                    'Must be of the SECTION.FIELD form...so split it on the period
                    If arr.GetUpperBound(0) >= 1 Then
                        ' Only the part after the first period is compared, so 'A.B.C' compares
                        ' 'B'. For example, MatchColumn 'amount' matches 'ORD.Amount'.
                        strColumnAlias = arr(1)
                        'See if the field name portion of the column alias matches the fieldname portion of the SECTION.FIELD from the parameter
                        If strColumnAlias.ToUpper = MatchColumn.ToUpper Then
                            If ShouldOverwrite Then
                                'Doesn't matter what is currently in the code column, we are overwriting it
                                dr("CODE") = Code
                            Else
                                ' Code made only of whitespace counts as blank and is replaced.
                                If strCode.Trim = "" Then
                                    'Column name matches, so update the CODE
                                    dr("CODE") = Code
                                End If
                            End If

                        End If
                    End If
                End If
            Next dr
        End If
    End Sub

    ''' <summary>
    ''' Repaint errors are swallowed, so callers can invoke this at any time.
    ''' </summary>
    Public Sub ForceGridRefresh()
        Try
            ug.Refresh()
        Catch ex As Exception

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Opens the shared code window for the clicked CODE cell. It looks up the field's VB type,
    ''' fills in the header, footer, caption and current code, and shows the window modally. Code
    ''' and the expression flag are copied back only when Status is true afterwards.
    ''' </summary>
    Private Sub ug_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ug.ClickCellButton
        Dim entry As FileStructure
        Dim strType As String = ""
        Dim strColumnAlias As String
        Dim strColumnName As String
        Dim arr() As String

        Dim dr As UltraGridRow

        dr = e.Cell.Row
        strColumnAlias = dr.Cells("COLUMN").Text

        If IsNothing(cw) Then Exit Sub

        'Find the column name and type and set them into the code window
        If Not IsNothing(m_Fs) Then
            'Column alias is always of the file type 'SECTION.COLUMN'
            'so break it apart so only [COLUMN] is compared to the alias in the file structure

            arr = strColumnAlias.Split(CType(".", Char))

            ' Only a name with exactly two parts is looked up, so 'ORD.Amount' searches for
            ' 'Amount'. An unaliased name, or one with more periods, leaves the type blank. When
            ' several entries share the name, the last one wins.
            If arr.GetUpperBound(0) = 1 Then
                strColumnName = arr(1)
                For Each entry In m_Fs
                    If entry.AliasColumnName = strColumnName Then
                        strType = entry.MapDataTypeToVB
                    End If
                Next
            End If

        End If

        cw.HeaderHelp = "Code Window"
        cw.DescriptiveHelp = "Write any VB.NET code to transform your data"

        cw.CodeText = e.Cell.Value
        cw.OutputAsExpression = ug.ActiveRow.Cells("EXPRESSION").Value
        cw.WindowCaption = "Code Window [Output to: " & strColumnAlias & "]"
        cw.OriginalColumnName = strColumnAlias
        cw.OriginalColumnType = strType.Trim()

        ' In expression mode the function header always returns String. Otherwise the header reads
        ' 'Public Function ORD.Amount() As ' followed by the mapped type, which is blank when no
        ' entry matched.
        If cw.OutputAsExpression Then
            cw.HeaderText = "Public Function " & strColumnAlias & "() As String"
        Else
            cw.HeaderText = "Public Function " & strColumnAlias & "() As " & strType.Trim()
        End If
        cw.FooterText = "End Function"

        If m_AllowExpression Then
            cw.ShowExpression = True
        Else
            cw.ShowExpression = False
        End If

        cw.ShowDialog()

        ' When Status is false, the cell and the flag stay unchanged and no event is raised.
        If cw.Status Then
            e.Cell.Value = cw.CodeText
            ug.ActiveRow.Cells("EXPRESSION").Value = cw.OutputAsExpression
            RaiseEvent GridCellSelected(Me)
        End If

        'Don't know why I need to do this, however, otherwise after hitting the button
        'the 1st time, you have to click elsewhere in the workspace and drag-and-drop no longer
        'works
        e.Cell.Activated = False
    End Sub

    ''' <summary>
    ''' Spreads the grid's client width evenly over the columns, then sets the captions, edit styles
    ''' and visibility of CODE, COLUMN and EXPRESSION.
    ''' </summary>
    Private Sub ug_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ug.InitializeLayout
        Dim i As Integer = 0
        Dim iTotalWidth As Integer

        iTotalWidth = e.Layout.ColScrollRegions(0).GetClientWidth(e.Layout.RowScrollRegions(0))

        '//Count the number of visible columns
        Dim column As UltraGridColumn
        ' The divisor counts the columns visible at this point. EXPRESSION is hidden further down,
        ' so on a first layout all three columns are counted; for example, a 600-pixel client
        ' width gives each column 200.
        For Each column In e.Layout.Bands(0).Columns
            If Not column.Hidden Then i += 1
        Next

        '//Set the appropriate width for each column
        For Each column In e.Layout.Bands(0).Columns
            ' Every column, hidden or not, gets the same width, with CType rounding the quotient
            ' to an integer.
            column.Width = CType(iTotalWidth / i, Integer)
        Next

        'Hide column columns
        If m_HideCode Then
            e.Layout.Bands(0).Columns("CODE").Hidden = True
        Else
            e.Layout.Bands(0).Columns("CODE").Hidden = False
        End If

        ' CODE cells cannot be typed into. Their edit button opens the code window in
        ' ug_ClickCellButton, and drops also write to them.
        e.Layout.Bands(0).Columns("CODE").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        e.Layout.Bands(0).Columns("CODE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton

        e.Layout.Bands(0).Columns("CODE").Header.Caption = "Value/Code"
        e.Layout.Bands(0).Columns("CODE").Header.Appearance.BackColor = Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer))
        e.Layout.Bands(0).Columns("CODE").Header.Appearance.BackColor2 = Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(214, Byte), Integer))
        e.Layout.Bands(0).Columns("CODE").Header.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        e.Layout.Bands(0).Columns("CODE").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        ' COLUMN is read-only as well. ug_DragDrop refuses drops onto it by matching the 'Column'
        ' caption set below, so changing that caption changes that check.
        e.Layout.Bands(0).Columns("COLUMN").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

        e.Layout.Bands(0).Columns("COLUMN").Header.Caption = "Column"
        e.Layout.Bands(0).Columns("COLUMN").Header.Appearance.BackColor = Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer))
        e.Layout.Bands(0).Columns("COLUMN").Header.Appearance.BackColor2 = Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(214, Byte), Integer))
        e.Layout.Bands(0).Columns("COLUMN").Header.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical

        e.Layout.Bands(0).Columns("COLUMN").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter

        ' EXPRESSION is always hidden. It is changed only through the code window and by the clear
        ' button.
        e.Layout.Bands(0).Columns("EXPRESSION").Hidden = True

        ' Extended cell selection lets several cells be selected for dragging, and a click selects
        ' a cell instead of entering edit mode.
        With e.Layout.Override
            .SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Extended
            .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        End With

        ' Drops are accepted only while the CODE column is shown.
        If Not m_HideCode Then ug.AllowDrop = True Else ug.AllowDrop = False

    End Sub

    ''' <summary>
    ''' Bolds the COLUMN cell and colours it dark blue when the row matches a key entry. Each
    ''' entry's display name is rebuilt with the current alias, the same way InitializeDataTable
    ''' builds it, and the last entry with a matching name decides.
    ''' </summary>
    Private Sub ug_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ug.InitializeRow
        'Make key fields a different color from non-key fields
        Dim blnKeyField As Boolean = False
        Dim strColumnAlias As String
        Dim fs As FileStructure
        Dim strColumn As String

        strColumnAlias = CType(e.Row.Cells("COLUMN").Value, String)

        If Not IsNothing(m_Fs) Then
            For Each fs In m_Fs
                'Check to see if we are excluding any of the Aliases from the columns (i.e., alias=FILE.COL)
                'So, we want to change the alias to only be the column name
                strColumn = fs.AliasColumnName
                If Not IsNothing(m_AliasText) AndAlso m_AliasText.Trim <> "" Then
                    strColumn = m_AliasText.Trim & "." & fs.AliasColumnName.Trim
                End If
                If strColumn = strColumnAlias Then
                    blnKeyField = fs.IsKey
                End If
            Next fs
        End If

        If blnKeyField Then
            e.Row.Cells("COLUMN").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.[True]
            e.Row.Cells("COLUMN").Appearance.ForeColor = Color.DarkBlue
        Else
            e.Row.Cells("COLUMN").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.[False]
            e.Row.Cells("COLUMN").Appearance.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Draws the header itself: a vertical silver-to-white gradient, a raised 3D border and the
    ''' label text in bold, inset 5 pixels. The font and brushes created here are disposed at the
    ''' end.
    ''' </summary>
    Private Sub lblHeader_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblHeader.Paint
        Dim g As Graphics = e.Graphics
        Dim rectTitleBar As New Rectangle(0, 0, lblHeader.Width, lblHeader.Height)
        Dim fBold As New Font(lblHeader.Font, FontStyle.Bold)
        Dim br As Brush = New SolidBrush(Color.Black)
        Dim brGrad As Drawing2D.LinearGradientBrush

        brGrad = New Drawing2D.LinearGradientBrush(rectTitleBar, Color.Silver, Color.White, Drawing2D.LinearGradientMode.Vertical)

        g.FillRectangle(brGrad, rectTitleBar)
        ControlPaint.DrawBorder3D(g, rectTitleBar, Border3DStyle.Raised)

        g.DrawString(lblHeader.Text, fBold, br, 5.0F, 5.0F)
        fBold.Dispose()
        br.Dispose()
        brGrad.Dispose()
    End Sub

    ''' <summary>
    ''' Arms dragging on a left press that falls inside the grid, clear of its rightmost 25 pixels,
    ''' and lands on a cell. A press on a COLUMN cell while CODE is shown does not arm it, so with
    ''' CODE visible only CODE cells start a drag.
    ''' </summary>
    Private Sub ug_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ug.MouseDown
        '// Store left mouse down flag, if necessary
        Dim cell As UltraGridCell
        Dim uiElem As Infragistics.Win.UIElement

        Select Case e.Button
            Case MouseButtons.Left
                '// The following condition clause is to eliminate
                '// the right most border since attempting to set
                '// the activecell at this point will throw an
                '// exception that will freeze the application UI
                If e.X <= ug.Width - 25 Then
                    prevX = e.X
                    prevY = e.Y
                    uiElem = ug.DisplayLayout.UIElement.ElementFromPoint(New Point(e.X, e.Y))
                    cell = CType(uiElem.GetContext(GetType(UltraGridCell)), UltraGridCell)
                    If Not cell Is Nothing Then
                        ' 'And' evaluates both sides, so the column key is read even when CODE is
                        ' hidden.
                        If (Not m_HideCode) And (cell.Column.Key = "COLUMN") Then
                            c_blnGrid1LeftMouseDown = False
                        Else
                            c_blnGrid1LeftMouseDown = True
                        End If
                    Else
                        c_blnGrid1LeftMouseDown = False
                    End If
                Else
                    c_blnGrid1LeftMouseDown = False
                End If
                cell = Nothing
                uiElem = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' Starts a copy drag once the pointer has moved more than 10 pixels on either axis from the
    ''' press point; moving from (40,20) to (52,22) qualifies because 12 &gt; 10. DoDragDrop blocks
    ''' until the drop ends.
    ''' </summary>
    Private Sub ug_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ug.MouseMove
        Select Case e.Button
            Case MouseButtons.Left
                '// The following condition clause is to eliminate
                '// the right most border since attempting to set
                '// the activecell at this point will throw an
                '// exception that will freeze the application UI
                If ((c_blnGrid1LeftMouseDown) _
                    AndAlso ((Math.Abs(e.X - prevX) > 10) _
                    Or (Math.Abs(e.Y - prevY) > 10))) _
                    AndAlso (e.X <= ug.Width - 25) Then
                    'refuse to begin drag if left mouse button was never pressed
                    ug.DoDragDrop(GetSelectedData(ug), DragDropEffects.Copy)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Releasing the button disarms dragging, so a later move cannot start a drag without a new
    ''' press.
    ''' </summary>
    Private Sub ug_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ug.MouseUp
        '// disable drag and drop
        c_blnGrid1LeftMouseDown = False
    End Sub

    ''' <summary>
    ''' Packs the selected cells as tilde-separated text, sorted by row and then column. Each row
    ''' starts at the leftmost selected column, and a gap between selected columns adds empty
    ''' fields. Rows are not separated by line breaks: (0,0 'A') and (0,2 'C') give 'A~~C', while
    ''' (0,1 'X') and (1,1 'Y') give 'X~Y'. A newline and a NUL end the text.
    ''' </summary>
    Private Function GetSelectedData(ByVal ugData As UltraGrid) As DataObject
        '// Retrieve the current selection from the grid and store as a string
        Dim sb As New System.Text.StringBuilder
        Dim b() As Byte
        Dim ms As System.IO.MemoryStream
        Dim oData As DataObject
        '// Copy the ul  infragistics multirow selection into My CellData array
        Dim aCells() As CellData
        Dim x As Integer, y As Integer
        Dim deltaColumns As Long, c As Integer
        Dim minColumnIndex As Long, maxColumnIndex As Long, I As Long
        Dim ed As UltraGridCell
        If ug.Selected.Cells.Count > 0 Then
            ReDim aCells(ug.Selected.Cells.Count - 1)

            ' minColumnIndex starts at Long.MaxValue so that the first cell always lowers it.
            minColumnIndex = Long.MaxValue
            maxColumnIndex = 0

            For Each ed In ug.Selected.Cells
                aCells(I).RowIndex = ed.Row.Index
                aCells(I).ColIndex = ed.Column.Index
                ' Only String and Decimal columns give text. Others, such as the Boolean
                ' EXPRESSION column, leave Text as Nothing, which appends as an empty field.
                Select Case ed.Column.DataType.ToString
                    Case GetType(String).ToString
                        aCells(I).Text = CStr(ed.Value)
                    Case GetType(Decimal).ToString
                        Dim decVal As Decimal = CType(ed.Value, Decimal)
                        aCells(I).Text = decVal.ToString
                End Select
                If aCells(I).ColIndex < minColumnIndex Then minColumnIndex = aCells(I).ColIndex
                If aCells(I).ColIndex > maxColumnIndex Then maxColumnIndex = aCells(I).ColIndex
                I += 1
            Next ed

            '// Sort by row, then column, and insert tab stops between selected cells (~c)
            '//   (used for pasting to excel)
            Array.Sort(aCells, Me)     '// Me is IComparer

            ' The walk starts at the first sorted row, with x at the leftmost selected column; x
            ' tracks the column the next field will occupy.
            y = aCells(aCells.GetLowerBound(0)).RowIndex
            x = minColumnIndex
            For c = aCells.GetLowerBound(0) To aCells.GetUpperBound(0)
                If aCells(c).RowIndex <> y Then
                    y = aCells(c).RowIndex
                    x = minColumnIndex
                End If

                ' Each skipped column appends one empty field, so x=0 with ColIndex 2 appends two
                ' tildes before the cell text.
                If x < aCells(c).ColIndex Then
                    deltaColumns = aCells(c).ColIndex - x
                    For I = 1 To deltaColumns
                        x += 1
                        sb.Append("~")
                    Next I
                End If

                sb.Append(aCells(c).Text & "~")
                x += 1
            Next c
            ' The trailing separator is dropped once for the whole selection, and then a single
            ' newline ends it.
            sb.Remove(sb.Length - 1, 1)   '// remove the last '~' char
            sb.Append(System.Environment.NewLine)

        End If

        'Add terminating NULL
        sb.Append(ChrW(0))

        ' The UTF-8 bytes are wrapped in a MemoryStream because ug_DragDrop reads the CSV format
        ' back as a MemoryStream through a StreamReader.
        b = System.Text.Encoding.UTF8.GetBytes(sb.ToString)

        ms = New System.IO.MemoryStream(b)
        oData = New DataObject
        oData.SetData(DataFormats.CommaSeparatedValue, True, ms)

        Return oData
    End Function

    ''' <summary>
    ''' Shows Copy only while the data carries the CSV format and the pointer, converted from screen
    ''' to client coordinates, is over a grid cell. The cast requires e.Data to be a Windows Forms
    ''' DataObject.
    ''' </summary>
    Private Sub ug_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ug.DragOver
        '// Defines whether a drop is to be allowed and gives the user feedback
        '// on the drop (such as shape of pointer and whether drop is allowed).
        Dim pt As Point
        Dim cell As UltraGridCell
        Dim ug1 As UltraGrid
        Dim data As DataObject
        Dim uiElem As Infragistics.Win.UIElement

        ug1 = CType(sender, UltraGrid)
        data = CType(e.Data, System.Windows.Forms.DataObject)

        If data.GetDataPresent(DataFormats.CommaSeparatedValue, True) Then
            '// Find the current cell about the mouse location to determine
            '// whether to drop data at that cell.
            '// The drag statement gives actual cursor position
            '//   while the point structure holds the translated point.
            pt = ug1.PointToClient(New Point(e.X, e.Y))
            uiElem = ug1.DisplayLayout.UIElement.ElementFromPoint(pt)
            cell = CType(uiElem.GetContext(GetType(UltraGridCell)), UltraGridCell)
            If Not cell Is Nothing Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' Sets Copy on entry for CSV data and otherwise leaves the effect as it came; ug_DragOver then
    ''' decides cell by cell.
    ''' </summary>
    Private Sub ug_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ug.DragEnter
        '// A drag and drop operation has started
        Dim data As DataObject
        data = CType(e.Data, System.Windows.Forms.DataObject)
        If data.GetDataPresent(DataFormats.CommaSeparatedValue, True) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Writes the dropped values into the target column, starting at the drop cell and moving down
    ''' one sibling row per tilde-separated value. It stops at the first empty value or at the last
    ''' row.
    ''' </summary>
    Private Sub ug_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ug.DragDrop
        '// reference to the current grid
        Dim ug As UltraGrid = DirectCast(sender, UltraGrid)

        '// find the current cell about the mouse location to determine
        '// whether to drop data at that cell
        Dim uiElem As Infragistics.Win.UIElement = ug.DisplayLayout.UIElement.ElementFromPoint(ug.PointToClient(New Point(e.X, e.Y)))
        Dim cell As UltraGridCell = CType(uiElem.GetContext(GetType(UltraGridCell)), UltraGridCell)

        ' Drops onto the COLUMN column, identified by its caption, are ignored.
        If cell.Column.Header.Caption = "Column" Then Exit Sub

        '// If we have a current celll
        If Not cell Is Nothing Then
            '// get the current dataobject from the registered format
            Dim data As DataObject = DirectCast(e.Data, DataObject)
            Dim strRows() As String = data.GetFormats(True)
            Dim msPassed As System.IO.MemoryStream
            Dim sr As System.IO.StreamReader

            Dim sCellContent As String
            If data.GetDataPresent(DataFormats.CommaSeparatedValue, True) Then

                msPassed = CType(data.GetData(DataFormats.CommaSeparatedValue, True), System.IO.MemoryStream)

                Dim ugcStartCell As UltraGridCell
                ugcStartCell = cell

                sr = New System.IO.StreamReader(msPassed)
                sCellContent = sr.ReadToEnd

                ' Strips the terminating NUL added by GetSelectedData. The trailing newline stays
                ' part of the last value.
                If sCellContent.Chars(sCellContent.Length - 1) = Chr(0) Then sCellContent = sCellContent.Substring(0, sCellContent.Length - 1)

                Dim astrbuf() As String
                Dim strBuf As String
                strBuf = ""
                Dim x As Integer = 0

                ' This runs a single pass, because sCellContent is set to Nothing at the end of
                ' the first one.
                Do While Not sCellContent Is Nothing
                    x = 0
                    astrbuf = sCellContent.Split("~"c)
                    If astrbuf.GetUpperBound(0) >= 0 Then
                        strBuf = astrbuf(x)
                    End If

                    ' An empty value ends the fill. For 'A~~C' only 'A' is written, because the
                    ' second field is empty.
                    Do While strBuf <> ""
                        Select Case cell.Column.DataType.ToString
                            Case GetType(String).ToString
                                ' String cells get 'Return ' put in front unless the text already
                                ' contains 'Return' (case-sensitive), so '5' becomes 'Return 5'
                                ' and 'Return x' is kept as is.
                                If InStr(strBuf, "Return", CompareMethod.Binary) = 0 Then
                                    cell.Value = "Return " & strBuf
                                Else
                                    cell.Value = strBuf
                                End If
                            Case GetType(Decimal).ToString
                                Try
                                    ' Text that is not a number falls back to 0 in a Decimal cell.
                                    cell.Value = CDec(strBuf)
                                Catch ex As Exception
                                    cell.Value = 0
                                End Try
                            Case Else
                                cell.Value = strBuf
                        End Select

                        ' Stops at the last row, so any values left over are discarded.
                        If Not cell.Row.HasNextSibling Then Exit Do

                        Dim drNext As UltraGridRow
                        drNext = cell.Row.GetSibling(SiblingRow.Next)
                        'Get the cell in the same column from the next row
                        cell = drNext.Cells(ugcStartCell.Column.Index)
                        x += 1
                        strBuf = ""
                        Try
                            If x > astrbuf.GetUpperBound(0) Then
                                strBuf = ""
                            Else
                                strBuf = astrbuf(x)
                            End If
                        Catch ex As Exception

                        End Try
                    Loop

                    sCellContent = Nothing
                Loop
            End If

            RaiseEvent JoinDataChanged(Me)
        End If
    End Sub

    ''' <summary>
    ''' Orders CellData by RowIndex and then ColIndex, with equal positions comparing as 0.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim xData As CellData, yData As CellData
        xData = CType(x, CellData)
        yData = CType(y, CellData)

        If xData.RowIndex < yData.RowIndex Then
            Return -1
        ElseIf xData.RowIndex = yData.RowIndex Then
            If xData.ColIndex < yData.ColIndex Then
                Return -1
            ElseIf xData.ColIndex = yData.ColIndex Then
                Return 0
            Else
                Return 1
            End If
        Else
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Every cell activation notifies the host, including the one caused by clicking a CODE button.
    ''' </summary>
    Private Sub ug_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ug.AfterCellActivate
        RaiseEvent GridCellSelected(Me)
    End Sub

    ''' <summary>
    ''' Same drawn look as the header label: a gradient, a raised border and bold text inset 5
    ''' pixels.
    ''' </summary>
    Private Sub lblFooter_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblFooter.Paint
        Dim g As Graphics = e.Graphics
        Dim rectTitleBar As New Rectangle(0, 0, lblFooter.Width, lblFooter.Height)
        Dim fBold As New Font(lblFooter.Font, FontStyle.Bold)
        Dim br As Brush = New SolidBrush(Color.Black)
        Dim brGrad As Drawing2D.LinearGradientBrush

        brGrad = New Drawing2D.LinearGradientBrush(rectTitleBar, Color.Silver, Color.White, Drawing2D.LinearGradientMode.Vertical)

        g.FillRectangle(brGrad, rectTitleBar)
        ControlPaint.DrawBorder3D(g, rectTitleBar, Border3DStyle.Raised)

        g.DrawString(lblFooter.Text, fBold, br, 5.0F, 5.0F)
        fBold.Dispose()
        br.Dispose()
        brGrad.Dispose()
    End Sub

    Private Sub btnJoin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJoin.Click
        RaiseEvent JoinIconClick(Me)
    End Sub

    ''' <summary>
    ''' After a Yes answer, empties CODE and resets EXPRESSION on every table row. A row that fails
    ''' is skipped silently, the grid is repainted only when the table has rows, and no change event
    ''' is raised.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        '// Go through the grid and clear out the values in the CODE column
        Dim dr As DataRow

        If MsgBox("Do you want to clear all of the VB.NET mapping code for this object?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Try
                If m_DataTable.Rows.Count > 0 Then
                    For Each dr In m_DataTable.Rows
                        Try
                            dr("CODE") = ""
                            dr("EXPRESSION") = False
                        Catch ex As Exception

                        End Try
                    Next dr
                    ug.Refresh()
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

End Class
