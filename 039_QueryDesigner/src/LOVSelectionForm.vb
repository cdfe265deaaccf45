' Shows a DataTable in a read-only grid as a pick list and turns the chosen rows into one
' comma-separated string of first-column values. The constructor stores the table, format mask and
' selection mode. Load builds the grid view and its columns at runtime. OK builds the Selection
' string and sets Status to True, while Cancel leaves Status False. Search scans the grid for text
' and focuses the first matching row, and Status and Selection expose the outcome after the form
' closes.
Imports NorteVo
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.XtraGrid

Public Class LOVSelectionForm
    Dim m_DataTable As DataTable
    ''' <summary>
    ''' True only after OK closes the form; any other close leaves it False.
    ''' </summary>
    Dim m_Status As Boolean
    ''' <summary>
    ''' Stays Nothing until OK runs, and stays Nothing there too if no selected-row array is
    ''' available.
    ''' </summary>
    Dim m_Selection As String
    Dim m_FormatMask As String
    Dim m_FormatType As DevExpress.Utils.FormatType
    Dim m_LOVSelectionType As Documents.QueryDocument.LOVSelectionTypes
    Dim m_SkinColor As System.Drawing.Color

    Public Sub New(ByVal DT As DataTable, ByVal FormatMask As String, ByVal LOVSelectionType As Documents.QueryDocument.LOVSelectionTypes)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        m_DataTable = DT
        m_Status = False
        m_Selection = Nothing
        m_FormatMask = FormatMask
        m_LOVSelectionType = LOVSelectionType

        ' A null mask becomes empty so the later Trim calls on it cannot fail.
        If m_FormatMask Is Nothing Then
            m_FormatMask = ""
        End If

        ' Resolved once from the current skin, translating ControlDark; Load uses it for the
        ' focused cell and the selected rows.
        m_SkinColor = DevExpress.Skins.CommonSkins.GetSkin(LookAndFeel).TranslateColor(SystemColors.ControlDark)
    End Sub

    Private Sub LOVSelectionForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oColumn As GridColumn = Nothing
        Dim strDataType As String
        Dim oDC As DataColumn

        Try
            ' Stays None when there is no table, so the column loop never applies a format.
            m_FormatType = DevExpress.Utils.FormatType.None

            If Not m_DataTable Is Nothing Then
                ' Only the first column's type decides the format for every column; a DateTime
                ' first column gives all columns a DateTime format, numeric ones included.
                oDC = m_DataTable.Columns(0)
                strDataType = oDC.DataType.ToString

                If strDataType = "System.String" OrElse strDataType = "System.Boolean" Then
                    m_FormatType = DevExpress.Utils.FormatType.None
                ElseIf strDataType = "System.DateTime" Then
                    m_FormatType = DevExpress.Utils.FormatType.DateTime
                Else
                    m_FormatType = DevExpress.Utils.FormatType.Numeric
                End If

                ' The view is built here at runtime, so gView is still Nothing if the table is
                ' Nothing or an exception occurs before this line.
                gView = New GridView(grd)
                gView.Name = "Lookup"

                ' Both modes select whole rows; only MultiSelect differs.
                If m_LOVSelectionType = Documents.QueryDocument.LOVSelectionTypes.SingleSelection Then
                    gView.OptionsSelection.MultiSelect = False
                    gView.OptionsSelection.MultiSelectMode = GridMultiSelectMode.RowSelect
                Else
                    gView.OptionsSelection.MultiSelect = True
                    gView.OptionsSelection.MultiSelectMode = GridMultiSelectMode.RowSelect
                End If

                grd.ViewCollection.Add(gView)
                grd.MainView = gView

                For Each oDC In m_DataTable.Columns
                    oColumn = New GridColumn
                    oColumn.FieldName = oDC.ColumnName
                    oColumn.Caption = oDC.ColumnName
                    oColumn.Name = oDC.ColumnName & "_FIELD"

                    ' FormatType is set only for a non-blank mask, and FormatString only when the
                    ' type is not None, so string or boolean tables show raw values.
                    If m_FormatMask.Trim <> "" Then
                        oColumn.DisplayFormat.FormatType = m_FormatType

                        If m_FormatType <> DevExpress.Utils.FormatType.None Then
                            oColumn.DisplayFormat.FormatString = m_FormatMask
                        End If
                    End If

                    ' Cells are read-only but focusable, which keeps keyboard navigation and
                    ' incremental search working.
                    oColumn.OptionsColumn.AllowEdit = False
                    oColumn.OptionsColumn.ReadOnly = True
                    oColumn.OptionsColumn.AllowFocus = True
                    oColumn.OptionsColumn.AllowGroup = DefaultBoolean.False
                    oColumn.OptionsColumn.AllowIncrementalSearch = True
                    oColumn.OptionsColumn.AllowMerge = DefaultBoolean.False
                    oColumn.OptionsColumn.AllowMove = False
                    oColumn.OptionsColumn.AllowSize = True
                    oColumn.OptionsColumn.AllowSort = DefaultBoolean.True
                    oColumn.OptionsFilter.AllowFilter = False

                    gView.Columns.Add(oColumn)
                    oColumn.Visible = True
                Next

                ' Binding comes after the columns are added, so the grid uses the columns defined
                ' above.
                grd.DataSource = m_DataTable
            End If

        Catch ex As Exception
            ' The error is shown and execution continues, so the appearance setup below still runs
            ' on whatever view exists.
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try

        If Not Me.gView Is Nothing Then
            gView.Appearance.Row.BackColor = Color.White
            gView.Appearance.Row.ForeColor = Color.Black
            gView.Appearance.FocusedCell.BackColor = m_SkinColor
            gView.Appearance.FocusedCell.ForeColor = Color.Black
            gView.Appearance.SelectedRow.BackColor = m_SkinColor
            gView.Appearance.SelectedRow.ForeColor = Color.Black
            ' Keeps the selection highlighted when the grid loses focus.
            gView.OptionsSelection.EnableAppearanceHideSelection = False

            ' Puts focus on the first row and first visible column so the keyboard works at once;
            ' failures here are ignored.
            If gView.RowCount > 0 Then
                Try
                    Me.grd.ForceInitialize()
                    grd.Select()
                    gView.FocusedRowHandle = 0
                    gView.FocusedColumn = gView.VisibleColumns(0)
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property
    Public ReadOnly Property Selection() As String
        Get
            Return m_Selection
        End Get
    End Property
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim iRowNumber As Integer = 0
        Dim iRowCount As Integer = 0
        Dim iRows() As Integer
        Dim oRow As Object

        Dim sText As String = ""
        Dim sValue As Object
        Dim sDelimiter As String = ""
        Dim sComma As String = ""
        Dim sSelection As String = Nothing
        Dim sTextValue As String = ""

        ' String and DateTime first columns get single-quote delimiters; other types, such as
        ' numbers, are joined unquoted.
        If Not m_DataTable Is Nothing AndAlso m_DataTable.Columns.Count > 0 Then
            If m_DataTable.Columns(0).DataType Is GetType(String) OrElse m_DataTable.Columns(0).DataType Is GetType(DateTime) Then
                sDelimiter = "'"
            End If
        End If

        If Not gView Is Nothing Then
            iRowCount = gView.SelectedRowsCount
            iRows = gView.GetSelectedRows()
        End If

        If Not iRows Is Nothing Then
            Dim bFirstPass As Boolean = True
            Dim oDRV As DataRowView

            sSelection = ""
            sComma = ""

            ' The separator is empty on the first pass and ", " afterwards; two string rows A and
            ' B give 'A', 'B', and numeric rows 1 and 2 give 1, 2.
            For iRowNumber = 0 To iRows.GetUpperBound(0)
                sTextValue = ""

                If bFirstPass Then
                    bFirstPass = False
                Else
                    sComma = ", "
                End If

                oRow = gView.GetRow(iRows(iRowNumber))

                If Not oRow Is Nothing Then
                    oDRV = CType(oRow, DataRowView)

                    ' Only the first column's value goes into the result, whichever columns are
                    ' shown.
                    sValue = oDRV.Row(0)

                    If Not sValue Is Nothing Then
                        If m_FormatMask.Trim <> "" Then
                            Try
                                ' The mask goes through VB Format; if formatting throws, the plain
                                ' ToString text is used.
                                sText = Format(sValue, m_FormatMask)
                            Catch ex As Exception
                                sText = sValue.ToString
                            End Try
                        Else
                            sText = sValue.ToString
                        End If

                        If sDelimiter.Trim <> "" Then
                            ' Embedded quotes are doubled inside the delimiters, so O'Brien
                            ' becomes 'O''Brien'.
                            sSelection = sSelection & sComma & sDelimiter & sText.Replace(sDelimiter, sDelimiter & sDelimiter) & sDelimiter
                        Else
                            sSelection = sSelection & sComma & sText
                        End If
                    End If
                End If
            Next
        End If

        m_Selection = sSelection

        m_Status = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Leaves Selection untouched; callers tell Cancel apart through Status.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub
    Private gView As DevExpress.XtraGrid.Views.Grid.GridView

    ''' <summary>
    ''' Scans column by column, checking every row of one column before moving on; the first match
    ''' found wins.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim col As Integer = 0
        Dim column As DevExpress.XtraGrid.Columns.GridColumn
        Dim rowCount As Integer
        Dim row As Integer = 0
        Dim columnCount As Integer = 0
        Dim foundRow As Integer = -1
        Dim isMatch As Boolean = False
        Dim searchString As String = ""
        Dim currentString As String = ""

        If txtSearchString.Text.Trim = "" Then
            bsMessageBox("Please enter a search string", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Validation")
            Exit Sub
        End If

        If gView Is Nothing Then
            Exit Sub
        End If

        columnCount = gView.Columns.Count
        rowCount = gView.DataRowCount
        searchString = txtSearchString.Text

        ' A case-insensitive search upper-cases both the search text and each cell value.
        If chkCaseSensitive.Checked = False Then
            searchString = searchString.ToUpper
        End If

        Try
            Me.Cursor = Cursors.WaitCursor
            ' Paired with EndSort in Finally, which also runs on the early Exit Sub below.
            gView.BeginSort()

            For col = 0 To columnCount - 1
                column = gView.Columns(col)

                If column Is Nothing Then
                    Exit Sub
                End If

                ' Indices from 0 to DataRowCount - 1 are used directly as row handles.
                For row = 0 To rowCount - 1
                    currentString = gView.GetRowCellValue(row, column).ToString

                    If Not currentString Is Nothing Then
                        If chkCaseSensitive.Checked = False Then
                            currentString = currentString.ToUpper
                        End If

                        ' The mode comes from the combo text; text other than the three listed
                        ' options matches nothing.
                        Select Case cboSearchType.Text.ToUpper
                            Case "STARTS WITH"
                                If currentString.StartsWith(searchString) = True Then
                                    foundRow = row
                                    isMatch = True
                                    ' Leaves the row loop with row still holding the matching
                                    ' index; the isMatch check below then leaves the column loop.
                                    Exit For
                                End If
                            Case "CONTAINS"
                                If InStr(currentString, searchString) > 0 Then
                                    foundRow = row
                                    isMatch = True
                                    Exit For
                                End If
                            Case "ENDS WITH"
                                If currentString.EndsWith(searchString) = True Then
                                    foundRow = row
                                    isMatch = True
                                    Exit For
                                End If
                        End Select
                    End If
                Next
                If isMatch = True Then
                    Exit For
                End If
            Next
        Catch ex As Exception
            Me.Cursor = Cursors.Default
        Finally
            Me.Cursor = Cursors.Default
            gView.EndSort()

        End Try

        Try
            If isMatch Then
                ' row equals foundRow here because the loops exit before row is advanced.
                gView.FocusedRowHandle = row
            End If
        Catch
        End Try
    End Sub

    Private Sub txtSearchString_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearchString.KeyUp
        ' Enter in the search box runs the same search as the button.
        If e.KeyData = Keys.Return Then
            btnSearch_Click(sender, Nothing)
        End If
    End Sub
End Class
