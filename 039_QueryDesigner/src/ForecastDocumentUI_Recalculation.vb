' Provides the forecast form's recalculation and adjustment actions: context-menu handlers, a full
' recalculation, per-row price recalculation, re-forecasting and popups for model logs and events.
' Menu handlers take the drill-down data source stored in the clicked item's Tag and pass it to
' AdjustValuesBy. The row recalculation functions look up a price through m_PriceList by customer,
' product and date bucket, and derive DOLLARS, COST or UNITS from it. They return any warning text
' instead of throwing. Actions that change data set Def.IsDirty, and ReForecastData also raises
' m_Busy while it runs, so later save and reload logic can see that state.
Imports System.Text
Imports DevExpress.XtraPivotGrid
Imports BrasaZa.DatabaseClasses
Imports DevExpress.XtraBars
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors.Repository
Imports NorteVo
Imports Microsoft.VisualBasic
Imports System.Reflection.MethodBase
Imports System.threading

Partial Public Class ForecastDocumentUI
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Event Handlers"

    ''' <summary>
    ''' Reads the PivotDrillDownDataSource from the menu item's Tag and asks AdjustValuesBy for a
    ''' percentage adjustment. The source is disposed in Finally whether or not the adjustment
    ''' succeeds, so after a click the Tag refers to a disposed object.
    ''' </summary>
    Private Sub AdjustByPercentage_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The click handler on the context menu

        Dim dm As DevExpress.Utils.Menu.DXMenuItem = Nothing
        Dim dsDetail As PivotDrillDownDataSource = Nothing

        Try
            ' CType throws if the sender is not a DXMenuItem. The Catch below turns that into a
            ' message box instead of letting it propagate from the event.
            dm = CType(sender, DevExpress.Utils.Menu.DXMenuItem)
            If Not dm Is Nothing Then
                If Not dm.Tag Is Nothing Then
                    dsDetail = CType(dm.Tag, PivotDrillDownDataSource)
                    If Not dsDetail Is Nothing Then
                        AdjustValuesBy(dsDetail, AdjustByTypes.Percent)
                    End If
                End If
            End If

        Catch ex As Exception
            ' Errors from the cast or from AdjustValuesBy are shown to the user and not rethrown.
            bsMessageBox(ex.Message, MsgBoxStyle.OkOnly, bsMsgBox.MsgBoxStyle.Error, "Error")
        Finally
            If Not dsDetail Is Nothing Then
                dsDetail.Dispose()
                dsDetail = Nothing
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the percentage handler, but AdjustValuesBy is asked for a fixed value
    ''' adjustment. The Tag's data source is disposed afterwards.
    ''' </summary>
    Private Sub AdjustByValue_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The click handler on the context menu

        Dim dm As DevExpress.Utils.Menu.DXMenuItem = Nothing
        Dim dsDetail As PivotDrillDownDataSource = Nothing

        Try
            dm = CType(sender, DevExpress.Utils.Menu.DXMenuItem)
            If Not dm Is Nothing Then
                If Not dm.Tag Is Nothing Then
                    dsDetail = CType(dm.Tag, PivotDrillDownDataSource)
                    If Not dsDetail Is Nothing Then
                        AdjustValuesBy(dsDetail, AdjustByTypes.Value)
                    End If
                End If
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, MsgBoxStyle.OkOnly, bsMsgBox.MsgBoxStyle.Error, "Error")
        Finally
            If Not dsDetail Is Nothing Then
                dsDetail.Dispose()
                dsDetail = Nothing
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Opens the comments dialog modally for the whole document, keyed by the generator's Sequence
    ''' with the "_Document" suffix and the current cell attributes.
    ''' </summary>
    Public Sub ShowForecastComments()
        Dim fcm As CommentsForum = Nothing

        Try
            fcm = New CommentsForum(m_CellAttr, fgen.Sequence, "_Document")
            fcm.ShowDialog()

        Catch ex As Exception
            bsMessageBox(ex.Message, MsgBoxStyle.OkOnly, bsMsgBox.MsgBoxStyle.Error, "Error")
        Finally
            fcm = Nothing
            ' Lets pending window messages, such as repaints of the area the dialog covered, run
            ' before control returns.
            Windows.Forms.Application.DoEvents()

        End Try


    End Sub

#End Region 'Event Handlers

#Region "Methods"

    ''' <summary>
    ''' Recalculates Dollars and Margin for every row after the user confirms. Grid painting is
    ''' suspended during the scan, and the grid data is refreshed at the end even if the scan
    ''' throws.
    ''' </summary>
    Public Sub Recalculate()

        Dim msg As String
        Dim rv As bsMsgBox.ReturnValues
        Dim nl As String = vbNewLine

        msg = ""
        msg = "This function will re-calculate the Dollars and Margin data based on the current price list selection" & nl & _
            nl & "Continue?"

        rv = bsMessageBox(msg, bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Information, "Re-calculate")

        ' Only an explicit No cancels. Any other return value goes on to the recalculation.
        If rv = bsMsgBox.ReturnValues.No Then
            Windows.Forms.Application.DoEvents()
            Exit Sub
        End If

        Try
            SetCursor(Cursors.WaitCursor)
            System.Windows.Forms.Application.DoEvents()

            ' BeginUpdate is matched by the EndUpdate in Finally, so the grid resumes drawing even
            ' when ScanRowsLogic fails.
            grd.BeginUpdate()

            ' The document is flagged dirty before the scan, so a scan that throws part way
            ' through still leaves the document marked for saving.
            Def.IsDirty = True
            ScanRowsLogic(True, False, False, True)

        Catch ex As Exception
            SetCursor(Cursors.Default)
            bsMessageBox(ex.Message, MsgBoxStyle.OkOnly, bsMsgBox.MsgBoxStyle.Error, "Error")
        Finally
            SetCursor(Cursors.Default)
            grd.EndUpdate()
            grd.RefreshData()
            System.Windows.Forms.Application.DoEvents()

        End Try

    End Sub

    ''' <summary>
    ''' Returns the amount to add to a cell so that it takes its proportional share of a new total.
    ''' Example: with CellValue 25, CurrentTotal 100 and NewTotalValue 200, the share is 0.25 and
    ''' the new value is 50, so 25 is returned. When either the cell or the current total is zero or
    ''' negative, the share is 0, the new value is 0, and the result is -CellValue, which drives
    ''' that cell to zero.
    ''' </summary>
    Private Function Calculate(ByVal CellValue As Decimal, ByVal CurrentTotal As Decimal, ByVal NewTotalValue As Decimal) As Decimal

        Dim NewCellValue As Decimal
        Dim pcntOfTotal As Decimal


        'determine percent of total for cell
        If CurrentTotal > 0 And CellValue > 0 Then
            pcntOfTotal = CellValue / CurrentTotal
        Else
            pcntOfTotal = 0
        End If


        ' Both the new value and the returned difference are rounded to four decimal places.
        NewCellValue = Math.Round((NewTotalValue * pcntOfTotal), 4)

        Return Math.Round(NewCellValue - CellValue, 4)

    End Function

    ''' <summary>
    ''' Recomputes a drill-down row's DOLLARS and COST from its UNITS and the price list. Warnings
    ''' for a zero or missing price are gathered, each ending with a newline, and an empty string
    ''' means nothing to report. When the grid has no field named fieldDATEBUCKET, no price is
    ''' looked up and the row is left unchanged.
    ''' </summary>
    Private Function RecalcRowBasedOnUnits(ByRef dsr As DevExpress.XtraPivotGrid.PivotDrillDownDataRow) As String

        Dim cust As String = ""
        Dim prd As String = ""
        Dim bldate As Date
        Dim pc As PriceClass
        Dim bdPivotGridField As PivotGridField = Nothing
        Dim f As PivotGridField = Nothing
        Dim nl As String = vbNewLine
        Dim sb As StringBuilder = New StringBuilder()

        ' Any exception message is added to the messages gathered so far and returned to the caller.
        Try
            ' First check to see if the fields are visible
            If Not Me.grd.Fields("CUSTOMERID") Is Nothing Then
                ' Customer and product are read only when the grid has those fields, and otherwise
                ' default to "ALL". A DBNull value here makes CStr throw, which ends up in the
                ' returned text.
                cust = CStr(dsr.Item(Me.grd.Fields("CUSTOMERID")))
            Else
                cust = "ALL"
            End If

            If Not Me.grd.Fields("PRODUCTID") Is Nothing Then
                prd = CStr(dsr.Item(Me.grd.Fields("PRODUCTID")))
            Else
                prd = "ALL"
            End If

            bdPivotGridField = Nothing

            ' Unlike the other fields, the date bucket is located by the field's Name property
            ' rather than by the Fields indexer.
            For Each f In Me.grd.Fields
                If f.Name = "fieldDATEBUCKET" Then
                    bdPivotGridField = f
                    Exit For
                End If
            Next

            If Not bdPivotGridField Is Nothing Then
                bldate = CDate(dsr.Item(bdPivotGridField))
                pc = m_PriceList.GetPrice(cust, prd, bldate)
                If Not pc Is Nothing Then
                    ' Zero-price and zero-cost warnings are raised only for rows that have units.
                    ' Rows with zero units are still written below, without a warning.
                    If CDec(dsr.Item("UNITS")) <> 0 Then
                        If pc.SellingPrice = 0 Then
                            sb.Append("Zero Price for ")
                            sb.Append(cust)
                            sb.Append(" / ")
                            sb.Append(prd)
                            sb.Append(", Dollars has calculated to zero")
                            sb.Append(nl)
                        End If

                        If pc.Cost = 0 Then
                            sb.Append("Zero Cost for ")
                            sb.Append(cust)
                            sb.Append(" / ")
                            sb.Append(prd)
                            sb.Append(", Cost has calculated to zero")
                            sb.Append(nl)
                        End If
                    End If

                    If Not Me.grd.Fields("DOLLARS") Is Nothing Then
                        ' The products are written even after a warning, so a zero selling price
                        ' sets DOLLARS to zero.
                        dsr.Item("DOLLARS") = dsr.Item("UNITS") * pc.SellingPrice
                    End If

                    If Not Me.grd.Fields("COST") Is Nothing Then
                        dsr.Item("COST") = dsr.Item("UNITS") * pc.Cost
                    End If


                Else
                    ' With no price found, DOLLARS and COST keep their existing values.
                    sb.Append("Missing Price for ")
                    sb.Append(cust)
                    sb.Append(" / ")
                    sb.Append(prd)
                    sb.Append(", Dollars and Cost cannot be calculated")
                    sb.Append(nl)

                End If

            End If

        Catch ex As Exception
            sb.Append(ex.Message)
            sb.Append(nl)
        End Try

        Return sb.ToString

    End Function

    ''' <summary>
    ''' DataTable counterpart of the drill-down version. Column presence is checked on m_DataTable,
    ''' while the DOLLARS and COST writes are gated on the grid's fields. A DBNull customer or
    ''' product leaves the value empty rather than "ALL". A DBNull date bucket leaves bldate at the
    ''' default Date value, which is then used in the price lookup.
    ''' </summary>
    Private Function RecalcRowBasedOnUnits(ByRef dr As DataRow) As String

        Dim cust As String = ""
        Dim prd As String = ""
        Dim bldate As Date
        Dim pc As PriceClass
        Dim nl As String = vbNewLine
        Dim sb As StringBuilder = New StringBuilder()
        Dim units As Decimal = 0
        Dim HasCostColumn As Boolean = False
        Dim HasCustomerColumn As Boolean = False
        Dim HasProductColumn As Boolean = False
        Dim HasDollarsColumn As Boolean = False

        ' Any exception message is added to the messages gathered so far, and the
        ' row may be partly updated.
        Try

            If Not Me.m_DataTable.Columns("COST") Is Nothing Then
                HasCostColumn = True
            End If
            If Not Me.m_DataTable.Columns("DOLLARS") Is Nothing Then
                HasDollarsColumn = True
            End If

            If Not m_DataTable.Columns("CUSTOMERID") Is Nothing Then
                HasCustomerColumn = True
            End If
            If Not m_DataTable.Columns("PRODUCTID") Is Nothing Then
                HasProductColumn = True
            End If

            If HasCustomerColumn = True Then
                If Not IsDBNull(dr.Item("CUSTOMERID")) Then
                    cust = CStr(dr.Item("CUSTOMERID"))
                End If
            Else
                cust = "ALL"
            End If

            If HasProductColumn = True Then
                If Not IsDBNull(dr.Item("PRODUCTID")) Then
                    prd = CStr(dr.Item("PRODUCTID"))
                End If
            Else
                prd = "ALL"
            End If

            If Not IsDBNull(dr.Item("DATEBUCKET")) Then
                bldate = CDate(dr.Item("DATEBUCKET"))
            End If

            ' Adjust the other measures to compensate for the change in the units
            pc = m_PriceList.GetPrice(cust, prd, bldate)
            If Not pc Is Nothing Then
                ' A DBNull UNITS value counts as zero here, so no warnings are produced for that
                ' row.
                If Not IsDBNull(dr.Item("UNITS")) Then
                    units = CDec(dr.Item("UNITS"))
                End If

                If units <> 0 Then
                    If pc.SellingPrice = 0 Then
                        sb.Append("Zero Price for ")
                        sb.Append(cust)
                        sb.Append(" / ")
                        sb.Append(prd)
                        sb.Append(", Dollars has calculated to zero")
                        sb.Append(nl)
                    End If

                    If pc.Cost = 0 Then
                        sb.Append("Zero Cost for ")
                        sb.Append(cust)
                        sb.Append(" / ")
                        sb.Append(prd)
                        sb.Append(", Cost has calculated to zero")
                        sb.Append(nl)
                    End If

                End If

                If Not Me.grd.Fields("DOLLARS") Is Nothing Then
                    dr.Item("DOLLARS") = dr.Item("UNITS") * pc.SellingPrice
                End If

                If Not Me.grd.Fields("COST") Is Nothing Then
                    dr.Item("COST") = dr.Item("UNITS") * pc.Cost
                End If
            Else
                ' The row is left unchanged when no price exists for the customer, product and
                ' date.
                sb.Append("Missing Price for ")
                sb.Append(cust)
                sb.Append(" / ")
                sb.Append(prd)
                sb.Append(", Dollars and Cost cannot be calculated")
                sb.Append(nl)
            End If

        Catch ex As Exception
            sb.Append(ex.Message)
            sb.Append(nl)
        End Try

        Return sb.ToString

    End Function


    ''' <summary>
    ''' Inverse of the units recalculation: UNITS is derived from DOLLARS, and then COST is derived
    ''' from the new UNITS. Example: DOLLARS 1000 at a selling price of 12.5 gives UNITS 80, and at
    ''' a cost of 6.25, COST is 500.
    ''' </summary>
    Private Function RecalcRowBasedOnDollars(ByRef dr As DataRow) As String

        Dim cust As String = ""
        Dim prd As String = ""
        Dim bldate As Date
        Dim pc As PriceClass
        Dim nl As String = vbNewLine
        Dim sb As StringBuilder = New StringBuilder()
        Dim units As Decimal = 0D
        Dim dollars As Decimal = 0D
        Dim HasCostColumn As Boolean = False
        Dim HasCustomerColumn As Boolean = False
        Dim HasProductColumn As Boolean = False
        Dim HasDollarsColumn As Boolean = False

        ' Any exception message is added to the messages gathered so far, and UNITS may be
        ' written without COST.
        Try

            If Not Me.m_DataTable.Columns("COST") Is Nothing Then
                HasCostColumn = True
            End If
            If Not Me.m_DataTable.Columns("DOLLARS") Is Nothing Then
                HasDollarsColumn = True
            End If

            If Not m_DataTable.Columns("CUSTOMERID") Is Nothing Then
                HasCustomerColumn = True
            End If
            If Not m_DataTable.Columns("PRODUCTID") Is Nothing Then
                HasProductColumn = True
            End If

            If HasCustomerColumn = True Then
                If Not IsDBNull(dr.Item("CUSTOMERID")) Then
                    cust = CStr(dr.Item("CUSTOMERID"))
                End If
            Else
                cust = "ALL"
            End If

            If HasProductColumn = True Then
                If Not IsDBNull(dr.Item("PRODUCTID")) Then
                    prd = CStr(dr.Item("PRODUCTID"))
                End If
            Else
                prd = "ALL"
            End If

            If Not IsDBNull(dr.Item("DATEBUCKET")) Then
                bldate = CDate(dr.Item("DATEBUCKET"))
            End If

            ' Adjust the other measures to compensate for the change in the Dollars
            pc = m_PriceList.GetPrice(cust, prd, bldate)
            If Not pc Is Nothing Then
                If Not IsDBNull(dr.Item("DOLLARS")) Then
                    dollars = CDec(dr.Item("DOLLARS"))
                End If

                If dollars <> 0D Then
                    If pc.SellingPrice = 0 Then
                        sb.Append("Zero Price for ")
                        sb.Append(cust)
                        sb.Append(" / ")
                        sb.Append(prd)
                        sb.Append(", Units has calculated to zero")
                        sb.Append(nl)
                    End If

                    If pc.Cost = 0 Then
                        sb.Append("Zero Cost for ")
                        sb.Append(cust)
                        sb.Append(" / ")
                        sb.Append(prd)
                        sb.Append(", Cost has calculated to zero")
                        sb.Append(nl)
                    End If

                End If

                ' A zero selling price skips the division and leaves UNITS unchanged. The local
                ' units value then stays 0, so COST below is written as zero.
                If pc.SellingPrice <> 0D Then

                    ' Calculate the new Units Amount now
                    units = Math.Round(dollars / pc.SellingPrice, 4)
                    dr.Item("UNITS") = units

                End If

                ' COST uses the locally computed units rather than rereading the column, so it is
                ' consistent with the value just written.
                If Not Me.grd.Fields("COST") Is Nothing Then
                    dr.Item("COST") = units * pc.Cost
                End If

            Else
                ' No column is changed when the price lookup returns nothing.
                sb.Append("Missing Price for ")
                sb.Append(cust)
                sb.Append(" / ")
                sb.Append(prd)
                sb.Append(", Dollars and Cost cannot be calculated")
                sb.Append(nl)
            End If

        Catch ex As Exception
            sb.Append(ex.Message)
            sb.Append(nl)
        End Try

        Return sb.ToString

    End Function

    ''' <summary>
    ''' Regenerates the forecast from a date the user picks, after pending changes are dealt with.
    ''' The chosen start is checked against the latest loaded sales history, and the user may move
    ''' it forward or cancel. Afterwards the data is reloaded.
    ''' </summary>
    Public Sub ReForecastData(ByVal WHEREClause As String)

        Dim frm As ReforecastFromDialog
        Dim dateTo As Date
        Dim message1 As String = ""
        Dim startdte As Date
        Dim dtelasthist As Date
        Dim enddte As Date
        Dim message As String = ""
        Dim rv As bsMsgBox.ReturnValues

        Try

            ' Yes saves first, Cancel aborts, and No continues without saving.
            If IsSaveNecessary() Then
                message = "You must save your pending changes before performing this function" & mNL & mNL & "Save changes?"
                rv = bsMessageBox(message, MsgBoxStyle.YesNoCancel, bsMsgBox.MsgBoxStyle.Information, "Save?")
                If rv = bsMsgBox.ReturnValues.Yes Then
                    SaveData()
                End If

                ' Exit if the cancel button is clicked
                If rv = bsMsgBox.ReturnValues.Cancel Then
                    Exit Sub
                End If
            End If

            SetCursor(Cursors.WaitCursor)
            UpdateStatus("Preparing to re-forecast...", 10)

            frm = New ReforecastFromDialog(Def, WHEREClause)
            ' Date.MinValue means no earlier regeneration date was recorded, so the dialog
            ' defaults to the group date for today.
            If Def.LastReGenerationDate <> Date.MinValue Then
                frm.FromDate = Def.LastReGenerationDate
            Else
                frm.FromDate = fgen.GetCorrespondingGroupDate(Now.Date)
            End If
            frm.ShowDialog()

            If frm.Status Then
                Def.IsDirty = True
                ' Indicate that processing will take place on the forecast
                m_Busy = True

                ' LastReGenerationDate is recorded and the document flagged dirty before the
                ' history check. Declining the suggested date below therefore leaves both changes
                ' in place.
                startdte = frm.FromDate

                Def.LastReGenerationDate = startdte
                dateTo = fgen.GetCorrespondingGroupDate(startdte)

                ' Determine whether it is below the threshold

                enddte = fgen.GetCorrespondingGroupDate(dateTo.AddDays(-1))

                ' Look at the last date
                dtelasthist = fgen.GetLatestHistoryDate(WHEREClause)

                ' Check this against the beginning of the generation
                If dtelasthist < enddte Then
                    ' Throw a message
                    message = ""

                    message = message & "You only have Actual Sales History loaded through: " & Format(dtelasthist, m_ConnObject.DefaultDateFormat) & " for this selection." & mNL & mNL
                    message = message & "Actual Sales History is necessary to calculate the data." & mNL & mNL

                    ' The suggested start is the group date after the last history date, and it
                    ' replaces dateTo only if the user accepts.
                    startdte = fgen.GetNextGroupDate(dtelasthist)
                    message = message & "Would you like to generate the forecast from: " & Format(startdte, m_ConnObject.DefaultDateFormat) & " instead?" & mNL
                    rv = bsMessageBox(message, bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Error, "Validation")
                    If rv = bsMsgBox.ReturnValues.Yes Then
                        dateTo = startdte
                    Else
                        ' Exiting here still runs Finally, which clears m_Busy, resets the cursor
                        ' and clears the status line.
                        Exit Sub
                    End If

                End If

                ' Regeneration is limited by the same WHERE clause used for the history check, and
                ' the grid data is reloaded afterwards so it shows the new values.
                fgen.GenerateForecast(Nothing, ForecastGlobals.RunTypes.ReGenerate, WHEREClause, dateTo)
                ReloadData(True, False)

            End If

        Catch ex As Exception
            ' m_Busy is cleared both here and in Finally, so it never stays set after an error.
            m_Busy = False
            SetCursor(Cursors.Default)
            bsMessageBox(ex.Message, MsgBoxStyle.OkOnly, bsMsgBox.MsgBoxStyle.Error, "Error")
        Finally
            ' Indicate end of processing
            m_Busy = False
            SetCursor(Cursors.Default)
            UpdateStatus("", 0)
        End Try

    End Sub

    ''' <summary>
    ''' Shows model log text for every distinct lowest-level group under the clicked cell, and
    ''' optionally opens model management for those groups. If the management dialog reports
    ''' changes, the document is marked dirty.
    ''' </summary>
    Private Sub ShowForecastInfoPopup(ByRef ds As DevExpress.XtraPivotGrid.PivotDrillDownDataSource)

        Dim key As String = ""
        Dim name As String = ""
        Dim ht As Hashtable
        Dim i As Integer = 0
        Dim fip As ForecastInfoPopup
        Dim mli As ModelLogInfo
        Dim mlic As ModelLogInfoCollection = New ModelLogInfoCollection()
        Dim info As String = ""
        Dim mfs As ForecastModelSelectionRw = Nothing

        Dim versseq As String = ""

        ' Show the screen with all the model information at the current grid point
        Try

            If Not ds Is Nothing Then

                ' The Hashtable keeps one log per key, so rows that share a group fetch their log
                ' only once. Enumerating the Hashtable gives no guaranteed order, so the logs and
                ' the collection follow hash order, not row order.
                ht = New Hashtable()

                For i = 0 To ds.RowCount - 1
                    ' name is cleared before each call, so every row starts with an empty name.
                    name = ""
                    key = BuildGridGroupKeyLowestLevel(ds.Item(i), name)

                    If ht.Item(key) Is Nothing Then
                        info = Me.fgen.GetModelLog(key)

                        ' Build additional information to display to the user
                        info = "Model Log" & mNL & name & mNL & mNL & _
                                info & mNL & mNL

                        mli = New ModelLogInfo(key, name, info)
                        ht.Add(key, mli)
                    End If

                Next i

                info = ""

                For Each mli In ht.Values
                    info = info & mli.ModelLog
                    mlic.Add(mli)
                Next

                fip = New ForecastInfoPopup(m_SkinDarkColor, info)
                fip.StartPosition = FormStartPosition.CenterScreen
                fip.ShowDialog()

                If fip.ManageModelClicked = True Then
                    ' Rebuild the model table to make sure
                    ' it has the correct information
                    fgen.RebuildModelsTable(False)

                    Windows.Forms.Application.DoEvents()

                    mfs = New ForecastModelSelectionRw()
                    mfs.Initialize(Me.Def, m_ConnObject, mlic)
                    mfs.StartPosition = FormStartPosition.CenterScreen
                    mfs.ShowDialog()

                    If mfs.IsDirty Then
                        Me.Def.IsDirty = True
                    End If

                End If

            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, MsgBoxStyle.OkOnly, bsMsgBox.MsgBoxStyle.Error, "Error")
        Finally
            ' Only the model selection dialog is cleaned up here. It is created only when Manage
            ' Model was clicked.
            If Not mfs Is Nothing Then
                mfs.Cleanup()
                mfs = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Opens the event manager for the clicked grid cell over a fixed six-year window. After the
    ''' drill-down rows receive any missing events, the manager dialog is sized relative to the
    ''' primary screen.
    ''' </summary>
    Private Sub ManageEvents(ByRef ea As PivotGridMenuEventArgs)
        Dim wculook As String = ""
        Dim dsDetail As PivotDrillDownDataSource = Nothing
        Dim mssg As String = ""
        Dim fm As ForecastManageEvents = Nothing
        Dim startdte As Date
        Dim enddte As Date
        Dim w As Integer
        Dim h As Integer

        Try

            If Not ea Is Nothing Then

                wculook = BuildGridGroupWHERE(ea)

                ' For a current year Y, the window runs from January 1 of Y-3 through December 31
                ' of Y+2.
                startdte = New Date(Now.Year - 3, 1, 1)
                enddte = New Date(Now.Year + 2, 12, 31)

                ' Create a datasource for the cell
                dsDetail = ea.HitInfo.ValueInfo.CreateDrillDownDataSource

                ' Add the missing events
                fgen.AddMissingEventRows(dsDetail, startdte, enddte, wculook)

                w = Screen.PrimaryScreen.Bounds.Width
                h = Screen.PrimaryScreen.Bounds.Height

                ' Add the event forum for the document
                fm = New ForecastManageEvents(fgen, wculook, startdte, enddte)
                ' The dialog covers 80% of the screen width and 60% of its height, is centered
                ' horizontally, and sits a quarter of the leftover height from the top. On a
                ' 1920x1080 screen that gives 1536x648 at left 192 and top 108.
                fm.Width = w * 0.8
                fm.Height = h * 0.6
                fm.Left = (w - fm.Width) / 2
                fm.Top = (h - fm.Height) / 4
                fm.ShowDialog()

                If fm.IsDirty Then
                    Def.IsDirty = True
                End If

            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, MsgBoxStyle.OkOnly, bsMsgBox.MsgBoxStyle.Error, "Error")
        Finally
            ' The drill-down source created for the cell is disposed whether the dialog succeeded
            ' or failed.
            If Not dsDetail Is Nothing Then
                dsDetail.Dispose()
                dsDetail = Nothing
            End If

        End Try

    End Sub

#End Region 'Methods

End Class
