' Loads forecast rows into the editor, writes them back to the database, and stores and restores
' the pivot grid's per-view layout for the ForecastDocumentUI form. LoadData builds a WHERE clause
' from the data-slice filter and the selected customer, fills m_DataTable, rebuilds cell
' attributes, then calls ScanRowsLogic to reprice rows and build the date and adjustment lookups.
' Save may first record chart settings and the default view through SaveView, then SaveData runs
' ScanRowsLogic in save mode to assign record ids before GenericTableEditorFunctions writes
' m_DataTable using a column mapping. LoadView, SaveView and SetViewReportOptions move layout,
' collapsed state, selection and menu options between the grid and Def.Views.
Imports DevExpress.Utils
Imports DevExpress.XtraLayout
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraPivotGrid
Imports BrasaZa
Imports NorteVo.Globals
Imports QueryDesigner.QueryDesignerLib.Globals
Imports BrasaZa.DatabaseClasses
Imports QueryDesigner.Documents

Partial Public Class ForecastDocumentUI
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Public Procedures "

#Region " Load and Save "

    ''' <summary>
    ''' Fills m_DataTable for the current customer and, when LoadCustomerList is True, refreshes the
    ''' customer combo first. Every failure is shown in a message box rather than raised, and the
    ''' cursor and status bar are reset in Finally.
    ''' </summary>
    Private Sub LoadData(ByVal DoPricingRecalc As Boolean, ByVal LoadCustomerList As Boolean)
        Dim strErr As String = ""
        Dim rw As DataRow = Nothing
        Dim CustomerId, WhereClauseDataFilter As String
        Dim CustomerList As System.Collections.ArrayList
        Dim CustName As String
        Dim FirstCustomer As Boolean
        Dim key2() As DataColumn
        Dim EnforcePK As Boolean
        Dim fstruct As New DBInstance.DatabaseClasses.FileStructure
        Dim LastSelectedCustomerFound As Boolean = False
        Dim tempWhereClauseDataFilter As String = ""

        CustomerId = ""
        FirstCustomer = True
        CustName = ""

        Try

            SetCursor(Cursors.WaitCursor)
            UpdateStatus("Reading data...", 10)

            'get customer list
            'get data
            WhereClauseDataFilter = m_DataSlices.BuildWHEREClause(Me.Def.Id, Me.Def.UserId, Me.Def.UserName)

            If WhereClauseDataFilter Is Nothing Then
                WhereClauseDataFilter = ""
            End If

            If LoadCustomerList Then
                ' "All" is always the first item, followed by each customer id in the order the
                ' list returns them.
                Me.repCustomers.Items.Clear()
                Me.repCustomers.Items.Add("All")
                CustomerList = fgen.GetForecastCustomerList(WhereClauseDataFilter)

                If Not CustomerList Is Nothing Then

                    For Each CustomerId In CustomerList
                        If FirstCustomer Then
                            ' The first customer returned becomes the default selection; if the
                            ' list is empty CustName stays blank and falls back to "All" below.
                            CustName = CustomerId
                            FirstCustomer = False
                        End If
                        If CustomerId = Me.Def.LastCustomerSelected Then LastSelectedCustomerFound = True
                        Me.repCustomers.Items.Add(CustomerId)
                    Next
                End If
                If CustName Is Nothing Then CustName = "All"
                If CustName.Trim = "" Then CustName = "All"
                If Me.Def.LastCustomerSelected Is Nothing Then Me.Def.LastCustomerSelected = CustName
                If Me.Def.LastCustomerSelected.Trim = "" Then Me.Def.LastCustomerSelected = CustName

                ' The saved selection is kept only if it appears in the new list. Example: list
                ' C1, C2 with last selection C9 resets the selection and the combo to C1.
                If LastSelectedCustomerFound Then
                    Me.cboCustomers.EditValue = Me.Def.LastCustomerSelected
                Else
                    Me.Def.LastCustomerSelected = CustName
                    Me.cboCustomers.EditValue = CustName
                End If
            End If

            ' With a specific customer, an equality test on the CustomerIdField column is ANDed
            ' onto the filter. Example: filter "(REGION = 'X')" and customer C1 gives "WHERE
            ' (REGION = 'X') AND (<wrapped column> = <prep of C1>)"; with no filter it becomes
            ' just "WHERE (<wrapped column> = ...)".
            If Me.Def.LastCustomerSelected = "All" Then
                If WhereClauseDataFilter.Trim <> "" Then
                    WhereClauseDataFilter = "WHERE " & WhereClauseDataFilter
                End If
            Else
                If WhereClauseDataFilter.Trim <> "" Then
                    WhereClauseDataFilter = "WHERE " & WhereClauseDataFilter
                    WhereClauseDataFilter = WhereClauseDataFilter & " AND (" & fstruct.WrapColumnNameForSQL(Me.Def.CustomerIdField, Me.m_ConnObject.ConnectionType) & " = " & prep(Me.Def.LastCustomerSelected) & ")"
                Else 'No Where clause so far...
                    WhereClauseDataFilter = "WHERE (" & fstruct.WrapColumnNameForSQL(Me.Def.CustomerIdField, Me.m_ConnObject.ConnectionType) & " = " & prep(Me.Def.LastCustomerSelected) & ")"
                End If
            End If

            ' Errors from the fetch come back in strErr rather than as an exception, so loading
            ' continues with whatever table was returned after the message is shown.
            m_DataTable = Me.fgen.GetForecastDataForEditor(WhereClauseDataFilter, strErr)
            If strErr Is Nothing Then strErr = ""
            If strErr.Trim <> "" Then
                bsMessageBox(strErr, , , "Error")
            End If

            Try
                ' The previous attribute object is cleaned up before replacement. Failures here
                ' are swallowed, so loading carries on; if the constructor throws, m_CellAttr is
                ' left as Nothing.
                If Not m_CellAttr Is Nothing Then
                    m_CellAttr.Cleanup()
                    m_CellAttr = Nothing
                End If
                UpdateStatus("Loading cell attributes...", 0)
                ' The comment and highlight tables are named from the definition id with the
                ' "_COMMENTS" and "_HIGHLIGHTS" suffixes.
                m_CellAttr = New CellAttributes(Me.m_ConnObject, Me.Def.Id & "_COMMENTS", Me.Def.Id & "_HIGHLIGHTS", Me.Def.UserName)
                m_CellAttr.BuildKeyLookup()
            Catch ex As Exception
            End Try

            If DoPricingRecalc Then
                UpdateStatus("Calculating...", 0)
                ' Reprices and runs the open configuration in one pass; the open step also sets
                ' the primary key and calls AcceptChanges, so price corrections made here do not
                ' leave rows marked as modified.
                ScanRowsLogic(True, True, False, False)
            End If

            'need to set the table primary key
            EnforcePK = False
            ' After a recalculation ScanRowsLogic has already set the key, so this branch matters
            ' mainly when DoPricingRecalc is False and the fetched table has no key.
            If Not m_DataTable Is Nothing Then
                If m_DataTable.PrimaryKey Is Nothing Then
                    EnforcePK = True
                Else
                    If Me.m_DataTable.PrimaryKey.Length = 0 Then EnforcePK = True
                End If

                If EnforcePK Then 'Sets PK for Table
                    ReDim key2(1)
                    key2(0) = Me.m_DataTable.Columns("PK__RECORD_ID")
                    Me.m_DataTable.PrimaryKey = key2
                End If

            End If

        Catch ex As Exception
            SetCursor(Cursors.Default)
            bsMessageBox(ex.Message, , , "Error")
        Finally
            SetCursor(Cursors.Default)
            UpdateStatus("", 0)
        End Try
    End Sub

    ''' <summary>
    ''' Makes a single pass over the rows, and the flags select the jobs: reprice non-history rows,
    ''' rebuild the date-bucket and adjustment lookups for open, and assign ids and modified dates
    ''' for save. When ShowErrors is False, a failure stops the pass at that row, silently for open
    ''' and by rethrowing for save. Both callers in this file pass False.
    ''' </summary>
    Public Sub ScanRowsLogic(ByVal CalcPriceList As Boolean, ByVal ConfigureForOpenFlag As Boolean, ByVal ConfigureForSaveFlag As Boolean, ByVal ShowErrors As Boolean)
        Dim FoundCostField As Boolean = False
        Dim FoundDollarsField As Boolean = False
        Dim FoundCustomerField As Boolean = False
        Dim FoundProductField As Boolean = False
        Dim key() As DataColumn = Nothing
        Dim CustomerId As String = ""
        Dim ProductId As String = ""
        Dim DateBucket As Date
        Dim pList As PriceClass
        Dim GridDollars As Decimal
        Dim GridCost As Decimal
        Dim DollarsPrice As Decimal
        Dim CostPrice As Decimal
        Dim RecordCount As Integer = 0
        Dim ProgressCount As Integer = 0
        Dim DataType As String = ""
        Dim AllocLookupKey As String = ""
        Dim iRecordId As Integer = 0
        Dim iGridRowCount As Integer
        Dim sgdb As BrasaZa.SequenceGeneratorDB = Nothing
        Dim saverNewVal As Integer = 0

        ' The label shown with progress; the open and save branches below overwrite it, and save
        ' wins when both flags are set.
        Dim ProgressBarTitleMsg As String = "Calculating..."   ' Defaults to Calculating but adjusted correctly below.

        FoundCostField = False
        FoundDollarsField = False
        FoundCustomerField = False
        FoundProductField = False

        ' With no table loaded there is nothing to scan, and the lookups below are left as they
        ' were.
        If Me.m_DataTable Is Nothing Then Exit Sub

        If ConfigureForOpenFlag Then
            ' Both date lists are recreated on every open pass, so dates from a previously loaded
            ' table do not carry over.
            Me.m_DateBucketList = Nothing
            Me.m_DateBucketList = New Hashtable
            Me.m_ForecastDateBucketList = Nothing
            Me.m_ForecastDateBucketList = New Hashtable

            'Set progress bar Label message.
            ProgressBarTitleMsg = "Preparing data for Open..."
        End If

        Try
        ' Init Variable.
        If ConfigureForSaveFlag Then
            If Not sgdb Is Nothing Then
                sgdb.Cleanup()
                sgdb = Nothing
            End If
            ' One sequence generator, on the table named from the definition id plus "_SEQUENCE",
            ' serves the whole pass; each NextVal(1) call below draws one new id and Finally
            ' cleans it up.
            sgdb = New SequenceGeneratorDB(Me.m_ConnObject, Me.Def.Id & "_SEQUENCE")
            sgdb.Connect()

            'Set progress bar Label message.
            ProgressBarTitleMsg = "Preparing data for Save..."
        End If

            ' Column presence is checked once before the loop. A missing CUSTOMERID or PRODUCTID
            ' column makes the price lookup use "ALL" for that part of the key.
            If Not Me.m_DataTable.Columns("COST") Is Nothing Then FoundCostField = True
            If Not Me.m_DataTable.Columns("DOLLARS") Is Nothing Then FoundDollarsField = True
            If Not Me.m_DataTable.Columns("CUSTOMERID") Is Nothing Then FoundCustomerField = True
            If Not Me.m_DataTable.Columns("PRODUCTID") Is Nothing Then FoundProductField = True

            iGridRowCount = Me.m_DataTable.Rows.Count

            Me.GridRowCounter = 0

            Dim r As DataRow

            For Each r In Me.m_DataTable.Rows
                ' Deleted rows are skipped because reading their fields raises an exception; they
                ' are also left out of RecordCount.
                If r.RowState <> DataRowState.Deleted Then
                    DataType = ""

                    If Not IsDBNull(r("DATATYPE")) Then
                        DataType = CStr(r("DATATYPE"))
                    End If
                    If DataType Is Nothing Then DataType = ""
                    iRecordId = 0
                    If Not IsDBNull(r("RECORDID")) Then
                        iRecordId = CInt(r("RECORDID"))
                    End If

                    ' History rows are never repriced; only rows whose DATATYPE differs from
                    ' fgen.HistoryName are checked against the price list.
                    If (CalcPriceList) AndAlso DataType <> fgen.HistoryName Then

                        CustomerId = ""
                        ProductId = ""
                        ' Assigning Nothing to a Date gives its default value, which the test
                        ' below treats as "no date", so rows with a null DATEBUCKET are not
                        ' priced.
                        DateBucket = Nothing
                        GridDollars = 0
                        GridCost = 0
                        DollarsPrice = 0
                        CostPrice = 0

                        If FoundCustomerField Then
                            If Not IsDBNull(r("CUSTOMERID")) Then
                                CustomerId = r("CUSTOMERID")
                            End If
                        Else
                            CustomerId = "ALL"
                        End If

                        If FoundProductField Then
                            If Not IsDBNull(r("PRODUCTID")) Then
                                ProductId = r("PRODUCTID")
                            End If
                        Else
                            ProductId = "ALL"
                        End If


                        If Not IsDBNull(r("DATEBUCKET")) Then
                            DateBucket = CDate(r("DATEBUCKET"))
                        End If

                        If FoundDollarsField Then
                            If Not IsDBNull(r("DOLLARS")) Then
                                GridDollars = CDec(r("DOLLARS"))
                            End If
                        End If

                        If FoundCostField Then
                            If Not IsDBNull(r("COST")) Then
                                GridCost = CDec(r("COST"))
                            End If
                        End If


                        ' A price is looked up only when customer, product and date are all
                        ' present; a missing price entry leaves the row unchanged.
                        If (CustomerId.Trim <> "") And (ProductId.Trim <> "") And (DateBucket <> Nothing) Then
                            pList = Me.m_PriceList.GetPrice(CustomerId, ProductId, DateBucket)

                            'Get the selling price, multiply it by the quantity, compare that to Dollars
                            'and calculate a new Dollars amount if they are not the same
                            If Not pList Is Nothing Then
                                ' Any conversion failure, such as a null UNITS value, is swallowed
                                ' here so only this row is skipped and the pass continues.
                                Try
                                    DollarsPrice = CDec(r("UNITS")) * pList.SellingPrice
                                    CostPrice = CDec(r("UNITS")) * pList.Cost
                                    If FoundDollarsField Then
                                        ' Values are compared at two decimals so tiny rounding
                                        ' differences do not rewrite the cell. Example: UNITS 3 at
                                        ' price 2.50 gives 7.50; a stored 7.499 rounds to 7.50 and
                                        ' is kept, while 7.40 is replaced with 7.50.
                                        If Math.Round(GridDollars, 2) <> Math.Round(DollarsPrice, 2) Then 'Dollars are off, need to adjust.
                                            r("DOLLARS") = CDec(r("UNITS")) * pList.SellingPrice
                                        End If
                                    End If
                                    If FoundCostField Then
                                        If Math.Round(GridCost, 2) <> Math.Round(CostPrice, 2) Then 'Cost is off, need to adjust.
                                            r("COST") = CDec(r("UNITS")) * pList.Cost
                                        End If
                                    End If


                                Catch ex As Exception
                                End Try
                            End If
                        End If
                    End If


                    If ConfigureForOpenFlag Then
                        ' A null DATEBUCKET leaves the default Date, so such rows are all
                        ' collected under that one default key.
                        DateBucket = Nothing
                        If Not IsDBNull(r("DATEBUCKET")) Then
                            DateBucket = CDate(r("DATEBUCKET"))
                        End If

                        'Determine the high level of dates.
                        If Me.m_DateBucketList.Item(DateBucket) Is Nothing Then
                            Me.m_DateBucketList.Add(DateBucket, DateBucket)
                        End If
                        ' The forecast date list only receives dates from forecast and adjustment
                        ' rows, while m_DateBucketList receives dates from every row.
                        If DataType = fgen.ForecastName Or DataType.StartsWith(Me.AdjustmentPrefix) Then
                            If Me.m_ForecastDateBucketList.Item(DateBucket) Is Nothing Then
                                Me.m_ForecastDateBucketList.Add(DateBucket, DateBucket)
                            End If
                        End If

                        'Determine the columns for cell attributes, based on the 'Data' rows.
                        If DataType.StartsWith(Me.AdjustmentPrefix) Then
                            'Build the row key by date.
                            AllocLookupKey = Me.BuildDataRowGroupKeyLowestLevelByDate(r)

                            'Place the Allocation Adjustment rownumber in a hashtable by date.
                            If DataType = "   > Allocation Adjustment" Then
                                ' This test sits inside the AdjustmentPrefix branch, so it can
                                ' match only if the literal, leading spaces included, also starts
                                ' with that prefix.
                                If Me.m_AllocLookup.Item(AllocLookupKey) Is Nothing Then
                                    Me.m_AllocLookup.Add(AllocLookupKey, iRecordId)
                                End If
                            End If

                            'Place the Adjustment rownumber in a hashtable by date & datatype.
                            If Me.m_AdjustmentLookup.Item(AllocLookupKey & DataType) Is Nothing Then
                                ' The adjustment key is the group key with the data type appended.
                                ' Example: group key "K" and type "   > Allocation Adjustment"
                                ' give "K   > Allocation Adjustment".
                                Me.m_AdjustmentLookup.Add(AllocLookupKey & DataType, iRecordId)
                            End If
                        End If
                    End If


                    If ConfigureForSaveFlag Then
                        ' Rows with a negative or missing RECORDID get the next sequence value in
                        ' both RECORDID and PK__RECORD_ID, keeping the two columns equal; positive
                        ' ids are left alone.
                        If Not IsDBNull(r("RECORDID")) Then
                            If r("RECORDID") < 0 Then
                                saverNewVal = sgdb.NextVal(1)
                                r("RECORDID") = saverNewVal
                                r("PK__RECORD_ID") = saverNewVal
                            End If
                        Else
                            saverNewVal = sgdb.NextVal(1)
                            r("RECORDID") = saverNewVal
                            r("PK__RECORD_ID") = saverNewVal
                        End If

                        'Ignore Unchanged and Detached to set date modifed to todays date.
                        If (r.RowState <> DataRowState.Detached) And (r.RowState <> DataRowState.Unchanged) Then
                            r("DATEMODIFIED") = Now.Date
                        End If
                    End If    'End of Save Logic

                    RecordCount += 1

                    ' Progress is the share of all rows counted so far. Example: 50 of 200 rows
                    ' gives 25; when deleted rows exist it ends below 100.
                    ProgressCount = CInt(Math.Abs(RecordCount / iGridRowCount * 100))
                    UpdateStatus(ProgressBarTitleMsg, ProgressCount)
                End If
            Next

            ' Runs only if the whole pass succeeded. AcceptChanges makes the state after repricing
            ' the baseline, so it must follow the row updates.
            If ConfigureForOpenFlag Then
                'Must redefine primary key
                ReDim key(1)
                key(0) = Me.m_DataTable.Columns("PK__RECORD_ID")
                Me.m_DataTable.PrimaryKey = key
                Me.m_DataTable.AcceptChanges()
            End If

        Catch ex As Exception
            ' With ShowErrors False, an open pass just stops silently, while a save pass rethrows
            ' so SaveData can report the failure and return False.
            If ShowErrors Then
                bsMessageBox(ex.Message, , , "Error")
            ElseIf ConfigureForSaveFlag Then
                Throw
            End If
        Finally
            UpdateStatus("", 0)
            If Not sgdb Is Nothing Then
                sgdb.Cleanup()
                sgdb = Nothing
            End If


        End Try

    End Sub

    ''' <summary>
    ''' With IsSaveAs False and m_IsOwner False only the data is written; otherwise the combo and
    ''' chart settings and the default view are stored in Def first, sticky notes are synchronised,
    ''' and then the data is saved. IsDirty is cleared only after SaveData succeeds.
    ''' </summary>
    Public Function Save(ByVal IsSaveAs As Boolean) As Boolean
        'Save the view
        If IsSaveAs = False AndAlso Me.m_IsOwner = False Then
            If SaveData() Then Me.Def.IsDirty = False
        Else
            Me.Def.PriceList = CStr(Me.cboPriceLists.EditValue)
            Me.Def.LastMeasureSelected = CStr(Me.cboChartMeasure.EditValue)
            Me.Def.ChartShowForecast = Me.chkShowForecast.Checked
            Me.Def.ChartShowHistory = Me.chkShowHistory.Checked
            Me.Def.ChartShowOptimisticPessimistic = Me.chkShowOptimisticPessimistic.Checked
            ' SaveView also writes the three chart check boxes into Def, so they end up stored
            ' twice with the same values.
            Me.SaveView(Me.DefaultViewName)
            Me.SyncronizeStickyNotes()

            'then save the data to the db
            If Not SaveData() Then Return False

            Me.Def.IsDirty = False
            Return True
        End If

    End Function

    ''' <summary>
    ''' Returns False when the save fails. Errors are reported only through the message box.
    ''' </summary>
    Public Function SaveData() As Boolean
        Dim gtfe As GenericTableEditorFunctions = Nothing
        Dim ColumnList As New ArrayList
        Dim TableColumnReferenceList As New DataTableColumnCrossReferenceCollection
        Dim ColumnCrossRef As DataTableColumnCrossReference = Nothing
        Dim SkipColumnList As New ArrayList
        Dim GroupColumn As String = ""

        Try
            ' Reprices and assigns ids before the table is handed over. Because ShowErrors is
            ' False, a failure rethrows into the Catch below, which shows it and returns False.
            ScanRowsLogic(True, False, True, False)
            'Define the column order of the imported data. These are the db column names that the data in the table needs to conform to.
            ColumnList.Add("RECORD_ID")
            ' The target table name is the definition id plus "_FORECAST".
            gtfe = New GenericTableEditorFunctions(Me.m_ConnObject, 1000, Me.ForecastDefinition.Id & "_FORECAST", ColumnList)

            ' Both PK__RECORD_ID and RECORDID map to the same RECORD_ID column; the save pass
            ' keeps their values equal.
            ColumnCrossRef = New DataTableColumnCrossReference("PK__RECORD_ID", "RECORD_ID")
            TableColumnReferenceList.Add(ColumnCrossRef)

            ColumnCrossRef = New DataTableColumnCrossReference("RECORDID", "RECORD_ID")
            TableColumnReferenceList.Add(ColumnCrossRef)

            ColumnCrossRef = New DataTableColumnCrossReference("DATATYPE", "DATA_TYPE")
            TableColumnReferenceList.Add(ColumnCrossRef)

            ColumnCrossRef = New DataTableColumnCrossReference("DATEMODIFIED", "DATE_MODIFIED")
            TableColumnReferenceList.Add(ColumnCrossRef)

            'Added this so that the CustomerId groupfield is properly referenced in an attempt to eliminate the join to the line item table.
            For Each GroupColumn In Me.Def.GroupFields
                If GroupColumn.ToUpper = Me.Def.CustomerIdField.ToUpper Then
                    ColumnCrossRef = New DataTableColumnCrossReference("CUSTOMERID", GroupColumn)
                    TableColumnReferenceList.Add(ColumnCrossRef)
                ElseIf GroupColumn.ToUpper = Me.Def.ProductIdField.ToUpper Then
                    ColumnCrossRef = New DataTableColumnCrossReference("PRODUCTID", GroupColumn)
                    TableColumnReferenceList.Add(ColumnCrossRef)
                Else
                    ColumnCrossRef = New DataTableColumnCrossReference(GroupColumn, GroupColumn)
                    TableColumnReferenceList.Add(ColumnCrossRef)
                End If
            Next

            ColumnCrossRef = New DataTableColumnCrossReference("DATEBUCKET", "BSDP_DATE_GROUPING")
            TableColumnReferenceList.Add(ColumnCrossRef)

            ' A measure set to "None" gets no mapping, so that column is not written.
            If Me.Def.SalesDollarsField <> "None" Then
                ColumnCrossRef = New DataTableColumnCrossReference("DOLLARS", Me.Def.SalesDollarsField)
                TableColumnReferenceList.Add(ColumnCrossRef)
            End If

            If Me.Def.SalesUnitsField <> "None" Then
                ColumnCrossRef = New DataTableColumnCrossReference("UNITS", Me.Def.SalesUnitsField)
                TableColumnReferenceList.Add(ColumnCrossRef)
            End If

            If Me.Def.SalesCostField <> "None" Then
                ColumnCrossRef = New DataTableColumnCrossReference("COST", Me.Def.SalesCostField)
                TableColumnReferenceList.Add(ColumnCrossRef)
            End If

            gtfe.DataTableColumnCrossRef = TableColumnReferenceList

            'Append the DateField to this skip list.
            SkipColumnList.Add(Me.Def.DateField)
            SkipColumnList.Add("BSDP_JUL_DATE_GROUPING")
            SkipColumnList.Add("EVENT_ID")
            gtfe.IgnoreDatabaseFields = SkipColumnList
            gtfe.Connect()
            ' The writer's progress events drive the same status bar as the scan.
            AddHandler gtfe.UpdateProgress, AddressOf Me.UpdateStatus
            ' A failed write throws nothing: its log starts with ERROR and nothing was written.
            Dim SaveLog As String = gtfe.Save(Me.m_DataTable, Me.m_ConnObject.DefaultDateFormat, Nothing)
            If SaveLog.StartsWith("ERROR") Then Throw New Exception(SaveLog)

        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
            Return False
        Finally
            If Not (gtfe Is Nothing) Then
                gtfe.Cleanup()
                gtfe = Nothing
            End If
        End Try
        Return True
    End Function

#End Region

#Region " Report Views "

    ''' <summary>
    ''' Restores a named view from Def.Views: grid layout, cell selection, menu options, chart
    ''' state, sticky notes and collapsed state, in that order. Each later step has its own Try so
    ''' one failing step does not stop the rest; errors from the outer part go to a message box.
    ''' </summary>
    Private Sub LoadView(ByVal ViewName As String)

        Try

            Me.HideStickyNotes()

            'Get the view data
            Dim ReportView As ValtaTecOlapReportView
            Dim options As ValtaTecOlapReportViewOptions
            ReportView = Me.Def.Views.ItemData(ViewName)

            'First clear the olap editor
            Me.grd.OptionsView.Reset()
            ' Set before restoring so grid fields absent from the stored layout are kept rather
            ' than dropped.
            Me.grd.OptionsLayout.Columns.AddNewColumns = True
            Me.grd.RestoreLayoutFromStream(ReportView.ViewMemoryStream, DevExpress.Utils.OptionsLayoutBase.FullLayout)

            ' Selection is restored only when there are data rows. The stored cells are passed
            ' with the grid's current row and column counts to AdjustSelectedCells.
            If Not Me.m_DataTable Is Nothing AndAlso Me.m_DataTable.Rows.Count > 0 Then
                If Not ReportView.SelectedCells Is Nothing AndAlso ReportView.SelectedCells.GetUpperBound(0) >= 0 Then
                    Try
                        Dim pts() As Point
                        pts = AdjustSelectedCells(ReportView.SelectedCells, Me.grd.Cells.RowCount, Me.grd.Cells.ColumnCount)
                        ' The last point becomes the focused cell. When SaveView had to append the
                        ' focused cell to the selection, it sits last, so it is focused again.
                        Me.grd.Cells.FocusedCell = pts(pts.GetUpperBound(0))
                        Me.grd.Cells.MultiSelection.SetSelection(pts)

                    Catch ex As Exception
                    End Try
                End If
            End If

            'Get the contextmenu options settings for this view...
            Try
                options = Me.Def.Views.GetViewOptions(ViewName)
                Me.SetViewReportOptions(options)
            Catch ex As Exception
            End Try

            'reset the button states to off 
            Try
                ' Chart-related buttons are switched off and the chart is detached from the grid
                ' whenever a view loads.
                Me.SetReportAndChartOptions(False, "Load View")
                Me.UnHookTheChartFromPivotGrid()
            Catch ex As Exception
            End Try

            'Show any sticky notes for this view
            Me.ShowStickyNotes(ViewName)
            Try
                ' Loaded after the layout, because the collapsed state applies to the fields the
                ' layout has just restored.
                Me.grd.LoadCollapsedStateFromStream(ReportView.ViewCollapsedStateMemoryStream)
            Catch ex As Exception

            End Try
        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")

        End Try

    End Sub

    ''' <summary>
    ''' Writes the grid's current state into the named view in Def.Views: menu options, chart
    ''' settings, sort values, cell selection, layout stream and collapsed-state stream. Each part
    ''' has its own Try so one failure does not stop the others, and no error is shown.
    ''' </summary>
    Private Sub SaveView(ByVal ViewName As String)
        Dim CellCount As Integer = 0
        Dim FoundFocusedCell As Boolean = False
        Dim Cells() As Point = Nothing
        Dim mem As IO.MemoryStream = Nothing
        Dim options As ValtaTecOlapReportViewOptions
        Dim rptView As ValtaTecOlapReportView
        Dim Data As String = vbCrLf

        ' These layout options must be set before SaveLayoutToStream so appearance, data settings
        ' and visual options are all included.
        Me.grd.OptionsLayout.Columns.AddNewColumns = True
        Me.grd.OptionsLayout.StoreAllOptions = True
        Me.grd.OptionsLayout.StoreAppearance = True
        Me.grd.OptionsLayout.StoreDataSettings = True
        Me.grd.OptionsLayout.StoreVisualOptions = True


        Try
            'Save the options for the context menu
            options = Me.GetViewReportOptions
            Me.Def.Views.UpdateViewOptions(ViewName, options)
            'Here's where we save the 3 chart options
            Me.Def.ChartShowForecast = Me.chkShowForecast.Checked
            Me.Def.ChartShowHistory = Me.chkShowHistory.Checked
            Me.Def.ChartShowOptimisticPessimistic = Me.chkShowOptimisticPessimistic.Checked
        Catch ex As Exception
        End Try

        Try
            'Get the view we are saving
            rptView = Me.Def.Views.ItemData(ViewName)
            If Not (rptView Is Nothing) Then
                'Then get the last measure selected on the chart and store it in the 
                'view we are about to save.
                If Not Me.Chart.Series Is Nothing Then
                    If Me.Chart.Series.Count > 0 Then
                        If Not Me.Chart.Series(0) Is Nothing Then
                            If Not Me.Chart.Series(0).View Is Nothing Then
                                ' The chart type and height are stored only when a first series
                                ' with a view exists; otherwise the view keeps its previous
                                ' values.
                                Me.Def.Views.ItemData(ViewName).LastChartType = Me.Chart.Series(0).View.ToString
                                Me.Def.Views.ItemData(ViewName).cChartHeight = Me.Chart.Height
                            End If
                        End If
                    End If
                End If
                UpdateSortValues(rptView)
            End If
        Catch ex As Exception
            ' do not display errors in the message bar.
        End Try

        'Add each selected cell into the data file
        Try
            If Not Me.grd.Cells.MultiSelection Is Nothing AndAlso Not Me.grd.Cells.MultiSelection.SelectedCells Is Nothing Then
                Dim i As Integer

                CellCount = Me.grd.Cells.MultiSelection.SelectedCells.Count

                ' With no selected cells this creates an empty array, and the focused cell below
                ' becomes the only entry.
                ReDim Cells(CellCount - 1)
                For i = 0 To CellCount - 1
                    Cells(i) = Me.grd.Cells.MultiSelection.SelectedCells(i)
                Next

                'We have to ensure that the active cell is included in the select cells collection. fixBug:2703.
                For i = 0 To CellCount - 1
                    If Cells(i).X = Me.grd.Cells.FocusedCell.X And Cells(i).Y = Me.grd.Cells.FocusedCell.Y Then
                        FoundFocusedCell = True
                    End If
                Next

                ' Grows the array by one and puts the focused cell last. Example: three selected
                ' cells without the focused one give four entries, with the focused cell at index
                ' 3.
                If FoundFocusedCell = False Then
                    ReDim Preserve Cells(CellCount)
                    Cells(CellCount) = Me.grd.Cells.FocusedCell
                End If

                Me.Def.Views.UpdateCellSelection(ViewName, Cells)
            End If
        Catch ex As Exception
        End Try

        'create  memory stream. 
        Try
            mem = New System.IO.MemoryStream

            Me.grd.SaveLayoutToStream(mem, DevExpress.Utils.OptionsLayoutBase.FullLayout)
            mem.Flush()

            'This sets the stream pointer back to the begining so the next time we read it, it starts at the begining.
            mem.Seek(0, IO.SeekOrigin.Begin)

            'This copies our memory stream to the stream that will be saved to disk...
            Me.Def.Views.UpdateViewStream(ViewName, mem)
        Catch ex As Exception
            ' The layout stream is closed here only when the update fails; on success it is left
            ' with Def.Views.
            If Not mem Is Nothing Then
                mem.Close()
                mem.Dispose()
            End If
            mem = Nothing
        End Try


        'Save the olap collapsedstate to the view
        Try

            'create a second memory stream. 
            mem = New System.IO.MemoryStream
            Me.grd.SaveCollapsedStateToStream(mem)
            mem.Flush()

            'This sets the stream pointer back to the begining so the next time we read it, it starts at the beginning.
            mem.Seek(0, IO.SeekOrigin.Begin)

            'This copies our memory stream to the stream that will be saved to disk...
            Me.Def.Views.UpdateViewCollapsedStateStream(ViewName, mem)
        Catch ex As Exception
        Finally
            ' The collapsed-state stream is closed on every path once it has been handed to
            ' Def.Views.
            If Not mem Is Nothing Then
                mem.Close()
                mem.Dispose()
            End If
            mem = Nothing
        End Try


    End Sub

    ''' <summary>
    ''' Copies a view's options onto the toolbar check buttons; a Nothing options object or any
    ''' other error is swallowed.
    ''' </summary>
    Private Sub SetViewReportOptions(ByVal options As ValtaTecOlapReportViewOptions)
        Try
            Me.btnShowColumnGrandTotals.Checked = options.ShowColumnGrandTotals
            Me.btnShowColumnHeaders.Checked = options.ShowColumnHeaders
            Me.btnShowColumnTotals.Checked = options.ShowColumnTotals
            Me.btnShowDataHeaders.Checked = options.ShowDataHeader
            Me.btnShowFilterHeaders.Checked = options.ShowFilterHeader
            Me.btnShowHorizontalLines.Checked = options.ShowHorizontalLines
            Me.btnShowRowGrandTotals.Checked = options.ShowRowGrandTotals
            Me.btnShowRowHeaders.Checked = options.ShowRowHeaders
            Me.btnShowRowTotals.Checked = options.ShowRowTotals
            ' The two totals-position buttons are kept mutually exclusive: bottom checks the Far
            ' button, otherwise the Near button is checked.
            If options.ShowRowTotalsAtBottom Then
                Me.btnShowTotalsFarB.Checked = True
                Me.btnShowTotalsNearB.Checked = False
            Else
                Me.btnShowTotalsFarB.Checked = False
                Me.btnShowTotalsNearB.Checked = True
            End If
            Me.btnShowVerticalLines.Checked = options.ShowVerticalLines
            Me.btnDataItemsInColumnAreaB.Checked = options.ShowDataInColumnArea
            Me.btnDataItemsInRowAreaB.Checked = options.ShowDataInRowArea

            ' When neither data area is set, the column area is turned on in both the passed
            ' options object and its button, so one of the two placements is always selected.
            If options.ShowDataInColumnArea = False And options.ShowDataInRowArea = False Then
                options.ShowDataInColumnArea = True
                Me.btnDataItemsInColumnAreaB.Checked = True
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#End Region

End Class
