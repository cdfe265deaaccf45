' A modal editor for the formula of a calculated field that belongs either to a pivot grid field
' or to a grid column, depending on which constructor was used. The user builds the expression in
' txtCode by typing, by clicking the operator buttons, by double-clicking a field (inserted as
' <Field>) or by picking from a popup menu; hovering a menu entry shows its signature and stores
' it, and clicking the entry inserts that stored text at the caret. On OK the form first writes
' the summary type, format string and unbound type onto the target field. It then flattens the
' expression, qualifies IIF and strips the angle brackets from known field names. The result goes
' into a PivotGridFunction that the owning report form's LoadFunctionClass compiles, and any
' returned text is shown as a compile error that keeps the dialog open. Callers set the properties
' before showing the form and read Status, FunctionName, CleanCode and the others after it closes.
Imports DevExpress.XtraPivotGrid
Imports NorteVo

Public Class PivotGridFunctionBuilder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Signature text of the most recently highlighted popup-menu entry.
    ''' BarManager1_HighlightedLinkChanged writes it and InsertPredefinedFunction inserts it, so a
    ''' click depends on the highlight event having fired first for that entry.
    ''' </summary>
    Private m_LastSelectedFunctionString As String
    ''' <summary>
    ''' Becomes True only at the end of a successful btnOK_Click. Load and Cancel set it to False,
    ''' so a closed dialog reports False unless the formula compiled.
    ''' </summary>
    Private m_Status As Boolean
    ''' <summary>
    ''' Field names offered in lstFields; btnOK_Click uses them again to turn &lt;Name&gt; markers
    ''' into bare names. Both loops read each element into a String variable, so the list is
    ''' expected to hold strings.
    ''' </summary>
    Private m_FieldList As ArrayList
    ''' <summary>
    ''' Set together with m_FunctionName by the FunctionName setter, and not touched by btnOK_Click.
    ''' After an edit it therefore still holds the name the dialog was opened with, while
    ''' m_FunctionName holds the edited one.
    ''' </summary>
    Private m_OriginalFunctionName As String
    Private m_FunctionName As String
    ''' <summary>
    ''' The expression exactly as typed, including line breaks and &lt;Field&gt; markers. It is
    ''' captured from txtCode on OK and shown again when a caller assigns OriginalCode.
    ''' </summary>
    Private m_OriginalCode As String
    ''' <summary>
    ''' The flattened expression built in btnOK_Click, without line breaks, tabs or field brackets
    ''' and with IIF qualified. It is the code handed to PivotGridFunction.
    ''' </summary>
    Private m_CleanCode As String
    ''' <summary>
    ''' Text name of the aggregation (Sum, Average, Min and so on). LoadSummaryType fills it from
    ''' the target field and GetSummaryType fills it from the combo at OK time.
    ''' </summary>
    Private m_SummaryType As String
    Private m_FormatString As String
    ''' <summary>
    ''' Error text supplied by the caller and only displayed by btnShowLastRuntimeError_Click;
    ''' nothing in this form fills it.
    ''' </summary>
    Private m_LastRuntimeError As String
    ''' <summary>
    ''' Target pivot field; the pivot constructor sets this and m_PivotReportForm and clears the
    ''' grid pair. Every method checks the pivot pair before the grid pair.
    ''' </summary>
    Private m_PivotField As DevExpress.XtraPivotGrid.PivotGridField
    Private m_GridField As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' Owner whose LoadFunctionClass compiles the function on OK; only one of the two owner
    ''' references is set, matching the target type.
    ''' </summary>
    Private m_PivotReportForm As QueryDesignObjects.PivotReportForm
    Private m_GridReportForm As QueryDesignObjects.GridReportForm


    ''' <summary>
    ''' Pivot-grid variant. The field object is stored and changed in place on OK, so summary,
    ''' format and unbound-type changes land directly on the caller's field.
    ''' </summary>
    Public Sub New(ByVal Fields As ArrayList, ByVal frm As QueryDesignObjects.PivotReportForm, ByRef PivotField As DevExpress.XtraPivotGrid.PivotGridField)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_FieldList = Fields
        ' Storing the pivot pair and clearing the grid pair makes every If/ElseIf in the form take
        ' the pivot branch.
        m_PivotField = PivotField
        m_PivotReportForm = frm
        ' Nulling the grid pair keeps a grid branch from ever running for a pivot dialog.
        m_GridField = Nothing
        m_GridReportForm = Nothing

    End Sub

    ''' <summary>
    ''' Grid-column variant. It mirrors the pivot constructor and changes the column object in place
    ''' on OK.
    ''' </summary>
    Public Sub New(ByVal Fields As ArrayList, ByVal frm As QueryDesignObjects.GridReportForm, ByRef ColField As DevExpress.XtraGrid.Columns.GridColumn)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_FieldList = Fields
        ' The pivot pair is cleared first because every If/ElseIf checks the pivot field before
        ' the grid field.
        m_PivotField = Nothing
        m_PivotReportForm = Nothing
        ' Stored column whose SummaryItem, DisplayFormat and UnboundType are overwritten by
        ' btnOK_Click.
        m_GridField = ColField
        m_GridReportForm = frm

    End Sub

    ''' <summary>
    ''' Runs after the caller has set properties, so anything it writes here overrides earlier
    ''' assignments: the format box and the summary combo end up showing the target field's current
    ''' values.
    ''' </summary>
    Private Sub PivotGridFunctionBuilder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Loop variable for copying m_FieldList into the list box.
        Dim FieldName As String

        ' Signature and description labels start blank until a menu entry is highlighted.
        Me.lblFunction.Text = ""
        Me.lblFunctionDesc.Text = ""

        ' The popup menu is built on every load and wires each entry to InsertPredefinedFunction.
        Me.BuildFunctionsPopupMenu()
        ' Cleared so that a menu click before any highlight inserts nothing.
        Me.m_LastSelectedFunctionString = ""
        Me.m_Status = False
        ' Captures txtFormat before it is replaced from the field below, so m_FormatString keeps
        ' any value a caller passed through FormatString until OK refreshes it.
        m_FormatString = Me.txtFormat.Text

        ' Each name is added as a plain string, which lstFields_DoubleClick later reads back
        ' through SelectedValue.
        For Each FieldName In m_FieldList
            Me.lstFields.Items.Add(FieldName)
        Next

        ' The field's own format string replaces whatever the FormatString setter put in the box;
        ' with no target field the caller's value stays.
        If m_PivotField IsNot Nothing Then
            Me.txtFormat.Text = m_PivotField.CellFormat.FormatString
        ElseIf m_GridField IsNot Nothing Then
            ' The grid column's equivalent is DisplayFormat rather than CellFormat.
            Me.txtFormat.Text = m_GridField.DisplayFormat.FormatString
        End If

        ' Selects the combo entry for the field's current aggregation and sets m_SummaryType to
        ' match, defaulting to Sum when there is no target.
        LoadSummaryType()

    End Sub

    ''' <summary>
    ''' True only when OK passed validation and compilation and closed the form.
    ''' </summary>
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    ''' <summary>
    ''' Name the function had before this edit; the FunctionName setter also writes it.
    ''' </summary>
    Public Property OriginalFunctionName() As String
        Get
            Return m_OriginalFunctionName
        End Get
        Set(ByVal Value As String)
            m_OriginalFunctionName = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the stored value, which btnOK_Click refreshes from txtFormat; the setter also fills
    ''' the text box, though Load may overwrite the box from the field.
    ''' </summary>
    Public Property FormatString() As String
        Get
            Return m_FormatString
        End Get
        Set(ByVal Value As String)
            ' The stored value and the text box are set together; Load later reads the box back
            ' into m_FormatString before replacing the box from the field.
            m_FormatString = Value
            txtFormat.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter primes both the current and the original name and shows the name in the caption
    ''' and the name box; OK later replaces m_FunctionName with the possibly edited box text.
    ''' </summary>
    Public Property FunctionName() As String
        Get
            Return m_FunctionName
        End Get
        Set(ByVal Value As String)
            ' Setting both names means an unedited function reports identical current and original
            ' names.
            m_FunctionName = Value
            m_OriginalFunctionName = Value
            ' Window caption shows the function being edited, for example "Function: Margin".
            Me.Text = "Function: " & m_FunctionName
            Me.txtFunctionName.Text = m_FunctionName
        End Set
    End Property

    ''' <summary>
    ''' The setter loads the stored expression, with its &lt;Field&gt; markers, into the editor so
    ''' the user edits the text as first typed.
    ''' </summary>
    Public Property OriginalCode() As String
        Get
            Return m_OriginalCode
        End Get
        Set(ByVal Value As String)
            m_OriginalCode = Value
            Me.txtCode.Text = m_OriginalCode
        End Set
    End Property

    ''' <summary>
    ''' Caller can read the normalized expression after OK; assigning it only sets the field,
    ''' because OK rebuilds it from txtCode.
    ''' </summary>
    Public Property CleanCode() As String
        Get
            Return m_CleanCode
        End Get
        Set(ByVal Value As String)
            m_CleanCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Whatever Value is given, LoadSummaryType then overwrites m_SummaryType in every branch, so
    ''' both the combo and the stored name end up reflecting the target field's current aggregation,
    ''' or Sum with no target.
    ''' </summary>
    Public Property SummaryType() As String
        Get
            Return m_SummaryType
        End Get
        Set(ByVal Value As String)
            m_SummaryType = Value
            LoadSummaryType()
        End Set
    End Property

    ''' <summary>
    ''' Getter returns the combo's visible text, so it matches whatever caption the combo shows
    ''' rather than the names the setter accepts.
    ''' </summary>
    Public Property ReturnType() As String
        Get
            Return Me.cboReturnType.Text
        End Get
        Set(ByVal Value As String)
            ' Index order 0 Numeric, 1 String, 2 DateTime is the same order btnOK_Click and
            ' txtFormat_ButtonClick rely on. Any other value leaves the selection unchanged.
            Select Case Value
                Case "Numeric"
                    cboReturnType.SelectedIndex = 0
                Case "String"
                    cboReturnType.SelectedIndex = 1
                Case "DateTime"
                    cboReturnType.SelectedIndex = 2
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Maps cboApplyTo index 0 to DataLevel and 1 to CellLevel. With any other index, such as -1
    ''' for no selection, no Return runs and the property yields the enum's default value.
    ''' </summary>
    Public Property FunctionType() As PivotGridFunction.FunctionTypes
        Get
            Select Case cboApplyTo.SelectedIndex
                Case 0
                    Return PivotGridFunction.FunctionTypes.DataLevel
                Case 1
                    Return PivotGridFunction.FunctionTypes.CellLevel
            End Select
        End Get
        Set(ByVal Value As PivotGridFunction.FunctionTypes)
            ' Unlisted enum values leave cboApplyTo as it was.
            Select Case Value
                Case PivotGridFunction.FunctionTypes.DataLevel
                    cboApplyTo.SelectedIndex = 0
                Case PivotGridFunction.FunctionTypes.CellLevel
                    cboApplyTo.SelectedIndex = 1
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Plain holder; the caller sets it before showing the form so btnShowLastRuntimeError_Click
    ''' can display it.
    ''' </summary>
    Public Property LastRuntimeError() As String
        Get
            Return m_LastRuntimeError
        End Get
        Set(ByVal Value As String)
            m_LastRuntimeError = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the target's aggregation into the combo using the fixed index order 0 Sum, 1 Average,
    ''' 2 Min, 3 Max, 4 Count, 5 StdDev, 6 StdDevp, 7 Var, 8 Varp. GetSummaryType and
    ''' txtFormat_ButtonClick use the same order, so all three must change together.
    ''' </summary>
    Private Sub LoadSummaryType()

        If m_PivotField IsNot Nothing Then
            ' Example: a pivot field summarised by Max selects index 3 and stores "Max"; any type
            ' not listed falls to Sum.
            Select Case m_PivotField.SummaryType
                Case DevExpress.Data.PivotGrid.PivotSummaryType.Average
                    Me.cboSummaryType.SelectedIndex = 1
                    m_SummaryType = "Average"
                Case DevExpress.Data.PivotGrid.PivotSummaryType.Count
                    Me.cboSummaryType.SelectedIndex = 4
                    m_SummaryType = "Count"
                Case DevExpress.Data.PivotGrid.PivotSummaryType.Max
                    Me.cboSummaryType.SelectedIndex = 3
                    m_SummaryType = "Max"
                Case DevExpress.Data.PivotGrid.PivotSummaryType.Min
                    Me.cboSummaryType.SelectedIndex = 2
                    m_SummaryType = "Min"
                Case DevExpress.Data.PivotGrid.PivotSummaryType.StdDev
                    Me.cboSummaryType.SelectedIndex = 5
                    m_SummaryType = "StdDev"
                Case DevExpress.Data.PivotGrid.PivotSummaryType.StdDevp
                    Me.cboSummaryType.SelectedIndex = 6
                    m_SummaryType = "StdDevp"
                Case DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                    Me.cboSummaryType.SelectedIndex = 0
                    m_SummaryType = "Sum"
                Case DevExpress.Data.PivotGrid.PivotSummaryType.Var
                    Me.cboSummaryType.SelectedIndex = 7
                    m_SummaryType = "Var"
                Case DevExpress.Data.PivotGrid.PivotSummaryType.Varp
                    Me.cboSummaryType.SelectedIndex = 8
                    m_SummaryType = "Varp"
                ' Unlisted pivot summary types show as Sum, and GetSummaryType will then write Sum
                ' back on OK.
                Case Else
                    Me.cboSummaryType.SelectedIndex = 0
                    m_SummaryType = "Sum"
            End Select
        ElseIf m_GridField IsNot Nothing Then
            ' Grid columns map only five aggregations; every other summary item type shows as Sum.
            Select Case m_GridField.SummaryItem.SummaryType
                Case DevExpress.Data.SummaryItemType.Average
                    Me.cboSummaryType.SelectedIndex = 1
                    m_SummaryType = "Average"
                Case DevExpress.Data.SummaryItemType.Count
                    Me.cboSummaryType.SelectedIndex = 4
                    m_SummaryType = "Count"
                Case DevExpress.Data.SummaryItemType.Max
                    Me.cboSummaryType.SelectedIndex = 3
                    m_SummaryType = "Max"
                Case DevExpress.Data.SummaryItemType.Min
                    Me.cboSummaryType.SelectedIndex = 2
                    m_SummaryType = "Min"
                Case DevExpress.Data.SummaryItemType.Sum
                    Me.cboSummaryType.SelectedIndex = 0
                    m_SummaryType = "Sum"
                Case Else
                    Me.cboSummaryType.SelectedIndex = 0
                    m_SummaryType = "Sum"
            End Select
        Else
            Me.cboSummaryType.SelectedIndex = 0
            m_SummaryType = "Sum"
        End If

    End Sub

    ''' <summary>
    ''' Inverse of LoadSummaryType, called only from btnOK_Click. It writes the combo's choice both
    ''' to m_SummaryType and onto the target field, before the formula is compiled.
    ''' </summary>
    Private Sub GetSummaryType()

        If m_PivotField IsNot Nothing Then
            ' Index 0 and any unexpected index such as -1 fall to the Else branch and mean Sum.
            Select Case Me.cboSummaryType.SelectedIndex
                Case 1
                    m_SummaryType = "Average"
                    m_PivotField.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Average
                Case 2
                    m_SummaryType = "Min"
                    m_PivotField.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Min
                Case 3
                    m_SummaryType = "Max"
                    m_PivotField.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Max
                Case 4
                    m_SummaryType = "Count"
                    m_PivotField.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Count
                Case 5
                    m_SummaryType = "StdDev"
                    m_PivotField.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.StdDev
                Case 6
                    m_SummaryType = "StdDevp"
                    m_PivotField.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.StdDevp
                Case 7
                    m_SummaryType = "Var"
                    m_PivotField.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Var
                Case 8
                    m_SummaryType = "Varp"
                    m_PivotField.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Varp
                Case Else
                    m_SummaryType = "Sum"
                    m_PivotField.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
            End Select
        ElseIf m_GridField IsNot Nothing Then
            ' Grid columns have no StdDev or Var choices here, so indexes 5 to 8 fall to Else.
            ' Example: picking StdDevp (index 6) for a grid column stores "Sum" and sets the
            ' column's summary to Sum.
            Select Case Me.cboSummaryType.SelectedIndex
                Case 1
                    m_SummaryType = "Average"
                    m_GridField.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Average
                Case 2
                    m_SummaryType = "Min"
                    m_GridField.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Min
                Case 3
                    m_SummaryType = "Max"
                    m_GridField.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Max
                Case 4
                    m_SummaryType = "Count"
                    m_GridField.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
                Case Else
                    m_SummaryType = "Sum"
                    m_GridField.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Inserts "+" at the caret without replacing any selected text, then puts the caret just after
    ''' it. Example: text "a b" with caret 2 becomes "a +b" with caret 3.
    ''' </summary>
    Private Sub btnPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlus.Click
        Dim Idx As Integer
        ' Caret is read before Text is replaced, because assigning Text resets the caret position.
        Idx = Me.txtCode.SelectionStart
        txtCode.Text = txtCode.Text.Insert(Idx, "+")
        ' Focus goes back to the editor so typing continues there after the button click.
        Me.ActiveControl = txtCode
        txtCode.SelectionStart = Idx + 1
        txtCode.SelectionLength = 0
        ' Lets the focus and caret change be processed and painted before the handler returns.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Same insert-at-caret pattern as btnPlus_Click, inserting "-".
    ''' </summary>
    Private Sub btnMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMinus.Click
        Dim Idx As Integer
        Idx = Me.txtCode.SelectionStart
        txtCode.Text = txtCode.Text.Insert(Idx, "-")
        Me.ActiveControl = txtCode
        txtCode.SelectionStart = Idx + 1
        txtCode.SelectionLength = 0
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Same insert-at-caret pattern, inserting "*".
    ''' </summary>
    Private Sub btnMultiply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMultiply.Click
        Dim Idx As Integer
        Idx = Me.txtCode.SelectionStart
        txtCode.Text = txtCode.Text.Insert(Idx, "*")
        Me.ActiveControl = txtCode
        txtCode.SelectionStart = Idx + 1
        txtCode.SelectionLength = 0
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Same insert-at-caret pattern, inserting "/".
    ''' </summary>
    Private Sub btnDivide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDivide.Click
        Dim Idx As Integer
        Idx = Me.txtCode.SelectionStart
        txtCode.Text = txtCode.Text.Insert(Idx, "/")
        Me.ActiveControl = txtCode
        txtCode.SelectionStart = Idx + 1
        txtCode.SelectionLength = 0
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Same insert-at-caret pattern, inserting "(" without adding a closing parenthesis.
    ''' </summary>
    Private Sub btnOpenParen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenParen.Click
        Dim Idx As Integer
        Idx = Me.txtCode.SelectionStart
        txtCode.Text = txtCode.Text.Insert(Idx, "(")
        Me.ActiveControl = txtCode
        txtCode.SelectionStart = Idx + 1
        txtCode.SelectionLength = 0
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Same insert-at-caret pattern, inserting ")". Parentheses are not balanced or checked here;
    ''' errors only surface from LoadFunctionClass on OK.
    ''' </summary>
    Private Sub btnCloseParen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseParen.Click
        Dim Idx As Integer
        Idx = Me.txtCode.SelectionStart
        txtCode.Text = txtCode.Text.Insert(Idx, ")")
        Me.ActiveControl = txtCode
        txtCode.SelectionStart = Idx + 1
        txtCode.SelectionLength = 0
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Builds four submenus of button items on BarManager1 and attaches them to FunctionsPopupMenu.
    ''' Each item's caption is the key that BarManager1_HighlightedLinkChanged matches to pick the
    ''' signature text, so a new function needs both an item here and a Case there with the same
    ''' caption.
    ''' </summary>
    Private Sub BuildFunctionsPopupMenu()

        Dim Item As DevExpress.XtraBars.BarItem = Nothing
        ' Submenu captions have no Case of their own, so highlighting a submenu header blanks the
        ' labels and the stored signature.
        Dim numFunctionsMenu As DevExpress.XtraBars.BarSubItem = New DevExpress.XtraBars.BarSubItem(BarManager1, "Numeric Functions")
        Dim miscFunctionsMenu As DevExpress.XtraBars.BarSubItem = New DevExpress.XtraBars.BarSubItem(BarManager1, "Logical Functions")
        Dim strFunctionsMenu As DevExpress.XtraBars.BarSubItem = New DevExpress.XtraBars.BarSubItem(BarManager1, "String Functions")
        Dim dtFunctionsMenu As DevExpress.XtraBars.BarSubItem = New DevExpress.XtraBars.BarSubItem(BarManager1, "Date Functions")

        'Numeric Functions
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Abs")
        ' Each item is linked into its submenu and routed to InsertPredefinedFunction; the handler
        ' ignores which item was clicked and uses the last highlighted signature.
        numFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Acos")
        numFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Asin")
        numFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Atan")
        numFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Ceiling")
        numFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Cos")
        numFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Cosh")
        numFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Floor")
        numFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "IEEERemainder")
        numFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Log")
        numFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Log10")
        numFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Max")
        numFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Min")
        numFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Pow")
        numFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Round")
        numFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Sin")
        numFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Sinh")
        numFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Sqrt")
        numFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Tan")
        numFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Tanh")
        numFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction

        'Misc Functions
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "IIF")
        ' The logical submenu holds only IIF; btnOK_Click later rewrites "IIF(" to its fully
        ' qualified form.
        miscFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction

        'String Functions
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Compare")
        ' String entries are listed in roughly alphabetical order; the StringContains item
        ' displays the signature "Contains(...)".
        strFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Concat")
        strFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "EndsWith")
        strFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Format")
        strFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "InString")
        strFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Insert")
        strFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "IsNullOrEmpty")
        strFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "LastIndexOf")
        strFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "PadLeft")
        strFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "PadRight")
        strFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Remove")
        strFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Replace")
        strFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "StartsWith")
        strFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "StringContains")
        strFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Substring")
        strFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "ToLower")
        strFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "ToUpper")
        strFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "Trim")
        strFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "TrimEnd")
        strFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "TrimStart")
        strFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction

        'Date Functions
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "AddDays")
        ' Date entries follow the same caption-to-signature scheme.
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "AddHours")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "AddMilliseconds")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "AddMinutes")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "AddMonths")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "AddSeconds")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "AddYears")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "DateDiff")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "DateOnly")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "DayOfWeek")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "DayOfYear")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "DaysInMonth")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "GetDay")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "GetHour")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "GetLongDateString")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "GetLongTimeString")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "GetMillisecond")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "GetMinute")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "GetMonth")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "GetSecond")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "GetShortDateString")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "GetShortTimeString")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "GetUniversalTime")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "GetYear")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "IsDate")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "IsLeapYear")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "ParseExact")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction
        Item = New DevExpress.XtraBars.BarButtonItem(BarManager1, "SystemDate")
        dtFunctionsMenu.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Item))
        AddHandler Item.ItemClick, AddressOf InsertPredefinedFunction

        'Add everything to the popup
        FunctionsPopupMenu.ItemLinks.Add(numFunctionsMenu)
        ' The order of these adds is the order the four submenus appear in the popup.
        FunctionsPopupMenu.ItemLinks.Add(miscFunctionsMenu)
        FunctionsPopupMenu.ItemLinks.Add(strFunctionsMenu)
        FunctionsPopupMenu.ItemLinks.Add(dtFunctionsMenu)

    End Sub

    ''' <summary>
    ''' Inserts the stored signature at the caret and places the caret after it. Example: after
    ''' highlighting Abs, "Math.Abs(&lt;value&gt;) " (18 characters) is inserted and the caret moves
    ''' 18 places.
    ''' </summary>
    Private Sub InsertPredefinedFunction(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim Idx As Integer
        ' Each level of the event data is checked so a click without a link or caption does
        ' nothing.
        If e Is Nothing = False Then
            If e.Link Is Nothing = False Then
                If e.Link.Caption Is Nothing = False Then
                    Idx = Me.txtCode.SelectionStart()
                    ' If nothing usable was highlighted the stored string is empty and the text is
                    ' unchanged.
                    txtCode.Text = txtCode.Text.Insert(Idx, m_LastSelectedFunctionString)
                    Me.ActiveControl = txtCode
                    ' The caret moves by the inserted length, leaving placeholders such as <value>
                    ' for the user to overwrite.
                    txtCode.SelectionStart = Idx + m_LastSelectedFunctionString.Length
                    txtCode.SelectionLength = 0
                    Application.DoEvents()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closing the menu clears the hint labels; the stored signature is kept.
    ''' </summary>
    Private Sub BarManager1_CloseButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BarManager1.CloseButtonClick
        Me.lblFunction.Text = ""
        Me.lblFunctionDesc.Text = ""
    End Sub

    ''' <summary>
    ''' Shows the signature and description of whichever menu entry is under the pointer and records
    ''' the signature for the next click. The labels are cleared first, so moving onto an entry with
    ''' no matching Case leaves both labels empty.
    ''' </summary>
    Private Sub BarManager1_HighlightedLinkChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.HighlightedLinkChangedEventArgs) Handles BarManager1.HighlightedLinkChanged

        Me.lblFunction.Text = ""
        Me.lblFunctionDesc.Text = ""

        ' When the highlight leaves all links, the labels are cleared but
        ' m_LastSelectedFunctionString keeps its previous value.
        If e Is Nothing = False Then
            If e.Link Is Nothing = False Then
                If e.Link.Caption Is Nothing = False Then
                    ' The captions must match the ones given in BuildFunctionsPopupMenu exactly,
                    ' because matching is a plain string comparison.
                    Select Case e.Link.Caption
                        Case "Abs"
                            ' Math entries are prefixed with "Math." and end in a space; the other
                            ' templates carry neither.
                            Me.lblFunction.Text = "Math.Abs(<value>) "
                            Me.lblFunctionDesc.Text = "Returns the absolute value of a specified number."
                        Case "Acos"
                            Me.lblFunction.Text = "Math.Acos(<value>) "
                            Me.lblFunctionDesc.Text = "Returns the angle whose cosine is the specified number."
                        Case "Asin"
                            Me.lblFunction.Text = "Math.Asin(<value>) "
                            Me.lblFunctionDesc.Text = "Returns the angle whose sine is the specified number."
                        Case "Atan"
                            Me.lblFunction.Text = "Math.Atan(<value>) "
                            Me.lblFunctionDesc.Text = "Returns the angle whose tangent is the specified number."
                        Case "Ceiling"
                            Me.lblFunction.Text = "Math.Ceiling(<value>) "
                            Me.lblFunctionDesc.Text = "Returns the smallest integer greater than or equal to the specified number." & vbTab
                        Case "Cos"
                            Me.lblFunction.Text = "Math.Cos(<value>) "
                            Me.lblFunctionDesc.Text = "Returns the cosine of the specified angle."
                        Case "Cosh"
                            Me.lblFunction.Text = "Math.Cosh(<value>) "
                            Me.lblFunctionDesc.Text = "Returns the hyperbolic cosine of the specified angle." & vbTab
                        Case "Floor"
                            Me.lblFunction.Text = "Math.Floor(<value>) "
                            Me.lblFunctionDesc.Text = "Returns the largest integer less than or equal to the specified number." & vbTab
                        Case "IEEERemainder"
                            ' Placeholders in angle brackets are not field names, so unless the
                            ' user replaces them, btnOK_Click leaves them bracketed in the clean
                            ' code and compilation reports them.
                            Me.lblFunction.Text = "Math.IEEERemainder(<value>, <divByValue>) "
                            Me.lblFunctionDesc.Text = "Returns the remainder resulting from the division of <value> divided by <divByValue>"
                        Case "Log"
                            Me.lblFunction.Text = "Math.Log(<value>) "
                            Me.lblFunctionDesc.Text = "Returns the logarithm of a specified number."
                        Case "Log10"
                            Me.lblFunction.Text = "Math.Log10(<value>) "
                            Me.lblFunctionDesc.Text = "Returns the base 10 logarithm of a specified number."
                        Case "Max"
                            Me.lblFunction.Text = "Math.Max(<firstValue>, <secondValue>) "
                            Me.lblFunctionDesc.Text = "Returns the larger of two given numbers."
                        Case "Min"
                            Me.lblFunction.Text = "Math.Min(<firstValue, secondValue>) "
                            Me.lblFunctionDesc.Text = "Returns the smaller of two given numbers."
                        Case "Pow"
                            Me.lblFunction.Text = "Math.Pow(<value>, <raiseToPowerOf>) "
                            Me.lblFunctionDesc.Text = "Returns a specified number raised to the specified power."
                        Case "Round"
                            Me.lblFunction.Text = "Math.Round(<value>, <digits>) "
                            Me.lblFunctionDesc.Text = "Rounds a value to the nearest integer or specified number of decimal places."
                        Case "Sin"
                            Me.lblFunction.Text = "Math.Sin(<value>) "
                            Me.lblFunctionDesc.Text = "Returns the sine of the specified angle."
                        Case "Sinh"
                            Me.lblFunction.Text = "Math.Sinh(<value>) "
                            Me.lblFunctionDesc.Text = "Returns the hyperbolic sine of the specified angle."
                        Case "Sqrt"
                            Me.lblFunction.Text = "Math.Sqrt(<value>) "
                            Me.lblFunctionDesc.Text = "Returns the square root of a specified number."
                        Case "Tan"
                            Me.lblFunction.Text = "Math.Tan(<value>) "
                            Me.lblFunctionDesc.Text = "Returns the tangent of the specified angle."
                        Case "Tanh"
                            Me.lblFunction.Text = "Math.Tanh(<value>) "
                            Me.lblFunctionDesc.Text = "Returns the hyperbolic tangent of the specified angle."
                        Case "IIF"
                            ' The IIF template uses the unqualified name; btnOK_Click qualifies it
                            ' before compiling.
                            Me.lblFunction.Text = "IIF(expression, <true value>, <false value>) "
                            Me.lblFunctionDesc.Text = "IF statement logic.  Ex: IIF(<FirstNameField>=""Jonathan"", ""Jon"", <FirstNameField>)"
                        Case "Compare"
                            Me.lblFunction.Text = "Compare(<value>, <value>, <caseInsensitiveSearch>) "
                            Me.lblFunctionDesc.Text = "Compares two specified String objects. caseInsensitiveSearch (True/False)"
                        Case "Concat"
                            Me.lblFunction.Text = "Concat(<value>, <value>)"
                            Me.lblFunctionDesc.Text = "Concatenates one or more instances of String"
                        ' The menu caption is StringContains, while the inserted text starts with
                        ' Contains.
                        Case "StringContains"
                            Me.lblFunction.Text = "Contains(<value>, <valueToSearchFor>)"
                            Me.lblFunctionDesc.Text = "Returns a boolean value indicating whether the specified String occurs within a string"
                        Case "EndsWith"
                            Me.lblFunction.Text = "EndsWith(<value>, <valueToSearchFor>)"
                            Me.lblFunctionDesc.Text = "Determines whether the end of an instance of String matches a specified string"
                        Case "Format"
                            Me.lblFunction.Text = "Format(<value>, <formatMask>)"
                            Me.lblFunctionDesc.Text = "Format a given string based on a format mask"
                        Case "InString"
                            Me.lblFunction.Text = "InString(<value>, <valueToSearchFor>)"
                            Me.lblFunctionDesc.Text = "Reports the numeric index of the first occurrence of a String"
                        Case "Insert"
                            Me.lblFunction.Text = "Insert(<Value>, <valueToInsert>, <positionToInsert>)"
                            Me.lblFunctionDesc.Text = "Inserts a specified String at a specified index position of another String"
                        Case "IsNullOrEmpty"
                            Me.lblFunction.Text = "IsNullOrEmpty(<value>)"
                            Me.lblFunctionDesc.Text = "Indicates whether the specified String is null or empty"
                        Case "LastIndexOf"
                            Me.lblFunction.Text = "LastIndexOf(<value>, <valueToSearchFor>)"
                            Me.lblFunctionDesc.Text = "Reports the index position of the last occurrence of a specified String"
                        Case "PadLeft"
                            Me.lblFunction.Text = "PadLeft(<value>, <charToPadWith>, <totalLength>)"
                            Me.lblFunctionDesc.Text = "Right-aligns the characters in a String, padding on the left with spaces or a specified character for a specified total length"
                        Case "PadRight"
                            Me.lblFunction.Text = "PadRight(<value>, <charToPadWith>, <totalLength>)"
                            Me.lblFunctionDesc.Text = "Left-aligns the characters in a String, padding on the right with spaces or a specified character for a specified total length"
                        Case "Remove"
                            Me.lblFunction.Text = "Remove(<value>, <startingPosition>, <numCharsToRemove>)"
                            Me.lblFunctionDesc.Text = "Deletes a specified number of characters from a String"
                        Case "Replace"
                            Me.lblFunction.Text = "Replace(<value>, <valueToSearchFor>, <replaceWithValue>)"
                            Me.lblFunctionDesc.Text = "Replaces all occurrences of a specified String with another String"
                        Case "StartsWith"
                            Me.lblFunction.Text = "StartsWith(<value>, <valueToSearchFor>)"
                            Me.lblFunctionDesc.Text = "Determines whether the beginning of a String matches a specified string"
                        Case "Substring"
                            Me.lblFunction.Text = "Substring(<value>, <startingPosition>, <numChars>)"                 'substring sub str starting at index & count chars
                            Me.lblFunctionDesc.Text = "Retrieves a substring from a String"
                        Case "ToLower"
                            Me.lblFunction.Text = "ToLower(<Value>)"
                            Me.lblFunctionDesc.Text = "Returns a copy of a String converted to lowercase"
                        Case "ToUpper"
                            Me.lblFunction.Text = "ToUpper(<value>)"
                            Me.lblFunctionDesc.Text = "Returns a copy of a String converted to uppercase"
                        Case "TrimChars"
                            Me.lblFunction.Text = "Trim(<value>, <charToTrim>)"
                            Me.lblFunctionDesc.Text = "Removes all occurrences of a specified character from the beginning and ending of a String"
                        Case "Trim"
                            Me.lblFunction.Text = "Trim(<value>)"
                            Me.lblFunctionDesc.Text = "Removes all spaces from the beginning and ending of a string"
                        Case "TrimStart"
                            Me.lblFunction.Text = "TrimStart(<value>, <charToTrim>)"
                            Me.lblFunctionDesc.Text = "Removes all occurrences of a specified character from the beginning of a String"
                        Case "TrimEnd"
                            Me.lblFunction.Text = "TrimEnd(<value>, <charToTrim>)"
                            Me.lblFunctionDesc.Text = "Removes all occurrences of a specified character from the ending of a String"
                        Case "AddDays"
                            Me.lblFunction.Text = "AddDays(<value>, <numDays>)"
                            Me.lblFunctionDesc.Text = "Adds the specified number of days to a Date"
                        Case "AddHours"
                            Me.lblFunction.Text = "AddHours(<value>, <numHours>)"
                            Me.lblFunctionDesc.Text = "Adds the specified number of hours to a Date"
                        Case "AddMilliseconds"
                            Me.lblFunction.Text = "AddMilliseconds(<value>, <numMilliseconds>)"
                            Me.lblFunctionDesc.Text = "Adds the specified number of milliseconds to a Date"
                        Case "AddMinutes"
                            Me.lblFunction.Text = "AddMinutes(<value>, <numMinutes>)"
                            Me.lblFunctionDesc.Text = "Adds the specified number of minutes to a Date"
                        Case "AddMonths"
                            Me.lblFunction.Text = "AddMonths(<value>, <numMonths>)"
                            Me.lblFunctionDesc.Text = "Adds the specified number of months to a Date"
                        Case "AddSeconds"
                            Me.lblFunction.Text = "AddSeconds(<value>, <numSeconds>)"
                            Me.lblFunctionDesc.Text = "Adds the specified number of seconds to a Date"
                        Case "AddYears"
                            Me.lblFunction.Text = "AddYears(<value>, <numYears>)"
                            Me.lblFunctionDesc.Text = "Adds the specified number of years to a Date"
                        Case "DateDiff"
                            Me.lblFunction.Text = "DateDiff(<formatSpecifier>, <value1>, <value2>)"
                            Me.lblFunctionDesc.Text = "Gets the difference between two dates based on a unit of time specifier"
                        Case "DateOnly"
                            Me.lblFunction.Text = "DateOnly(<value>)"
                            Me.lblFunctionDesc.Text = "Gets only the date component of a Date (removes time portion)"
                        Case "DayOfWeek"
                            Me.lblFunction.Text = "DayOfWeek(<value>)"
                            Me.lblFunctionDesc.Text = "Gets the day of the week for a Date"
                        Case "DayOfYear"
                            Me.lblFunction.Text = "DayOfYear(<value>)"
                            Me.lblFunctionDesc.Text = "Gets the day of the year for a Date"
                        Case "DaysInMonth"
                            Me.lblFunction.Text = "DaysInMonth(<value>)"
                            Me.lblFunctionDesc.Text = "Returns the number of days in the month for a given date"
                        Case "GetDay"
                            Me.lblFunction.Text = "GetDay(<value>)"
                            Me.lblFunctionDesc.Text = "Gets the day of the month for a Date"
                        Case "GetHour"
                            Me.lblFunction.Text = "GetHour(<value>)"
                            Me.lblFunctionDesc.Text = "Gets the hour component of a Date"
                        Case "GetLongDateString"
                            Me.lblFunction.Text = "GetLongDateString(<value>)"
                            Me.lblFunctionDesc.Text = "Converts the value of a Date to its equivalent long date string representation"
                        Case "GetLongTimeString"
                            Me.lblFunction.Text = "GetLongTimeString(<value>)"
                            Me.lblFunctionDesc.Text = "Converts the value of a Date to its equivalent long time string representation"
                        Case "GetMillisecond"
                            Me.lblFunction.Text = "GetMillisecond(<value>)"
                            Me.lblFunctionDesc.Text = "Gets the milliseconds component of a Date"
                        Case "GetMinute"
                            Me.lblFunction.Text = "GetMinute(<value>)"
                            Me.lblFunctionDesc.Text = "Gets the minute component of a Date"
                        Case "GetMonth"
                            Me.lblFunction.Text = "GetMonth(<value>)"
                            Me.lblFunctionDesc.Text = "Gets the month component of a Date"
                        Case "GetSecond"
                            Me.lblFunction.Text = "GetSecond(<value>)"
                            Me.lblFunctionDesc.Text = "Gets the seconds component of a Date"
                        Case "GetShortDateString"
                            Me.lblFunction.Text = "GetShortDateString(<value>)"
                            Me.lblFunctionDesc.Text = "Converts the value of a Date to its equivalent short date string representation"
                        Case "GetShortTimeString"
                            Me.lblFunction.Text = "GetShortTimeString(<value>)"
                            Me.lblFunctionDesc.Text = "Converts the value of a Date to its equivalent short time string representation"
                        Case "GetUniversalTime"
                            Me.lblFunction.Text = "GetUniversalTime(<value>)"
                            Me.lblFunctionDesc.Text = "Converts the value  of a Date to Coordinated Universal Time (UTC)"
                        Case "GetYear"
                            Me.lblFunction.Text = "GetYear(<value>)"
                            Me.lblFunctionDesc.Text = "Gets the year component of a Date"
                        Case "IsDate"
                            Me.lblFunction.Text = "IsDate(<value>)"
                            Me.lblFunctionDesc.Text = "Indicates whether the given date is a valid date"
                        Case "IsLeapYear"
                            Me.lblFunction.Text = "IsLeapYear(<value>)"
                            Me.lblFunctionDesc.Text = "Returns an indication whether the specified year in a given Date is a leap year"
                        Case "ParseExact"
                            Me.lblFunction.Text = "ParseExact(<value>, <formatMask>)"
                            Me.lblFunctionDesc.Text = "Converts the specified string representation of a date and time to its DateTime equivalent. The format of the string representation must match a specified format exactly"
                        Case "SystemDate"
                            ' SystemDate is the only template without arguments.
                            Me.lblFunction.Text = "SystemDate()"
                            Me.lblFunctionDesc.Text = "Get the current Date / Time"
                    End Select
                    ' Stores whatever the label now shows, which is an empty string when no Case
                    ' matched, for example a submenu header.
                    m_LastSelectedFunctionString = Me.lblFunction.Text
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any item click clears the hint labels; the stored signature is kept.
    ''' </summary>
    Private Sub BarManager1_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarManager1.ItemClick
        Me.lblFunction.Text = ""
        Me.lblFunctionDesc.Text = ""
    End Sub

    ''' <summary>
    ''' Validates the formula, applies summary, format and return type to the target field,
    ''' normalizes the expression and has the owner compile it. Only a successful compile sets
    ''' Status and closes the form; on a compile error the field changes made earlier in this method
    ''' stay applied.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim CodeWorkingCopy As String
        ' Character set for TrimStart, so only leading spaces are removed from the name.
        Dim NoSpaces() As Char = {" "c}
        Dim Result As String
        Dim FieldName As String
        Dim CF As PivotGridFunction
        ' Default stays "Numeric" if the return-type combo has no selection; in that case the
        ' field's format and unbound type are not touched.
        Dim ReturnType As String = "Numeric"
        Dim NewFunctionName As String = ""
        Dim FirstLetter As String = ""

        ' A formula of only whitespace is rejected before anything is written to the target field.
        If Me.txtCode.Text.Trim = "" Then
            NorteVo.Globals.bsMessageBox("No function has been defined. Please enter a valid formula", bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Validation")
            Exit Sub
        End If

        ' Writes the combo's aggregation onto the target field now, before the formula is known to
        ' compile.
        GetSummaryType()

        If m_PivotField IsNot Nothing Then
            ' Format text goes onto the field as typed, with no validation here.
            m_PivotField.CellFormat.FormatString = txtFormat.Text
        ElseIf m_GridField IsNot Nothing Then
            m_GridField.DisplayFormat.FormatString = txtFormat.Text
        End If

        ' Names starting with a digit get a leading underscore. Example: "  3Q" is trimmed to "3Q"
        ' and becomes "_3Q". Trailing spaces are kept.
        Try
            NewFunctionName = txtFunctionName.Text
            NewFunctionName = NewFunctionName.TrimStart(NoSpaces)
            ' An empty or all-space name makes Substring throw; the empty Catch then leaves the
            ' box as typed, untrimmed.
            FirstLetter = NewFunctionName.Substring(0, 1)
            If IsNumeric(FirstLetter) = True Then
                NewFunctionName = "_" & NewFunctionName
            End If
            ' Written back so the name saved below is the adjusted one.
            txtFunctionName.Text = NewFunctionName
        Catch ex As Exception

        End Try

        ' Stored values are refreshed from the controls so the properties read after close match
        ' what was applied.
        m_FormatString = txtFormat.Text
        m_FunctionName = txtFunctionName.Text

        ' Index 0 Numeric, 1 String, 2 DateTime, as in the ReturnType setter. Each case sets both
        ' the display format type and the unbound column type of the target.
        Select Case cboReturnType.SelectedIndex
            Case 0
                If m_PivotField IsNot Nothing Then
                    m_PivotField.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                    m_PivotField.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                ElseIf m_GridField IsNot Nothing Then
                    m_GridField.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                    m_GridField.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                End If
                ReturnType = "Numeric"
            Case 1
                If m_PivotField IsNot Nothing Then
                    ' String results use the Custom format type, which txtFormat_ButtonClick maps
                    ' back to index 1.
                    m_PivotField.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    m_PivotField.UnboundType = DevExpress.Data.UnboundColumnType.String
                ElseIf m_GridField IsNot Nothing Then
                    m_GridField.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    m_GridField.UnboundType = DevExpress.Data.UnboundColumnType.String
                End If

                ReturnType = "String"
            Case 2
                If m_PivotField IsNot Nothing Then
                    m_PivotField.CellFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                    m_PivotField.UnboundType = DevExpress.Data.UnboundColumnType.DateTime
                ElseIf m_GridField IsNot Nothing Then
                    m_GridField.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                    m_GridField.UnboundType = DevExpress.Data.UnboundColumnType.DateTime
                End If

                ReturnType = "DateTime"
        End Select

        ' Normalization works on a copy so the typed text with line breaks and <Field> markers
        ' stays in m_OriginalCode.
        m_OriginalCode = txtCode.Text
        CodeWorkingCopy = m_OriginalCode
        ' CR+LF is replaced before lone LF so each Windows line break becomes one space, not two.
        ' A lone CR is not replaced. Example: "a +" CR LF tab "b" becomes "a +  b".
        CodeWorkingCopy = CodeWorkingCopy.Replace(Chr(13) & Chr(10), " ")
        CodeWorkingCopy = CodeWorkingCopy.Replace(Chr(10), " ")
        CodeWorkingCopy = CodeWorkingCopy.Replace(Chr(9), " ")
        ' Case-sensitive and exact: "iif(" or "IIF (" are left unchanged.
        CodeWorkingCopy = CodeWorkingCopy.Replace("IIF(", "Microsoft.VisualBasic.IIF(")

        ' Removes the brackets around each known field name; for example "<Qty>*<Price>" becomes
        ' "Qty*Price". Bracketed text that is not in m_FieldList, such as a leftover <value>
        ' placeholder, stays bracketed.
        For Each FieldName In m_FieldList
            CodeWorkingCopy = CodeWorkingCopy.Replace("<" & FieldName & ">", FieldName)
        Next

        m_CleanCode = CodeWorkingCopy

        ' The property getters return the fields just assigned above, and ReturnType here is the
        ' local variable, not the property.
        CF = New PivotGridFunction(Me.FunctionName, Me.OriginalCode, Me.CleanCode, Me.SummaryType, ReturnType)

        ' LoadFunctionClass returns error text; Nothing or whitespace means success. On a
        ' non-empty result the message is shown and the form stays open with Status still False.
        If m_PivotReportForm IsNot Nothing Then
            Result = m_PivotReportForm.LoadFunctionClass(CF)
            If Result Is Nothing Then Result = ""
            If Result.Trim <> "" Then
                NorteVo.Globals.bsMessageBox(Result, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Critical, "Compile Error")
                Exit Sub
            End If
        ElseIf m_GridReportForm IsNot Nothing Then
            Result = m_GridReportForm.LoadFunctionClass(CF)
            If Result Is Nothing Then Result = ""
            If Result.Trim <> "" Then
                NorteVo.Globals.bsMessageBox(Result, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Critical, "Compile Error")
                Exit Sub
            End If
        End If

        ' Success path: callers check Status after the dialog closes.
        m_Status = True
        Me.Close()

    End Sub

    ''' <summary>
    ''' Nothing has been written to the target field at this point, because only btnOK_Click changes
    ''' it.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Inserts the selected field as "&lt;Name&gt;" at the caret. Example: "Qty" inserts
    ''' "&lt;Qty&gt;" and moves the caret 5 places, the name length plus the two brackets.
    ''' </summary>
    Private Sub lstFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFields.DoubleClick

        Dim Idx As Integer
        Dim DataFieldCaption As String = ""

        ' Does nothing when no list item is selected.
        If lstFields.SelectedValue Is Nothing = False Then
            DataFieldCaption = CStr(lstFields.SelectedValue)
            Idx = Me.txtCode.SelectionStart
            txtCode.Text = txtCode.Text.Insert(Idx, "<" & DataFieldCaption & ">")
            Me.ActiveControl = txtCode
            txtCode.SelectionStart = Idx + (DataFieldCaption.Length + 2)
            txtCode.SelectionLength = 0
            Application.DoEvents()
        End If

    End Sub

    ''' <summary>
    ''' Opens the shared format dialog with its exceptions tab hidden. Only when that dialog reports
    ''' success and a changed format does it copy the format string back and move the return-type
    ''' and summary combos; neither the target field nor m_SummaryType changes until OK.
    ''' </summary>
    Private Sub txtFormat_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtFormat.ButtonClick
        Dim Dlg As FormatData
        ' The dialog starts from the current name, format and return-type text.
        Dlg = New QueryDesigner.FormatData(Me.txtFunctionName.Text, Me.txtFormat.Text, Me.cboReturnType.Text, New QueryDesigner.Documents.ExceptionHighlightObjects, "None", 0)
        Dlg.HideExceptionsTab()
        Dlg.ShowDialog()
        If Dlg.Status = True AndAlso Dlg.FormatChanged = True Then
            Me.txtFormat.Text = Dlg.FormatString
            ' Format types map onto the return-type combo as Numeric 0, Custom 1, DateTime 2; any
            ' other value leaves it unchanged.
            Select Case Dlg.FormatType
                Case "Numeric"
                    cboReturnType.SelectedIndex = 0
                Case "DateTime"
                    cboReturnType.SelectedIndex = 2
                Case "Custom"
                    cboReturnType.SelectedIndex = 1
            End Select

            ' Same index order as LoadSummaryType; unlisted types select Sum.
            Select Case Dlg.SummaryAggregationType
                Case DevExpress.Data.PivotGrid.PivotSummaryType.Average
                    Me.cboSummaryType.SelectedIndex = 1
                Case DevExpress.Data.PivotGrid.PivotSummaryType.Count
                    Me.cboSummaryType.SelectedIndex = 4
                Case DevExpress.Data.PivotGrid.PivotSummaryType.Max
                    Me.cboSummaryType.SelectedIndex = 3
                Case DevExpress.Data.PivotGrid.PivotSummaryType.Min
                    Me.cboSummaryType.SelectedIndex = 2
                Case DevExpress.Data.PivotGrid.PivotSummaryType.StdDev
                    Me.cboSummaryType.SelectedIndex = 5
                Case DevExpress.Data.PivotGrid.PivotSummaryType.StdDevp
                    Me.cboSummaryType.SelectedIndex = 6
                Case DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                    Me.cboSummaryType.SelectedIndex = 0
                Case DevExpress.Data.PivotGrid.PivotSummaryType.Var
                    Me.cboSummaryType.SelectedIndex = 7
                Case DevExpress.Data.PivotGrid.PivotSummaryType.Varp
                    Me.cboSummaryType.SelectedIndex = 8
                Case Else
                    Me.cboSummaryType.SelectedIndex = 0
            End Select
        End If
        ' Disposed here because a form shown with ShowDialog is not disposed when it closes.
        Dlg.Dispose()
    End Sub

    ''' <summary>
    ''' Treats an unset error as empty and reports "No errors to report" in that case.
    ''' </summary>
    Private Sub btnShowLastRuntimeError_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShowLastRuntimeError.Click
        If m_LastRuntimeError Is Nothing Then m_LastRuntimeError = ""
        If m_LastRuntimeError.Trim <> "" Then
            NorteVo.Globals.bsMessageBox(m_LastRuntimeError, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Else
            NorteVo.Globals.bsMessageBox("No errors to report", bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Information")
        End If
    End Sub

    ''' <summary>
    ''' Applies the same leading-digit underscore rule as btnOK_Click whenever the name box loses
    ''' focus, but without trimming first. " 3Q" is left alone because its first character is a
    ''' space, not a digit.
    ''' </summary>
    Private Sub txtFunctionName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFunctionName.LostFocus
        Dim FunctionName As String = ""
        Dim FirstLetter As String = ""

        Try

            FunctionName = Me.txtFunctionName.Text

            ' An empty box makes Substring throw, and the empty Catch leaves it as it is.
            FirstLetter = FunctionName.Substring(0, 1)
            ' Running twice does not stack underscores, because "_3Q" starts with "_", which is
            ' not numeric.
            If IsNumeric(FirstLetter) = True Then
                FunctionName = "_" & FunctionName
            End If

            Me.txtFunctionName.Text = FunctionName

        Catch ex As Exception

        End Try
    End Sub

End Class
