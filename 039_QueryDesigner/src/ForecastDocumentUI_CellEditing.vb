' Handles edits to measure cells in the forecast pivot grid. When the in-place text editor gains
' focus, riic_Enter looks at the cell's detail rows and makes the editor read-only unless the
' value may be changed. A committed edit arrives through grd_EditValueChanged, which passes the
' old and new totals to ChangeCellValue. ChangeCellValue pushes a total made of several rows down
' to the detail rows, by spreading it evenly, by forecast proportion or through per-group
' adjustment lines. It then recomputes the linked UNITS, DOLLARS and COST values from the price
' list. While it writes rows it holds m_Busy True, and riic_Enter returns at once while m_Busy is
' set.
#Region " Imports "
Imports System
Imports System.Runtime.InteropServices
Imports RTD = System.Runtime.InteropServices
Imports System.Data
Imports System.Data.OleDb
Imports System.Text
Imports System.Diagnostics
Imports System.Math
Imports System.Windows.Forms


Imports DevExpress.XtraEditors
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.XtraPivotGrid.ViewInfo
Imports DevExpress.XtraPivotGrid.Customization
Imports DevExpress.XtraGrid


Imports BrasaZa
Imports CyroVia
Imports NorteVo.Globals
Imports NorteVo.bsMsgBox
Imports NorteVo
Imports NorteVo.RSIInstance
Imports NorteVo.RSIInstance.clsInstanceDetails
Imports QueryDesigner.Globals
Imports PivotExFunc
Imports System.Data.SQLite
Imports RSIExcel
Imports Infragistics.Win.UltraWinGrid
Imports System.Resources.ResourceManager
Imports System.Reflection
#End Region

Partial Public Class ForecastDocumentUI
    Inherits XtraForm

#Region " Properties "

