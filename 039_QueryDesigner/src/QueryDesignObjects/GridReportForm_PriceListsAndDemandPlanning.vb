Imports ELDENIA.ForecastingEngine
Imports ELDENIA.PriceListEngine
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports ELDENIA.BlueSkyCalendarEngine
Imports QueryDesigner.Documents
Imports System.XML
Imports Infragistics
Imports Infragistics.Win.UltraWinGrid
Imports Aspose.Cells

Namespace QueryDesignObjects
Partial Public Class GridReportForm
   Inherits DevExpress.XtraEditors.XtraForm


#Region " Price List logic "

   ''' <summary>
   ''' Loads the price list combo and preloads prices for PriceListId while m_IsLoadPriceList
   ''' suppresses the selection handler. The Finally block clears the flag even if loading fails, so
   ''' user picks are handled again afterwards.
   ''' </summary>
   Public Sub FillPriceList(ByVal PriceListId As String)
      Dim PriceListNames As ArrayList
      Dim PriceListName As String = ""

      Try
         ' Setting the flag below prevents the price list name from
         ' being reset in the forecast definition in the 
         ' repPriceLists_SelectedIndexChanged() event.
         m_IsLoadPriceList = True

         ' Get a handle onto the price list functions in the price list DLL
         m_PriceListFunctions = New PriceListFunctions(m_ForecastDbConnectionObject)
         m_PriceListFunctions.Connect()

         ' Convert null price list to "None"
         If PriceListId Is Nothing Then
            ' A null id becomes "None" so the Trim calls below have a value.
            PriceListId = "None"
         End If

         ' Preload the item prices table into memory for the current price list
         If Not (PriceListId.Trim = "") And Not (PriceListId.Trim.ToUpper = "NONE") Then
            ' Prices are loaded only for a real list; blank or "None" in any case, after trimming,
            ' loads nothing.
            m_PriceListFunctions.LoadLookupTable(PriceListId)
         End If

         ' Get the unique list of price list names
         PriceListNames = m_PriceListFunctions.GetUniquePriceListNames()

         ' When no names come back, the combo keeps its earlier items and selection.
         If Not (PriceListNames Is Nothing) Then
            ' Clear out the items in the price list combo box
            ' and add a 'None' option
            repPriceLists.Items.Clear()
            ' "None" is always the first entry, matching the value a null id maps to.
            repPriceLists.Items.Add("None")
            For Each PriceListName In PriceListNames
               repPriceLists.Items.Add(PriceListName)
            Next

            If PriceListId.Trim = "" Then
               cboPriceLists.EditValue = "None"
            Else
               ' The id is shown as it is, whether or not it is among the names loaded.
               cboPriceLists.EditValue = PriceListId
            End If
         End If

      Catch ex As Exception
         NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
      Finally
         ' Re-enable the repPriceLists_SelectedIndexChanged() events.
         m_IsLoadPriceList = False
      End Try
   End Sub

   ''' <summary>
   ''' Stores the user's price list choice in the forecast definition and preloads its prices,
   ''' building a new PriceListFunctions when there is none or its connection is down.
   ''' </summary>
   Private Sub repPriceLists_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles repPriceLists.SelectedIndexChanged
      Dim PriceListId As String

      ' If we are programatically loading the list up
      ' then we will not want to fire this event off
      If m_IsLoadPriceList = True Then
         Return
      End If

      If (m_PriceListFunctions Is Nothing) Then
         ' Get a handle onto the price list functions in the price list DLL
         m_PriceListFunctions = New PriceListFunctions(m_ForecastDbConnectionObject)
         m_PriceListFunctions.Connect()
      End If

      ' If conncection has broken, then reconnect
      If m_PriceListFunctions.IsConnected = False Then
         m_PriceListFunctions = Nothing
         m_PriceListFunctions = New PriceListFunctions(m_ForecastDbConnectionObject)
         m_PriceListFunctions.Connect()
      End If

      ' Set the price list to use based on the newly selected list
      PriceListId = CType(sender, DevExpress.XtraEditors.ComboBoxEdit).Text
      ' Only a null text becomes "None"; blank text is stored as it is but still loads no prices.
      If PriceListId Is Nothing Then
         PriceListId = "None"
      End If
      ' The definition is updated before the lookup table loads, so it holds the new choice even
      ' if loading fails.
      m_ForecastDefinition.PriceList = PriceListId

      ' Preload the item prices table into memory for the current price list
      If Not (PriceListId.Trim = "") And Not (PriceListId.Trim.ToUpper = "NONE") Then
         m_PriceListFunctions.LoadLookupTable(PriceListId)
      End If
   End Sub

#End Region

#Region " ShowForecastIn Option Functionality "

   ''' <summary>
   ''' Sets the measure combo without triggering a forecast reload; the Finally block clears the
   ''' flag even if setting the value fails.
   ''' </summary>
   Public Sub SetForecastMeasureEditValue(ByVal ShowIn As String)
      Try
         ' Setting the flag below prevents the forecast from
         ' being reloaded in the 
         ' repShowForecastIn_SelectedIndexChanged() event.
         m_IsLoadForecastMeasure = True

         ' Set the value that appears in the cboShowForecast combo box
         Me.cboShowForecastIn.EditValue = ShowIn

      Catch ex As Exception
      Finally
         ' Re-enable the repShowForecastIn_SelectedIndexChanged() events.
         m_IsLoadForecastMeasure = False
      End Try
   End Sub

   ''' <summary>
   ''' Records the chosen measure and asks the owner to reload the forecast. A null or blank choice
   ''' falls back to "Units".
   ''' </summary>
   Private Sub repShowForecastIn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles repShowForecastIn.SelectedIndexChanged
      Dim ShowForecastIn As String

      ' If we are programatically loading the option
      ' then we will not want to fire this event off
      If m_IsLoadForecastMeasure = True Then
         Return
      End If

      ' Set the measure to show the forecast in based on the newly selected option
      ShowForecastIn = CType(sender, DevExpress.XtraEditors.ComboBoxEdit).Text
      If ShowForecastIn Is Nothing Then
         ShowForecastIn = "Units"
      End If
      If ShowForecastIn.Trim = "" Then
         ShowForecastIn = "Units"
      End If
      ' LastMeasureSelected is set before the event is raised, so handlers see the new measure.
      ' PreviousMeasureSelected is not changed here.
      m_ForecastDefinition.LastMeasureSelected = ShowForecastIn

      ' Raise an event that tells the control of the cboShowForecast
      ' combo box to reload the forecast
      RaiseEvent ReloadForecast(Me, ShowForecastIn, m_ForecastDefinition.PreviousMeasureSelected)

   End Sub

#End Region

#Region "Demand Planning Grid Functions"

   ''' <summary>
   ''' AddHandler adds one more handler on every call, so this must run once per view or each event
   ''' will be handled more than once. Any exception ends the setup silently, leaving the remaining
   ''' handlers unattached.
   ''' </summary>
   Public Sub SetupDemandPlanningGridEventHandlers()

      Try
         If Not GridView1 Is Nothing Then
            AddHandler GridView1.ColumnWidthChanged, AddressOf GridView1_ColumnWidthChanged
            AddHandler GridView1.MasterRowExpanded, AddressOf GridView1_MasterRowExpanded
            AddHandler GridView1.RowCellClick, AddressOf GridView1_RowCellClick
            AddHandler GridView1.CellValueChanged, AddressOf GridView1_CellValueChanged
            AddHandler GridView1.ShownEditor, AddressOf GridView1_ShownEditor
            AddHandler GridView1.LeftCoordChanged, AddressOf GridView1_LeftCoordChanged
            AddHandler GridView1.CustomDrawGroupRow, AddressOf GridView1_CustomDrawGroupRow
            AddHandler GridView1.ShowGridMenu, AddressOf GridView1_ShowGridMenu

            ' Set up click event handlers to handle the edit buttons in the expanded info fields.
            If GridView1.VisibleColumns.Count > 0 Then
               If Not (GridView1.VisibleColumns(0) Is Nothing) Then
                  If GridView1.VisibleColumns(0).FieldName = "INFO" Then
                     ' The info button handler is attached only when the first visible column is
                     ' INFO, and the cast relies on its editor being a button edit.
                     AddHandler CType(GridView1.VisibleColumns(0).ColumnEdit, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).ButtonPressed, AddressOf InfoButtonClick
                  End If
               End If
            End If
         End If

         ' Set up column width changed event handler
         If Not m_HistoryDetailView Is Nothing Then
            AddHandler m_HistoryDetailView.ColumnWidthChanged, AddressOf HistoryDetailView_ColumnWidthChanged
         End If

         If Not m_ufDetailView Is Nothing Then
            AddHandler m_ufDetailView.ColumnWidthChanged, AddressOf UpperForecastDetailView_ColumnWidthChanged
         End If

         If Not m_lfDetailView Is Nothing Then
            AddHandler m_lfDetailView.ColumnWidthChanged, AddressOf LowerForecastDetailView_ColumnWidthChanged
         End If
      Catch ex As Exception

      End Try
   End Sub

   Private Sub GridView1_ShowGridMenu(ByVal sender As Object, ByVal e As GridMenuEventArgs)
      Dim SummaryMenu As DevExpress.XtraGrid.Menu.GridViewColumnMenu
      Dim FooterMenu As DevExpress.XtraGrid.Menu.GridViewFooterMenu
      Dim menuItem As DevExpress.Utils.Menu.DXMenuItem

      Dim i As Integer

      ' Handling the right mouse click menu at the column footers
      If (e.MenuType = DevExpress.XtraGrid.Views.Grid.GridMenuType.Summary) Then

         FooterMenu = CType(e.Menu, DevExpress.XtraGrid.Menu.GridViewFooterMenu)
         menuItem = New DevExpress.Utils.Menu.DXMenuItem("Allocate based on New Total", New System.EventHandler(AddressOf AllocateToNewTotalValueAtSummary))
         ' The column travels in Tag so the click handlers know which column's footer was used.
         menuItem.Tag = e.HitInfo.Column


         ' The check is on the caption, not the field name. Year, info and captionless columns get
         ' no footer menu at all, because e.Allow is cleared.
         If Not (e.HitInfo.Column.Caption.ToUpper = "YEAR") And Not (e.HitInfo.Column.Caption.ToUpper = "INFO") And Not (e.HitInfo.Column.Caption.Trim = "") Then

            ' Setting the allocate to new total, adjust by percentage, and
            ' adjust by value option in the menuItemarray.
            FooterMenu.Items.Insert(0, menuItem)

            ' Setting the allocate to new total, adjust by percentage, and
            ' adjust by value option in the menuItemarray.
            menuItem = New DevExpress.Utils.Menu.DXMenuItem("Adjust by Percentage", New System.EventHandler(AddressOf AdjustByPercentAtSummary))
            menuItem.Tag = e.HitInfo.Column

            FooterMenu.Items.Insert(1, menuItem)

            ' Setting the allocate to new total, adjust by percentage, and
            ' adjust by value option in the menuItemarray.
            menuItem = New DevExpress.Utils.Menu.DXMenuItem("Adjust by Value", New System.EventHandler(AddressOf AdjustByValueAtSummary))
            menuItem.Tag = e.HitInfo.Column

            FooterMenu.Items.Insert(2, menuItem)

            ' Hides the options other than the first 
            ' three items on the list
            If FooterMenu.Items.Count > 2 Then
               ' Items from index 3 on are the grid's own footer entries; hiding them leaves only
               ' the three adjustment items.
               For i = 3 To FooterMenu.Items.Count - 1
                  FooterMenu.Items.Item(i).Visible = False
               Next
            End If
         Else
            e.Allow = False
         End If
      End If

      If (e.MenuType = DevExpress.XtraGrid.Views.Grid.GridMenuType.Group) Then
         SummaryMenu = CType(e.Menu, DevExpress.XtraGrid.Menu.GridViewColumnMenu)
         ' The state of the first column stands for the whole set of group columns when choosing
         ' between freeze and un-freeze.
         If GridView1.Columns(0).Fixed = DevExpress.XtraGrid.Columns.FixedStyle.None Then
            menuItem = New DevExpress.Utils.Menu.DXMenuItem("Freeze Group Columns", New System.EventHandler(AddressOf FreezeUnFreezeColumns))
            ' The Tag string tells FreezeUnFreezeColumns which way to go; a missing Tag is treated
            ' as "Freeze".
            menuItem.Tag = "Freeze"
         Else
            menuItem = New DevExpress.Utils.Menu.DXMenuItem("Un-freeze Group Columns", New System.EventHandler(AddressOf FreezeUnFreezeColumns))
            menuItem.Tag = "Unfreeze"
         End If

         SummaryMenu.Items.Insert(0, menuItem)
      End If

   End Sub

   ''' <summary>
   ''' Applies freeze or un-freeze to INFO, every group field of the forecast definition and
   ''' ForecastYear, skipping any the grid does not have. Both directions make these columns
   ''' read-only and non-editable and give them the white to skin color gradient.
   ''' </summary>
   Private Sub FreezeUnFreezeColumns(ByVal sender As Object, ByVal e As System.EventArgs)
      Dim menuItem As DevExpress.Utils.Menu.DXMenuItem
      Dim field As String
      Dim lstFields As ArrayList
      Dim lstReversedFields As ArrayList
      Dim iCtr As Integer

      ' Setting up the two array lists
      menuItem = CType(sender, DevExpress.Utils.Menu.DXMenuItem)
      lstFields = New ArrayList()
      lstReversedFields = New ArrayList()

      iCtr = 0

      Try
         If menuItem.Tag Is Nothing Then
            menuItem.Tag = "Freeze"
         End If

         ' Add the info column if you are freezing / unfreezing 
         ' all the group columns
         lstFields.Add("INFO")
         For Each field In m_ForecastDefinition.GroupFields
            lstFields.Add(field)
         Next
         lstFields.Add("ForecastYear")

         ' If we are unfreezing a group of column
         ' the we need to reverse the order of the fields list
         ' before we process it
         If menuItem.Tag = "Unfreeze" Then
            ' Un-freezing walks the list from ForecastYear back to INFO.
            For iCtr = lstFields.Count - 1 To 0 Step -1
               lstReversedFields.Add(lstFields(iCtr))
            Next

            lstFields.Clear()

            For Each field In lstReversedFields
               lstFields.Add(field)
            Next
         End If

         ' Set the state of the appropriate columns and rows 
         ' based on the freeze / unfreeze option selected
         For Each field In lstFields
            If Not GridView1.Columns(field) Is Nothing Then
               GridView1.Columns(field).OptionsColumn.ReadOnly = True
               GridView1.Columns(field).OptionsColumn.AllowEdit = False
               GridView1.Columns(field).AppearanceCell.BackColor = Color.White
               GridView1.Columns(field).AppearanceCell.BackColor2 = SkinColor
               GridView1.Columns(field).AppearanceCell.GradientMode = Drawing2D.LinearGradientMode.Vertical

               If menuItem.Tag Is Nothing Then
                  menuItem.Tag = "Freeze"
               End If

               If Not (field.ToUpper = "INFO") Then
                  If menuItem.Tag = "Freeze" Then
                     GridView1.Columns(field).Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left
                  Else
                     GridView1.Columns(field).Fixed = DevExpress.XtraGrid.Columns.FixedStyle.None
                  End If
               Else
                  ' INFO stays fixed to the left whichever option was picked.
                  GridView1.Columns(field).Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left
               End If
            End If
         Next

      Catch ex As Exception

      End Try

   End Sub

   ''' <summary>
   ''' Adjusts every row in the view for the column the footer menu was opened on, by the value
   ''' typed into GetForecastValueForm. Nothing happens if the column footer text does not clean up
   ''' to a number or the dialog is cancelled. An exception from any row ends the whole adjustment
   ''' with a message, and rows already written by UpdateDataSetCell stay changed.
   ''' </summary>
   Private Sub AdjustByValueAtSummary(ByVal sender As Object, ByVal e As System.EventArgs)

      Dim menuItem As DevExpress.Utils.Menu.DXMenuItem
      Dim NewTotal As Decimal
      Dim NewRowValue As Decimal
      Dim savedValue As Decimal
      Dim currentRowValue As Decimal
      Dim Form As GetForecastValueForm = Nothing
      Dim calculation As AllocationValue
      Dim sqlStr As String
      Dim col As DevExpress.XtraGrid.Columns.GridColumn

      Dim pk(0) As DataColumn
      Dim forecastDetailRecordId As Integer
      Dim row As Integer

      menuItem = CType(sender, DevExpress.Utils.Menu.DXMenuItem)
      col = CType(menuItem.Tag, DevExpress.XtraGrid.Columns.GridColumn)

      savedValue = 0
      sqlStr = ""
      Dim input As String = ""
      NewRowValue = 0
      row = 0
      calculation = New AllocationValue
      currentRowValue = 0.0

      Try
         If Not (col Is Nothing) Then

            input = col.SummaryText

            ' Clean up formatted text
            ' to allow proper conversion
            ' to number for addition to new value.
            input = CleanUpFormattedNumber(input)

            If IsNumeric(input) Then
               NewTotal = CType(input, Decimal)

               sqlStr = GridView1.FilterPanelText
               If sqlStr Is Nothing Then
                  sqlStr = ""
               End If
               If sqlStr.Trim = "" Then
                  sqlStr = "All Rows" & vbCrLf
               Else
                  sqlStr = sqlStr & vbCrLf
               End If
               sqlStr = sqlStr & "Column: " & col.Caption

               ' The dialog opens at 0 and shows the filter text, or "All Rows", plus the column
               ' caption, so the user sees which rows the adjustment will touch.
               Form = New GetForecastValueForm(0, "Adjust by Value", "Enter the +/- Value adjustment:", sqlStr, True)
               Form.ShowDialog()

               If Form.Status = True Then
                  If Form.SpreadOption = GetForecastValueForm.SpreadOptions.Allocation Then

                     ' Take the newly entered forecast value and set its value 
                     ' to the NewVal setting
                     pk(0) = m_Report.DatasetResultsDS.Tables("FORECAST").Columns("RECORD_ID")
                     ' The FORECAST table is keyed on RECORD_ID in each spread branch before its
                     ' first UpdateDataSetCell call, whichever option was chosen.
                     m_Report.DatasetResultsDS.Tables("FORECAST").PrimaryKey = pk

                     For row = 0 To col.View.DataRowCount - 1

                        ' Save off the forecast detail record id so that
                        ' the value that is no longer valid can be updated
                        ' in the database.
                        If Not IsDBNull(col.View.GetRowCellValue(row, "RECORD_ID")) Then
                           forecastDetailRecordId = CInt(col.View.GetRowCellValue(row, "RECORD_ID"))
                        Else
                           forecastDetailRecordId = -1
                        End If

                        ' Only update the record if it is a valid
                        ' forecast detail record.
                        If forecastDetailRecordId <> -1 Then

                           ' Get the value in the cell before the edit was made
                           ' to the savedValue variable so that it can be used
                           ' later in the calculation
                           If Not IsDBNull(col.View.GetRowCellValue(row, col)) Then
                              savedValue = CDec(col.View.GetRowCellValue(row, col))
                           Else
                              savedValue = CDec(0.0)
                           End If

                           ' The footer total is the old total and the total plus the entered
                           ' value is the new one, so +50 on a 200 total calls Calculate(cell
                           ' value, 200, 250) for each row; how the change is shared out is left
                           ' to AllocationValue.
                           calculation.Calculate(savedValue, NewTotal, NewTotal + Form.NewValue)

                           UpdateDataSetCell(calculation.NewValue, forecastDetailRecordId, col.FieldName, "FORECAST")

                        End If ' forecastDetailRecordId <> -1 
                     Next row

                     ' Refresh the values on the various rows
                     ' for all the columns on the row that have just 
                     ' changed.
                     col.View.RefreshData()

                  End If ' Spread Option Allocation

                  If Form.SpreadOption = GetForecastValueForm.SpreadOptions.Evenly Then

                     If col.View.DataRowCount > 0 Then

                        ' Take the newly entered forecast value and set its value 
                        ' to the NewVal setting
                        pk(0) = m_Report.DatasetResultsDS.Tables("FORECAST").Columns("RECORD_ID")
                        m_Report.DatasetResultsDS.Tables("FORECAST").PrimaryKey = pk
                        ' The entered value is split over the view's rows, so +90 across 3 rows
                        ' adds 30 to each; the DataRowCount > 0 check above keeps this from dividing
                        ' by zero.
                        NewRowValue = Form.NewValue / col.View.DataRowCount

                        For row = 0 To col.View.DataRowCount - 1

                           ' Save off the forecast detail record id so that
                           ' the value that is no longer valid can be updated
                           ' in the database.
                           If IsDBNull(col.View.GetRowCellValue(row, "RECORD_ID")) Then Continue For
                           forecastDetailRecordId = CInt(col.View.GetRowCellValue(row, "RECORD_ID"))

                           ' Get the value in the cell before the edit was made
                           ' to the savedValue variable so that it can be used
                           ' later in the calculation
                           If Not IsDBNull(col.View.GetRowCellValue(row, col)) Then
                              currentRowValue = CDec(col.View.GetRowCellValue(row, col))
                           Else
                              ' An empty cell counts as zero, so it still receives its share.
                              currentRowValue = CDec(0.0)
                           End If

                           currentRowValue += NewRowValue
                           UpdateDataSetCell(currentRowValue, forecastDetailRecordId, col.FieldName, "FORECAST")

                        Next row

                        ' Refresh the values on the various rows
                        ' for all the columns on the row that have just 
                        ' changed.
                        col.View.RefreshData()

                     End If ' Grid View Row Count > 0
                  End If ' Spread Option Evenly

                  If Form.SpreadOption = GetForecastValueForm.SpreadOptions.EvenlyToNonZero Then

                     If col.View.DataRowCount > 0 Then

                        ' Take the newly entered forecast value and set its value 
                        ' to the NewVal setting
                        pk(0) = m_Report.DatasetResultsDS.Tables("FORECAST").Columns("RECORD_ID")
                        m_Report.DatasetResultsDS.Tables("FORECAST").PrimaryKey = pk
                        ' Each row gets the same per-row share as Evenly, but only rows whose
                        ' current value is above zero take it; zero and negative rows are left
                        ' unchanged.
                        NewRowValue = Form.NewValue / col.View.DataRowCount

                        For row = 0 To col.View.DataRowCount - 1

                           ' Save off the forecast detail record id so that
                           ' the value that is no longer valid can be updated
                           ' in the database.
                           If IsDBNull(col.View.GetRowCellValue(row, "RECORD_ID")) Then Continue For
                           forecastDetailRecordId = CInt(col.View.GetRowCellValue(row, "RECORD_ID"))

                           ' Get the value in the cell before the edit was made
                           ' to the savedValue variable so that it can be used
                           ' later in the calculation
                           If Not IsDBNull(col.View.GetRowCellValue(row, col)) Then
                              currentRowValue = CDec(col.View.GetRowCellValue(row, col))
                           Else
                              currentRowValue = CDec(0.0)
                           End If

                           If currentRowValue > 0 Then
                              currentRowValue += NewRowValue
                              UpdateDataSetCell(currentRowValue, forecastDetailRecordId, col.FieldName, "FORECAST")
                           End If

                        Next row

                        ' Refresh the values on the various rows
                        ' for all the columns on the row that have just 
                        ' changed.
                        col.View.RefreshData()

                     End If ' Grid View Row Count > 0
                  End If ' Spread Option Evenly to Non Zeros

                  If Form.SpreadOption = GetForecastValueForm.SpreadOptions.Addition Then

                     If col.View.DataRowCount > 0 Then

                        ' Take the newly entered forecast value and set its value 
                        ' to the NewVal setting
                        pk(0) = m_Report.DatasetResultsDS.Tables("FORECAST").Columns("RECORD_ID")
                        m_Report.DatasetResultsDS.Tables("FORECAST").PrimaryKey = pk
                        ' Unlike Evenly, each row gets the whole entered value, so +10 over 4 rows
                        ' raises the column total by 40.
                        NewRowValue = Form.NewValue

                        For row = 0 To col.View.DataRowCount - 1
                           ' Save off the forecast detail record id so that
                           ' the value that is no longer valid can be updated
                           ' in the database.
                           If IsDBNull(col.View.GetRowCellValue(row, "RECORD_ID")) Then Continue For
                           forecastDetailRecordId = CInt(col.View.GetRowCellValue(row, "RECORD_ID"))

                           ' Get the value in the cell before the edit was made
                           ' to the savedValue variable so that it can be used
                           ' later in the calculation
                           If Not IsDBNull(col.View.GetRowCellValue(row, col)) Then
                              currentRowValue = CDec(col.View.GetRowCellValue(row, col))
                           Else
                              currentRowValue = CDec(0.0)
                           End If

                           currentRowValue += NewRowValue
                           UpdateDataSetCell(currentRowValue, forecastDetailRecordId, col.FieldName, "FORECAST")

                        Next row

                        ' Refresh the values on the various rows
                        ' for all the columns on the row that have just 
                        ' changed.
                        col.View.RefreshData()
                     End If ' Grid View Row Count > 0
                  End If ' Spread Option Addition

                  If Form.SpreadOption = GetForecastValueForm.SpreadOptions.AdditionToNonZero Then

                     If col.View.DataRowCount > 0 Then

                        ' Take the newly entered forecast value and set its value 
                        ' to the NewVal setting
                        pk(0) = m_Report.DatasetResultsDS.Tables("FORECAST").Columns("RECORD_ID")
                        m_Report.DatasetResultsDS.Tables("FORECAST").PrimaryKey = pk
                        ' Each row above zero gets the whole entered value; zero and negative rows
                        ' are left unchanged.
                        NewRowValue = Form.NewValue

                        For row = 0 To col.View.DataRowCount - 1
                           ' Save off the forecast detail record id so that
                           ' the value that is no longer valid can be updated
                           ' in the database.
                           If IsDBNull(col.View.GetRowCellValue(row, "RECORD_ID")) Then Continue For
                           forecastDetailRecordId = CInt(col.View.GetRowCellValue(row, "RECORD_ID"))

                           ' Get the value in the cell before the edit was made
                           ' to the savedValue variable so that it can be used
                           ' later in the calculation
                           If Not IsDBNull(col.View.GetRowCellValue(row, col)) Then
                              currentRowValue = CDec(col.View.GetRowCellValue(row, col))
                           Else
                              currentRowValue = CDec(0.0)
                           End If

                           If currentRowValue > 0 Then
                              currentRowValue += NewRowValue
                              UpdateDataSetCell(currentRowValue, forecastDetailRecordId, col.FieldName, "FORECAST")
                           End If

                        Next row

                        ' Refresh the values on the various rows
                        ' for all the columns on the row that have just 
                        ' changed.
                        col.View.RefreshData()
                     End If ' Grid View Row Count > 0
                  End If ' Spread Option Addition to Non Zeros
               End If ' Form.Status
            End If ' IsNumeric(input)
         End If ' col Is Nothing

      Catch ex As Exception
         NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
      Finally
         If Not (Form Is Nothing) Then Form.Dispose()
      End Try

   End Sub
#End Region


End Class
End Namespace