#End Region


    ''' <summary>
    ''' Decides whether the focused cell may be edited. The editor starts writable, and each rule
    ''' below can only switch it to read-only. With no drill-down source, or with zero detail rows,
    ''' the cell stays writable.
    ''' </summary>
    Private Sub riic_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim dtype As String = ""
        Dim fname As String = ""
        Dim fnam As String = ""

        Dim dt As PivotDrillDownDataSource = Nothing
        Dim pce As PivotCellEventArgs = Nothing

        Try

            ' While ChangeCellValue is writing rows, the editor keeps whatever read-only state it
            ' already had.
            If m_Busy Then Exit Sub
            CType(sender, TextEdit).Properties.ReadOnly = False
            ' Reads the focused pivot cell and its detail rows. The data field name is what the
            ' DOLLARS/UNITS rule below checks. Any exception is swallowed and keeps whatever
            ' ReadOnly state was set before it.
            pce = grd.Cells.GetCellInfo(grd.Cells.FocusedCell.X, grd.Cells.FocusedCell.Y)
            fname = pce.DataField.FieldName
            dt = pce.CreateDrillDownDataSource

            If Not dt Is Nothing Then
                If dt.RowCount > 0 Then
                    ' A single detail row carries its own DATATYPE and USERNAME, so ownership and
                    ' row type can be checked. Cells built from several rows are judged by field
                    ' name alone.
                    If dt.RowCount = 1 Then
                        dtype = Convert.ToString(dt(0)("DATATYPE"))
                        fnam = Convert.ToString(dt(0)("USERNAME"))
                        If fnam Is Nothing Then fnam = ""
                        If fnam.Trim <> "" Then
                            ' A row stamped with another user's name is locked unless the current
                            ' user is the document owner. Otherwise it falls through to the type
                            ' and field rules.
                            If fnam.Trim <> Def.UserName And m_IsOwner = False Then
                                CType(sender, TextEdit).Properties.ReadOnly = True
                            Else
                                If Not dtype Is Nothing Then
                                    ' Generated series rows (forecast, history, optimistic,
                                    ' pessimistic), compared case-insensitively, are always
                                    ' read-only. Any other row type is editable only in the
                                    ' DOLLARS or UNITS field.
                                    If dtype.ToUpper = fgen.ForecastName.ToUpper Or dtype.ToUpper = fgen.HistoryName.ToUpper Or dtype.ToUpper = fgen.OptimisticName.ToUpper Or dtype.ToUpper = fgen.PessimisticName.ToUpper Then
                                        CType(sender, TextEdit).Properties.ReadOnly = True
                                    Else
                                        If Not fname Is Nothing Then
                                            If Not (fname = "DOLLARS" Or fname = "UNITS") Then
                                                CType(sender, TextEdit).Properties.ReadOnly = True
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            ' The same type and field rules apply when the row has no user name.
                            If Not dtype Is Nothing Then
                                If dtype.ToUpper = fgen.ForecastName.ToUpper Or dtype.ToUpper = fgen.HistoryName.ToUpper Or dtype.ToUpper = fgen.OptimisticName.ToUpper Or dtype.ToUpper = fgen.PessimisticName.ToUpper Then
                                    CType(sender, TextEdit).Properties.ReadOnly = True
                                Else
                                    If Not fname Is Nothing Then
                                        If Not (fname = "DOLLARS" Or fname = "UNITS") Then
                                            CType(sender, TextEdit).Properties.ReadOnly = True
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' Cells grouped from several records skip the owner and type checks, and
                        ' only DOLLARS and UNITS stay editable.
                        If Not fname Is Nothing Then
                            If Not (fname = "DOLLARS" Or fname = "UNITS") Then
                                CType(sender, TextEdit).Properties.ReadOnly = True
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception

        Finally
        End Try

    End Sub


    Private Sub grd_EditValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.EditValueChangedEventArgs)

        Try

            ' The event's Value is taken as the cell's current total and the editor's EditValue as
            ' the entered total. If either conversion to Decimal throws, the exception is dropped
            ' and no rows change.
            ChangeCellValue(e, Convert.ToDecimal(e.Value), Convert.ToDecimal(e.Editor.EditValue))

        Catch ex As Exception

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Applies an edited total to the detail rows behind a pivot cell, then recalculates the
    ''' dependent measures on each row. With one detail row the new value is written straight to it.
    ''' With several rows, the allocation stage first decides how the total is distributed.
    ''' Exceptions in each stage are shown in a message box tagged [AllocationsEx] or [ReCalcEx].
    ''' Missing or zero prices are collected as text and stored in m_LastErrorText.
    ''' </summary>
    Private Sub ChangeCellValue(ByVal e As DevExpress.XtraPivotGrid.EditValueChangedEventArgs, ByVal CurrentTotal As Decimal, ByVal NewTotalValue As Decimal)
        Dim NewUnits, NewTotal As Decimal
        Dim tmpval As Decimal

        Dim dt As PivotDrillDownDataSource = Nothing
        Dim dr As PivotDrillDownDataRow
        Dim dataType As String = ""
        Dim date1 As DateTime

        Dim lineid As Integer
        Dim first As Boolean
        Dim Total As Decimal

        Dim bl As Boolean
        Dim keystring As String
        Dim x As Integer
        Dim value1, value2 As String
        Dim f1, flda As PivotGridField
        Dim NewVal As Decimal
        Dim oldtot As Decimal
        Dim prcls As PriceClass
        Dim prevdr As PivotDrillDownDataRow
        Dim sbErr As New System.Text.StringBuilder
        Dim keystring0 As String
        Dim cnt As Integer
        Dim errtxt As String = ""
        ' Line allocation is the default. The dialog below can replace it only when the cell holds
        ' a single adjustment type and its current total is zero.
        Dim AllocationMethod As AllocationMethods = AllocationMethods.LineAllocation

        Dim AllocatedAmounts As Decimal
        Dim GetAlloc As GetAllocationMethod

        Dim sw As New System.Diagnostics.Stopwatch
        Dim swsum As String = ""

        ' Elapsed times of each phase are appended to swsum, one entry per phase, each ending with
        ' this CR LF pair.
        Dim crlf As String
        crlf = Chr(13).ToString & Chr(10).ToString
        keystring = ""
        flda = Nothing
        f1 = Nothing
        keystring0 = ""
        prevdr = Nothing

        Dim AllocationAdjustmentNeeded As Boolean = True
        Dim toDoTitle As String = ""
        Dim objSL As SortedList = Nothing
        dr = Nothing
        x = 0
        bl = False
        Total = 0
        lineid = 0
        first = True

        ' m_CalcFlag alternates between calls. A call that finds it set clears it and returns
        ' without doing anything; otherwise the call sets it and continues. Nothing later in this
        ' method clears it.
        If m_CalcFlag Then
            m_CalcFlag = False
            Exit Sub
        Else
            m_CalcFlag = True
        End If

        'get the detail records of the cell
        dt = e.CreateDrillDownDataSource
        ' The drill-down source holds the cell's detail rows, and assigning to its row items is
        ' how this method changes their values.
        If dt Is Nothing Then
            Exit Sub
        End If

        ' Row count taken before any allocation. The progress percentages are measured against it
        ' even after the source is rebuilt.
        Dim dsrowctr As Integer = dt.RowCount

        ' Allocation runs only when the total is made of several rows.
        If dt.RowCount > 1 Then
            Try
                'sort the data by its lowest level group key
                objSL = New SortedList
                Dim objIDs As New Hashtable
                For x = 0 To dt.RowCount - 1
                    keystring = BuildGridGroupKeyLowestLevelByDateFirst(dt.Item(x))
                    objSL.Add(keystring & x.ToString, dt.Item(x))
                    dataType = CType(dt.Item(x)("DATATYPE"), String)
                    If Not dataType Is Nothing Then
                        If objIDs(dataType) Is Nothing Then
                            objIDs.Add(dataType, dataType)
                            toDoTitle = dataType
                        End If
                    End If
                Next
                If objIDs.Count = 1 And toDoTitle.StartsWith(AdjustmentPrefix) Then
                    AllocationAdjustmentNeeded = False
                    toDoTitle = toDoTitle.Replace(AdjustmentPrefix, "")
                Else
                    AllocationAdjustmentNeeded = True
                    toDoTitle = AllocationAdjText
                End If
                ' The user is asked for a method only for a single adjustment type whose current
                ' total is zero. A dialog result other than the three listed leaves line
                ' allocation in place.
                If AllocationAdjustmentNeeded = False AndAlso CurrentTotal = 0 Then
                    GetAlloc = New GetAllocationMethod
                    GetAlloc.ShowDialog()
                    System.Windows.Forms.Application.DoEvents()
                    Select Case GetAlloc.AllocationMethod
                        Case AllocationMethods.SpreadEvenly
                            AllocationMethod = AllocationMethods.SpreadEvenly
                        Case AllocationMethods.BaseOnForecast
                            AllocationMethod = AllocationMethods.BaseOnForecast
                        Case AllocationMethods.None
                            AllocationMethod = AllocationMethods.None
                    End Select
                    GetAlloc.Dispose()
                    GetAlloc = Nothing
                End If

                ' Choosing None discards the edit. Exit Sub still runs the Finally block below,
                ' which clears the status and calls EndUpdate.
                If AllocationMethod = AllocationMethods.None Then
                    dt.Dispose()
                    dt = Nothing
                    Exit Sub
                End If

                SetCursor(Cursors.WaitCursor)

                sw.Start()

                ' BeginUpdate suspends grid updates while rows are written, and the Finally block
                ' calls EndUpdate on every exit path.
                grd.BeginUpdate()

                ' Every detail row receives an equal share of the new total; for example, 900 over
                ' 3 rows gives 300 each.
                If AllocationMethod = AllocationMethods.SpreadEvenly Then
                    AllocatedAmounts = NewTotalValue / dt.RowCount
                    For x = 0 To dt.RowCount - 1
                        dt(x).Item(e.DataField.FieldName) = AllocatedAmounts
                    Next
                End If

                ' Collects each distinct group key with a zero amount and lets
                ' UpdateKeysWithForecastAmounts fill in each key's forecast amount for the edited
                ' field. The amounts are then summed.
                If AllocationMethod = AllocationMethods.BaseOnForecast Then
                    Dim Forecast_Group_Amounts As Hashtable
                    Forecast_Group_Amounts = New Hashtable
                    For x = 0 To dt.RowCount - 1
                        keystring = BuildGridGroupKeyLowestLevelByDateFirst(dt.Item(x))
                        If Forecast_Group_Amounts(keystring) Is Nothing Then
                            Forecast_Group_Amounts.Add(keystring, 0)
                        End If
                        Dim percent As Decimal = CDec(Math.Abs(((x + 1) / dt.RowCount) * 100))
                        UpdateStatus("Gathering Forecast data...", Convert.ToInt32(percent))
                    Next
                    UpdateKeysWithForecastAmounts(Forecast_Group_Amounts, e.DataField.FieldName)
                    Dim ForecastTotal, Amount As Decimal
                    ForecastTotal = 0
                    For Each Amount In Forecast_Group_Amounts.Values
                        ForecastTotal = ForecastTotal + Amount
                    Next
                    'Now we have amounts for each group. Allocate to each detail based on proportion
                    For x = 0 To dt.RowCount - 1
                        keystring = BuildGridGroupKeyLowestLevelByDateFirst(dt.Item(x))
                        Amount = Forecast_Group_Amounts(keystring)
                        Dim Alpha As Decimal
                        ' Each row gets the new total times its group's share of the forecast sum.
                        ' Example: a new total of 1000 with group amounts A = 300 and B = 100 (sum
                        ' 400) gives 750 to rows in A and 250 to rows in B. Rows that share a
                        ' group key each receive the full group share. A zero forecast sum sets
                        ' every row to 0.
                        If ForecastTotal <> 0 Then
                            Alpha = Amount / ForecastTotal
                        Else
                            Alpha = 0
                        End If
                        AllocatedAmounts = NewTotalValue * Alpha
                        dt(x).Item(e.DataField.FieldName) = AllocatedAmounts
                        'Update the % progress
                        Dim percent As Decimal = CDec(Math.Abs(((x + 1) / dt.RowCount) * 100))
                        UpdateStatus("Allocating data...", Convert.ToInt32(percent))
                    Next
                End If

                ' Line allocation writes no detail values here. Instead it writes one adjustment
                ' line per lowest-level group, using the value Calculate derives from the group's
                ' total, the cell's current total and the new total.
                If AllocationMethod = AllocationMethods.LineAllocation Then
                    bl = True
                    keystring = ""
                    lineid = 0
                    ' Rows are walked in sorted key order. A group ends when the key changes, and
                    ' the group just finished is flushed with prevdr as its representative row.
                    ' The first row only opens the first group, via bl.
                    For Each dr In objSL.Values
                        m_Busy = True
                        keystring0 = keystring
                        keystring = BuildGridGroupKeyLowestLevelByDateFirst(dr)
                        If bl Then
                            bl = False
                        Else
                            If keystring <> keystring0 Then
                                ' If no row of the target adjustment type was seen in the group,
                                ' an existing line is looked up: FindAllocationLine for mixed
                                ' data, or FindAdjustmentLine by title otherwise. A non-zero id
                                ' updates that line, and zero adds a new one.
                                If lineid = 0 Then
                                    If AllocationAdjustmentNeeded Then
                                        lineid = FindAllocationLine(prevdr)
                                    Else
                                        lineid = FindAdjustmentLine(prevdr, toDoTitle)
                                    End If
                                End If
                                NewVal = Calculate(Total, CurrentTotal, NewTotalValue)
                                If lineid <> 0 Then
                                    UpdateAdjustmentLine(prevdr, toDoTitle, NewVal, lineid, e.DataField.FieldName, first)
                                Else
                                    AddAdjustmentLine(prevdr, toDoTitle, NewVal, e.DataField.FieldName, first)
                                End If
                                lineid = 0
                                Total = 0
                            End If
                        End If
                        ' Accumulates the edited field over the group's rows. A row whose DATATYPE
                        ' is the target adjustment type supplies its PK__RECORD_ID, so that line
                        ' is updated without a lookup.
                        tmpval = Convert.ToDecimal(dr(e.DataField))
                        Total = Total + tmpval
                        prevdr = dr
                        dataType = Convert.ToString(dr("DATATYPE"))
                        If Not dataType Is Nothing Then
                            If dataType = AdjustmentPrefix & toDoTitle Then
                                lineid = Convert.ToInt32(dr("PK__RECORD_ID"))
                            End If
                        End If
                        cnt += 1
                        Dim percent As Decimal = CDec(Math.Abs((cnt / dsrowctr) * 100))
                        UpdateStatus("Allocating data...", Convert.ToInt32(percent))
                    Next
                    ' Flushes the last group, which the loop never closes; after the loop, dr and
                    ' prevdr both hold the final row. When the group total, the current total and
                    ' the calculated value are all zero, the whole new total goes on this line.
                    NewVal = Calculate(Total, CurrentTotal, NewTotalValue)
                    If Total = 0 And CurrentTotal = 0 And NewVal = 0 Then
                        NewVal = NewTotalValue
                    End If
                    If lineid = 0 Then
                        If AllocationAdjustmentNeeded Then
                            lineid = FindAllocationLine(dr)
                        Else
                            lineid = FindAdjustmentLine(dr, toDoTitle)
                        End If
                    End If
                    If lineid <> 0 Then
                        UpdateAdjustmentLine(prevdr, toDoTitle, NewVal, lineid, e.DataField.FieldName, first)
                    Else
                        AddAdjustmentLine(prevdr, toDoTitle, NewVal, e.DataField.FieldName, first)
                    End If
                End If

            Catch ex As Exception
                SetCursor(Cursors.Default)
                NorteVo.Globals.bsMessageBox(ex.Message & "[AllocationsEx]", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
            Finally
                ' Cleanup runs on success, on error and on the None exit alike.
                UpdateStatus("", 0)
                grd.EndUpdate()
                sw.Stop()
                swsum &= "Allocation: " & sw.ElapsedMilliseconds.ToString() & crlf
                ' After line allocation the grid is refreshed and the drill-down source rebuilt,
                ' so recalculation sees the adjustment lines just written. The other methods keep
                ' the source they edited.
                If AllocationMethod = AllocationMethods.LineAllocation Then
                    sw.Reset()
                    sw.Start()
                    System.Windows.Forms.Application.DoEvents()
                    grd.RefreshData()
                    sw.Stop()
                    swsum &= "Post Allocation RefreshData(): " & sw.ElapsedMilliseconds.ToString() & crlf
                    If Not dt Is Nothing Then
                        dt.Dispose()
                        dt = Nothing
                    End If
                    sw.Reset()
                    sw.Start()
                    dt = e.CreateDrillDownDataSource
                    sw.Stop()
                    swsum &= "Post Allocation CreateDrillDownDataSource(): " & sw.ElapsedMilliseconds.ToString() & crlf
                End If
            End Try
        End If
        'recalculate the dependent values of the detail records
        Try
            sw.Reset()
            sw.Start()

            UpdateStatus("Calculating...", 0)
            cnt = 0
            sw.Stop()
            swsum &= "Calcs: Begin Update: " & sw.ElapsedMilliseconds.ToString() & crlf
            sw.Reset()
            sw.Start()
            ' Recalculation runs over every row of the source, which may have been rebuilt. A
            ' single-row cell receives the new total here, because the allocation stage was
            ' skipped.
            For x = 0 To dt.RowCount - 1
                m_Busy = True
                If dt.RowCount = 1 Then
                    dt.Item(x).Item(e.DataField) = NewTotalValue
                End If
                sw.Stop()
                swsum &= "Calcs: Updating Value: " & sw.ElapsedMilliseconds.ToString() & crlf
                sw.Reset()
                sw.Start()
                ' An edit to UNITS re-derives DOLLARS as units × selling price and COST as units ×
                ' cost. Both come from the price list entry for the row's customer, product and
                ' date bucket. A missing CUSTOMERID or PRODUCTID field is looked up as ALL.
                ' Without a fieldDATEBUCKET field, nothing is recalculated.
                If e.DataField.FieldName = "UNITS" Then

                    If Not Me.grd.Fields("CUSTOMERID") Is Nothing Then
                        value1 = CStr(dt.Item(x).Item(Me.grd.Fields("CUSTOMERID")))
                    Else
                        value1 = "ALL"
                    End If
                    If Not Me.grd.Fields("PRODUCTID") Is Nothing Then
                        value2 = CStr(dt.Item(x).Item(Me.grd.Fields("PRODUCTID")))
                    Else
                        value2 = "ALL"
                    End If
                    f1 = Nothing
                    For Each flda In grd.Fields
                        If flda.Name = "fieldDATEBUCKET" Then
                            f1 = flda
                            Exit For
                        End If
                    Next
                    If Not f1 Is Nothing Then
                        sw.Stop()
                        swsum &= "Calcs: Gathering Data: " & sw.ElapsedMilliseconds.ToString() & crlf
                        sw.Reset()
                        sw.Start()
                        date1 = CDate(dt.Item(x).Item(f1))
                        prcls = m_PriceList.GetPrice(value1, value2, date1)
                        If Not prcls Is Nothing Then
                            sw.Stop()
                            swsum &= "Calcs: Price List Lookup: " & sw.ElapsedMilliseconds.ToString() & crlf
                            sw.Reset()
                            sw.Start()
                            ' Zero price or zero cost warnings are raised only for rows with a
                            ' non-zero edited value.
                            If CType(dt.Item(x).Item(e.DataField), Decimal) <> 0 Then
                                If prcls.SellingPrice = 0 Then sbErr.Append("Zero Price for " & value1 & " / " & value2 & ", Dollars has calculated to zero" & crlf)
                                If prcls.Cost = 0 Then sbErr.Append("Zero Cost for " & value1 & " / " & value2 & ", Cost has calculated to zero" & crlf)
                            End If

                            If Not Me.grd.Fields("DOLLARS") Is Nothing Then
                                oldtot = Math.Round(CType(dt.Item(x).Item(Me.grd.Fields("DOLLARS")), Decimal), 2)
                                tmpval = Math.Round(CType(dt.Item(x).Item(e.DataField), Decimal) * prcls.SellingPrice, 2)
                                ' Values are compared rounded to two places, and the unrounded
                                ' product is written only when they differ. Example: 7 units at
                                ' 1.4285 gives 9.9995, which rounds to 10.00, so an existing 10.00
                                ' is kept.
                                If oldtot <> tmpval Then
                                    dt.Item(x).Item(Me.grd.Fields("DOLLARS")) = (CType(dt.Item(x).Item(e.DataField), Decimal) * prcls.SellingPrice)
                                End If
                            End If
                            If Not Me.grd.Fields("COST") Is Nothing Then
                                oldtot = Math.Round(CType(dt.Item(x).Item(Me.grd.Fields("COST")), Decimal), 2)
                                tmpval = Math.Round(CType(dt.Item(x).Item(e.DataField), Decimal) * prcls.Cost, 2)
                                If oldtot <> tmpval Then
                                    dt.Item(x).Item(Me.grd.Fields("COST")) = (CType(dt.Item(x).Item(e.DataField), Decimal) * prcls.Cost)
                                End If
                            End If
                            sw.Stop()
                            swsum &= "Calcs: " & sw.ElapsedMilliseconds.ToString() & crlf
                            sw.Reset()
                            sw.Start()
                        Else
                            sbErr.Append("Missing Price for " & value1 & " / " & value2 & ", Dollars and Cost cannot be calculated" & crlf)
                        End If
                    End If
                End If

                ' An edit to DOLLARS works the other way round: units = dollars / selling price,
                ' kept to four places, and COST then follows from those units.
                If e.DataField.FieldName = "DOLLARS" Then

                    If Not Me.grd.Fields("CUSTOMERID") Is Nothing Then
                        value1 = CStr(dt.Item(x).Item(Me.grd.Fields("CUSTOMERID")))
                    Else
                        value1 = "ALL"
                    End If
                    If Not Me.grd.Fields("PRODUCTID") Is Nothing Then
                        value2 = CStr(dt.Item(x).Item(Me.grd.Fields("PRODUCTID")))
                    Else
                        value2 = "ALL"
                    End If
                    f1 = Nothing
                    For Each flda In grd.Fields
                        If flda.Name = "fieldDATEBUCKET" Then
                            f1 = flda
                            Exit For
                        End If
                    Next
                    If Not f1 Is Nothing Then
                        date1 = CDate(dt.Item(x).Item(f1))
                        prcls = m_PriceList.GetPrice(value1, value2, date1)
                        If Not prcls Is Nothing Then
                            If CType(dt.Item(x).Item(e.DataField), Decimal) <> 0 Then
                                If prcls.SellingPrice = 0 Then sbErr.Append("Zero Price for " & value1 & " / " & value2 & ", Units has calculated to zero" & crlf)
                                If prcls.Cost = 0 Then sbErr.Append("Zero Cost for " & value1 & " / " & value2 & ", Cost has calculated to zero" & crlf)
                            End If
                            If prcls.SellingPrice <> 0 Then
                                oldtot = Math.Round(CType(dt.Item(x).Item(Me.grd.Fields("UNITS")), Decimal), 2)
                                ' Example: 100 dollars at a price of 3 gives 33.3333 units,
                                ' compared at two places as 33.33. Existing units of 33.33 are
                                ' therefore not overwritten, while COST below still uses 33.3333.
                                NewUnits = Math.Round(CType(dt.Item(x).Item(e.DataField), Decimal) / prcls.SellingPrice, 4)
                                NewTotal = Math.Round(NewUnits, 2)
                                If NewTotal <> oldtot Then
                                    dt.Item(x).Item(Me.grd.Fields("UNITS")) = NewUnits
                                End If
                            Else
                                ' With a zero price the units cannot be derived, so COST is
                                ' recalculated from the row's existing UNITS value.
                                NewUnits = CType(dt.Item(x).Item(Me.grd.Fields("UNITS")), Decimal)
                            End If
                            If Not Me.grd.Fields("COST") Is Nothing Then
                                oldtot = Math.Round(CType(dt.Item(x).Item(Me.grd.Fields("COST")), Decimal), 2)
                                tmpval = Math.Round(NewUnits * prcls.Cost, 2)
                                If oldtot <> tmpval Then
                                    dt.Item(x).Item(Me.grd.Fields("COST")) = (NewUnits * prcls.Cost)
                                End If
                            End If
                        Else
                            sbErr.Append("Missing Price for " & value1 & " / " & value2 & ", Units and Cost cannot be calculated" & crlf)
                        End If
                    End If
                End If


                cnt += 1
                Dim percent As Decimal = CDec(Math.Abs((cnt / dsrowctr) * 100))


                UpdateStatus("Calculating...", Convert.ToInt32(percent))


            Next x

            ' Only a non-blank warning list replaces m_LastErrorText. A run with no warnings
            ' leaves any earlier text in place.
            errtxt = sbErr.ToString
            If errtxt.Trim <> "" Then
                m_LastErrorText = errtxt
            End If

        Catch ex As Exception
            SetCursor(Cursors.Default)
            UpdateStatus("", 0)
            NorteVo.Globals.bsMessageBox(ex.Message & "[ReCalcEx]", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
        Finally
            ' Clearing m_Busy lets riic_Enter evaluate the editor again on the next focus.
            m_Busy = False
            SetCursor(Cursors.Default)
            UpdateStatus("", 0)
            sbErr.Length = 0
            sbErr = Nothing
            prcls = Nothing
            If Not dt Is Nothing Then
                dt.Dispose()
                dt = Nothing
            End If
            sw.Stop()
            swsum &= "Calcs: Post Cleanup: " & sw.ElapsedMilliseconds.ToString() & crlf
        End Try

        SetCursor(Cursors.Default)
        m_Busy = False

    End Sub

End Class
