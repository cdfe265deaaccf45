' Builds and configures the forecast pivot grid grd over m_DataTable. InitPivotGridLayout does all
' its work between BeginUpdate and EndUpdate. When the first view in Def.Views is not valid, it
' creates fields from Def.GroupFields and from known column names, adds the margin fields and
' saves the full layout into that view. On every path it then loads the default view, upper-cases
' field names, and applies behaviour, appearance and one shared numeric editor.
' AddDateHierarchyFields turns the date bucket column into Year, Month and date fields.
' UpperCaseViewFields normalizes FieldName so the later lookups by uppercase names match.
Option Explicit On

Imports BrasaZa
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Customization
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports RSI.ControlUtilities.CyroVia

Partial Public Class ForecastDocumentUI
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Has two paths. When the stored view is invalid and data exists, fields are built here and
    ''' saved as the default view. Otherwise only the stored view is loaded. Both paths end with the
    ''' same option, appearance and editor setup, and then a check that the USERNAME and
    ''' DATEMODIFIED fields exist.
    ''' </summary>
    Private Sub InitPivotGridLayout()
        Dim status As String = ""
        Dim tmpField As PivotGridField

        ' One editor instance is shared by the DOLLARS and UNITS fields. It is assigned to fields
        ' before its formats and handlers are set further down, and because the fields hold this
        ' same object, those later settings still reach them.
        Dim tmpRepositoryItemTextEdit As New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
        Dim tempStr As String = ""
        Dim tempHeader As String = ""
        ' Declared outside the Try so Finally can close it. It stays Nothing when the rebuild path
        ' is skipped.
        Dim layoutStream As IO.MemoryStream = Nothing
        Try
            UpdateStatus("Loading data...", 60)
            ' BeginUpdate pairs with EndUpdate in Finally, so an exception anywhere in the Try
            ' still ends the update.
            grd.BeginUpdate()
            grd.DataSource = m_DataTable


            grd.Fields.Clear()
            ' When a layout is restored, fields present in the grid but absent from that layout
            ' are kept.
            grd.OptionsLayout.Columns.AddNewColumns = True

            ' These flags make the saved layout carry options, appearance and data settings, not
            ' just field positions.
            grd.OptionsLayout.StoreAllOptions = True
            grd.OptionsLayout.StoreAppearance = True
            grd.OptionsLayout.StoreDataSettings = True
            grd.OptionsLayout.StoreVisualOptions = True

            ' Guarantees that Def.Views(0) exists before it is read below.
            If Def.Views.Count = 0 Then
                Def.Views.Add(New Documents.BlueSkyOlapReportView(DefaultViewName))
                Def.Views(0).cChartLegendAlignmentHorizontal = "RightOutside"
            End If

            'If content for this view is invalid it may mean we just upgraded to a new version of the layout
            If Not Def.Views(0).IsViewValid AndAlso m_DataTable IsNot Nothing Then

                ' An invalid view with a table that has no columns gets no fields, but the empty
                ' layout is still saved below.
                If m_DataTable.Columns.Count > 0 Then

                    ' Each group field becomes a row field, in the order of Def.GroupFields, using
                    ' the matching column. For example, with a group entry "CustNo" and
                    ' Def.CustomerIdField "custno", the entry becomes "CUSTOMERID" and matches
                    ' that column, while the caption stays "CustNo". Entries with no matching
                    ' column add nothing.
                    For Each tmpGroupStr As String In Def.GroupFields
                        tempStr = tmpGroupStr
                        tempHeader = tempStr
                        tempStr = tempStr.ToUpper
                        If tempStr = Def.CustomerIdField.ToUpper Then
                            tempStr = "CUSTOMERID"
                        End If
                        If tempStr = Def.ProductIdField.ToUpper Then
                            tempStr = "PRODUCTID"
                        End If

                        For Each tmpCol As DataColumn In m_DataTable.Columns
                            If tempStr = tmpCol.ColumnName.ToUpper Then
                                ' FieldName and Name are both uppercase, and Name uses the "field"
                                ' prefix. Later code finds fields by these exact strings.
                                tmpField = grd.Fields.Add(tmpCol.ColumnName.ToUpper, PivotArea.RowArea)
                                tmpField.Name = "field" & tmpCol.ColumnName.ToUpper
                                tmpField.SortOrder = PivotSortOrder.Ascending
                                tmpField.SortMode = PivotSortMode.Value
                                tmpField.Caption = tempHeader
                                Exit For
                            End If
                        Next
                    Next


                    ' Columns named in a Case get fixed areas, formats and captions. Any other
                    ' column gets no field.
                    For Each tmpCol As DataColumn In m_DataTable.Columns
                        If tmpCol Is Nothing Then Continue For
                        Select Case tmpCol.ColumnName.ToUpper

                            Case "DATATYPE"
                                tmpField = grd.Fields.Add(tmpCol.ColumnName.ToUpper, PivotArea.RowArea)
                                tmpField.Name = "field" & tmpCol.ColumnName.ToUpper
                                tmpField.SortOrder = PivotSortOrder.Descending
                                tmpField.SortMode = PivotSortMode.Value
                                tmpField.Caption = "Data Type"
                                ' Replaces any filter values with the three data type names from
                                ' fgen.
                                tmpField.FilterValues.Clear()
                                tmpField.FilterValues.Add(fgen.HistoryName)
                                tmpField.FilterValues.Add(fgen.OptimisticName)
                                tmpField.FilterValues.Add(fgen.PessimisticName)

                            Case "USERNAME"
                                tmpField = grd.Fields.Add(tmpCol.ColumnName.ToUpper, PivotArea.FilterArea)
                                tmpField.Name = "field" & tmpCol.ColumnName.ToUpper
                                tmpField.Caption = "User"

                            Case "DATEMODIFIED"
                                tmpField = grd.Fields.Add(tmpCol.ColumnName.ToUpper, PivotArea.FilterArea)
                                tmpField.Name = "field" & tmpCol.ColumnName.ToUpper
                                tmpField.CellFormat.FormatType = FormatType.DateTime
                                tmpField.CellFormat.FormatString = "MM/dd/yyyy"
                                tmpField.ValueFormat.FormatType = FormatType.DateTime
                                tmpField.ValueFormat.FormatString = "MM/dd/yyyy"
                                tmpField.Caption = "Date Modified"

                            Case "DATATYPE"
                                tmpField = grd.Fields.Add(tmpCol.ColumnName.ToUpper, PivotArea.FilterArea)
                                tmpField.Name = "field" & tmpCol.ColumnName.ToUpper
                                tmpField.Caption = "User"


                            Case "DATEBUCKET"
                                ' Adds several fields over the same column, one per date level,
                                ' instead of a single field.
                                AddDateHierarchyFields(Def.GroupedIntoType, tmpCol.ColumnName.ToUpper)


                            Case "DOLLARS"
                                ' DOLLARS goes to the filter area but is editable through the
                                ' shared text editor. Its cell format prefixes a dollar sign.
                                tmpField = grd.Fields.Add(tmpCol.ColumnName.ToUpper, PivotArea.FilterArea)
                                tmpField.Name = "field" & tmpCol.ColumnName.ToUpper
                                tmpField.CellFormat.FormatType = FormatType.Numeric
                                tmpField.CellFormat.FormatString = "$ ###,###,##0"
                                tmpField.Options.AllowEdit = True
                                tmpField.FieldEdit = tmpRepositoryItemTextEdit
                                tmpField.Caption = "Dollars"

                            Case "COST"
                                tmpField = grd.Fields.Add(tmpCol.ColumnName.ToUpper, PivotArea.FilterArea)
                                tmpField.Name = "field" & tmpCol.ColumnName.ToUpper
                                tmpField.CellFormat.FormatType = FormatType.Numeric
                                tmpField.CellFormat.FormatString = "###,###,##0"
                                tmpField.Options.AllowEdit = False
                                tmpField.Caption = "Cost"

                            Case "UNITS"
                                ' UNITS is the only column placed in the data area here, so it is
                                ' what the cells show by default.
                                tmpField = grd.Fields.Add(tmpCol.ColumnName.ToUpper, PivotArea.DataArea)
                                tmpField.Name = "field" & tmpCol.ColumnName.ToUpper
                                tmpField.CellFormat.FormatType = FormatType.Numeric
                                tmpField.CellFormat.FormatString = "###,###,##0"
                                tmpField.Options.AllowEdit = True
                                tmpField.FieldEdit = tmpRepositoryItemTextEdit
                                tmpField.Caption = "Units"
                        End Select
                    Next


                    'Add Margin Percentage Field
                    tmpField = grd.Fields.Add
                    ' Unbound decimal field, averaged per cell, and read-only. It is placed in the
                    ' filter area.
                    tmpField.Area = PivotArea.FilterArea
                    tmpField.Name = "fieldMarginPerc"
                    tmpField.CellFormat.FormatType = FormatType.Numeric
                    tmpField.CellFormat.FormatString = "###,###,##0.0%"
                    tmpField.Options.AllowEdit = False
                    tmpField.Caption = "Margin %"
                    tmpField.UnboundFieldName = "ufieldMarginPerc"
                    tmpField.UnboundType = UnboundColumnType.Decimal
                    tmpField.SummaryType = PivotSummaryType.Average

                    'Add Margin Dollars Field
                    tmpField = grd.Fields.Add
                    ' Unbound decimal field summed per cell. For example, a row with Dollars 1200
                    ' and Cost 900 yields 300, and two such rows in one cell show 600.
                    tmpField.Area = PivotArea.FilterArea
                    tmpField.Name = "fieldMarginDollars"
                    tmpField.CellFormat.FormatType = FormatType.Numeric
                    tmpField.CellFormat.FormatString = "###,###,##0"
                    tmpField.Options.AllowEdit = False
                    tmpField.Caption = "Margin $"
                    tmpField.UnboundFieldName = "ufieldMarginDollars"
                    tmpField.UnboundType = UnboundColumnType.Decimal
                    tmpField.SummaryType = PivotSummaryType.Sum

                    tmpField.UnboundExpression = "[Dollars] - [Cost]"

                End If

                'Save view
                layoutStream = New IO.MemoryStream
                ' Saves the full layout, including the field list just built.
                grd.SaveLayoutToStream(layoutStream, OptionsLayoutBase.FullLayout)
                layoutStream.Flush()
                ' The stream position is at its end after saving. Rewinding lets UpdateViewStream
                ' read the layout from the first byte.
                layoutStream.Seek(0, IO.SeekOrigin.Begin)
                Def.Views.UpdateViewStream(DefaultViewName, layoutStream)

                ' Chart settings are written to the view after its stream is updated, on the
                ' rebuild path only.
                If Def.Views IsNot Nothing AndAlso Def.Views(0) IsNot Nothing Then
                    'Lets set the chart options the way an OLAP reporter would want it
                    Def.Views(0).cChartLineMarker = "None"
                    Def.Views(0).cChartShowLabels = False
                    Def.Views(0).cChartShowLabelBorders = False
                End If

            End If

            ' Runs on both paths. On the rebuild path, the view under DefaultViewName holds the
            ' layout just stored above.
            LoadView(DefaultViewName)

            ' Must run before the uppercase lookups of DOLLARS, UNITS and CUSTOMERID below, so
            ' fields restored with other casing still match.
            UpperCaseViewFields()

            ' With UseDblClickToActivateCell set, the editor opens on a mouse down in a focused
            ' cell. Otherwise it opens on a click.
            If Def.UseDblClickToActivateCell Then
                grd.OptionsBehavior.EditorShowMode = EditorShowMode.MouseDownFocused
            Else
                grd.OptionsBehavior.EditorShowMode = EditorShowMode.Click
            End If


            grd.OptionsBehavior.CopyToClipboardWithFieldValues = True


            grd.OptionsCustomization.AllowEdit = True

            grd.OptionsCustomization.AllowHideFields = AllowHideFieldsType.Always
            grd.OptionsCustomization.CustomizationFormStyle = CustomizationFormStyle.Excel2007
            ' Changes made in the customization form apply only when the user confirms them, not
            ' on each drag.
            grd.OptionsCustomization.DeferredUpdates = True
            grd.OptionsFilterPopup.AllowFilterTypeChanging = False

            grd.Appearance.GrandTotalCell.BackColor = m_SkinDarkColor
            grd.Appearance.GrandTotalCell.BackColor2 = Color.White
            grd.Appearance.GrandTotalCell.GradientMode = Drawing2D.LinearGradientMode.Vertical
            grd.Appearance.GrandTotalCell.Options.UseForeColor = True
            grd.Appearance.GrandTotalCell.ForeColor = Color.Black
            ' The font is rebuilt from the current grand-total font in bold.
            grd.Appearance.GrandTotalCell.Font = New System.Drawing.Font(grd.Appearance.GrandTotalCell.Font, FontStyle.Bold)

            grd.Appearance.TotalCell.BackColor = m_SkinDarkColor
            grd.Appearance.TotalCell.BackColor2 = Color.White
            grd.Appearance.TotalCell.GradientMode = Drawing2D.LinearGradientMode.Vertical
            grd.Appearance.TotalCell.Options.UseForeColor = True
            grd.Appearance.TotalCell.ForeColor = Color.Black
            ' Built from the grand-total font, which is already bold by now, so both total rows
            ' share one face.
            grd.Appearance.TotalCell.Font = New System.Drawing.Font(grd.Appearance.GrandTotalCell.Font, FontStyle.Bold)


            tmpRepositoryItemTextEdit.DisplayFormat.FormatType = FormatType.Numeric
            ' Shows values with thousands separators, but edits them as plain digits without
            ' separators.
            tmpRepositoryItemTextEdit.DisplayFormat.FormatString = "###,###,##0"
            tmpRepositoryItemTextEdit.EditFormat.FormatType = FormatType.Numeric
            tmpRepositoryItemTextEdit.EditFormat.FormatString = "#########0"
            tmpRepositoryItemTextEdit.AppearanceFocused.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
            tmpRepositoryItemTextEdit.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
            tmpRepositoryItemTextEdit.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            ' Both EditorGotFocus and riic_Enter are attached to Enter, so both run each time the
            ' editor gets focus.
            AddHandler tmpRepositoryItemTextEdit.Enter, AddressOf EditorGotFocus
            AddHandler tmpRepositoryItemTextEdit.KeyUp, AddressOf EditorKeyUp

            AddHandler tmpRepositoryItemTextEdit.BeforeShowMenu, AddressOf riic_BeforeShowMenu
            AddHandler tmpRepositoryItemTextEdit.Validating, AddressOf riic_Validating
            AddHandler tmpRepositoryItemTextEdit.Enter, AddressOf riic_Enter
            AddHandler tmpRepositoryItemTextEdit.DoubleClick, AddressOf riic_DoubleClick


            ' Re-attaches the editor after LoadView, so the edit settings hold for a restored view
            ' as well as a rebuilt one. A missing field is skipped.
            If grd.Fields("DOLLARS") IsNot Nothing Then
                grd.Fields("DOLLARS").Options.AllowEdit = True
                grd.Fields("DOLLARS").FieldEdit = tmpRepositoryItemTextEdit
            End If

            If grd.Fields("UNITS") IsNot Nothing Then
                grd.Fields("UNITS").Options.AllowEdit = True
                grd.Fields("UNITS").FieldEdit = tmpRepositoryItemTextEdit
            End If


            ' If no field is named fieldDATEBUCKET, m_DateBucketFieldIndex keeps whatever value it
            ' had before.
            For Each tmpField In grd.Fields
                If tmpField.Name = "fieldDATEBUCKET" Then m_DateBucketFieldIndex = tmpField.Index
            Next

            Dim tmpBln As Boolean = False
            Dim tmpBln2 As Boolean = False

            ' The check is by Name, not by FieldName. A restored field bound to USERNAME under
            ' another Name would not count, and a second field would be added.
            For Each tmpField In grd.Fields
                If tmpField.Name = "fieldUSERNAME" Then tmpBln = True
                If tmpField.Name = "fieldDATEMODIFIED" Then tmpBln2 = True
            Next

            ' Ensures a User filter field exists even when the loaded view predates it.
            If tmpBln = False Then
                tmpField = grd.Fields.Add("USERNAME", PivotArea.FilterArea)
                tmpField.Name = "fieldUSERNAME"
                tmpField.Caption = "User"
            End If

            If tmpBln2 = False Then
                tmpField = grd.Fields.Add("DATEMODIFIED", PivotArea.FilterArea)
                tmpField.Name = "fieldDATEMODIFIED"
                tmpField.CellFormat.FormatType = FormatType.DateTime
                tmpField.CellFormat.FormatString = "MM/dd/yyyy"
                tmpField.ValueFormat.FormatType = FormatType.DateTime
                tmpField.ValueFormat.FormatString = "MM/dd/yyyy"
                tmpField.Caption = "Date Modified"
            End If

        Catch ex As Exception
            ' Errors only produce a message. Finally still ends the update, so the grid is usable
            ' with whatever fields were created.
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
        Finally
            ' A null value is turned into an empty string so ToUpper cannot fail. An empty value
            ' then counts as "not ALL".
            If Def.LastCustomerSelected Is Nothing Then Def.LastCustomerSelected = ""
            If Def.LastCustomerSelected.ToUpper <> "ALL" Then

                ' Unless the last selection was ALL in any casing, all filter values on the
                ' customer field are removed.
                If grd.Fields("CUSTOMERID") IsNot Nothing Then grd.Fields("CUSTOMERID").FilterValues.Clear()
            End If

            grd.EndUpdate()
            UpdateStatus("", 0)

            If layoutStream IsNot Nothing Then
                layoutStream.Close()
                layoutStream.Dispose()
            End If
            ' The stream is released on both paths. The saved view keeps its own copy through
            ' UpdateViewStream.
            layoutStream = Nothing

            Try
                ' Runs after EndUpdate, so the restored expand and collapse state applies to the
                ' final field set. Any failure, such as a missing view or an unreadable stream, is
                ' ignored so the grid still opens.
                grd.LoadCollapsedStateFromStream(Def.Views(0).ViewCollapsedStateMemoryStream)
            Catch ex2 As Exception
                'do nothing
            End Try

        End Try

    End Sub

    ''' <summary>
    ''' Chooses the hierarchy from Def.GroupedIntoType, not from the Grouping argument, so passing a
    ''' different value changes nothing. Only the daily, weekly, monthly and quarterly types add
    ''' fields. Any other type leaves the column with no field, and then m_DateBucketFieldIndex is
    ''' not set. Every added field is bound to ColumnName and differs only in its grouping interval
    ''' and format.
    ''' </summary>
    Private Sub AddDateHierarchyFields(ByVal Grouping As ForecastDefinition.GroupedIntoTypes, ByVal ColumnName As String)
        Dim tmpField As PivotGridField


        Select Case Def.GroupedIntoType

            Case ForecastDefinition.GroupedIntoTypes.DailyBuckets, ForecastDefinition.GroupedIntoTypes.WeeklyBuckets
                'Create DateBucket hierarchy going to Year, Month, Day
                tmpField = grd.Fields.Add(ColumnName, PivotArea.RowArea)
                ' For ColumnName "DATEBUCKET", the names come out as fieldDATEBUCKETYear,
                ' fieldDATEBUCKETMonth and fieldDATEBUCKET. The last one is the name the caller
                ' looks for to set m_DateBucketFieldIndex.
                tmpField.Name = "field" & ColumnName & "Year"
                tmpField.CellFormat.FormatType = FormatType.DateTime
                tmpField.ValueFormat.FormatType = FormatType.DateTime
                tmpField.GroupInterval = PivotGroupInterval.DateYear
                tmpField.Caption = "Year"


                ' For daily and weekly buckets, Year sits in rows, while Month and the full date
                ' sit in columns.
                tmpField = grd.Fields.Add(ColumnName, PivotArea.ColumnArea)
                tmpField.Name = "field" & ColumnName & "Month"
                tmpField.CellFormat.FormatType = FormatType.DateTime
                tmpField.CellFormat.FormatString = "MMMM"
                tmpField.ValueFormat.FormatType = FormatType.DateTime
                tmpField.ValueFormat.FormatString = "MMMM"
                tmpField.GroupInterval = PivotGroupInterval.DateMonth
                tmpField.Caption = "Month"

                tmpField = grd.Fields.Add(ColumnName, PivotArea.ColumnArea)
                tmpField.Name = "field" & ColumnName
                tmpField.CellFormat.FormatType = FormatType.DateTime
                tmpField.CellFormat.FormatString = "MM/dd/yyyy"
                tmpField.ValueFormat.FormatType = FormatType.DateTime
                tmpField.ValueFormat.FormatString = "MM/dd/yyyy"
                tmpField.Caption = "Date Bucket"

            ' For monthly and quarterly buckets, both Year and Month go to columns. The Month
            ' field shows the bucket date itself, sorted by value, without a month grouping
            ' interval.
            Case ForecastDefinition.GroupedIntoTypes.MonthlyBuckets, ForecastDefinition.GroupedIntoTypes.QuarterlyBuckets
                'Create DateBucket hierarchy going to Year, Month
                tmpField = grd.Fields.Add(ColumnName, PivotArea.ColumnArea)
                tmpField.Name = "field" & ColumnName & "Year"
                tmpField.CellFormat.FormatType = FormatType.DateTime
                tmpField.ValueFormat.FormatType = FormatType.DateTime
                tmpField.GroupInterval = PivotGroupInterval.DateYear
                tmpField.Caption = "Year"
                tmpField = grd.Fields.Add(ColumnName, PivotArea.ColumnArea)
                tmpField.Name = "field" & ColumnName
                tmpField.CellFormat.FormatType = FormatType.DateTime
                tmpField.CellFormat.FormatString = "MMM, yyyy"
                tmpField.ValueFormat.FormatType = FormatType.DateTime
                tmpField.ValueFormat.FormatString = "MMM, yyyy"
                tmpField.Caption = "Month"
                tmpField.SortMode = PivotSortMode.Value
                tmpField.SortOrder = PivotSortOrder.Ascending

        End Select
    End Sub

    ''' <summary>
    ''' Upper-cases every FieldName so that fields restored from a saved layout match the uppercase
    ''' names used when fields are built and looked up.
    ''' </summary>
    Private Sub UpperCaseViewFields()
        For Each tmpField As PivotGridField In grd.Fields
            tmpField.FieldName = tmpField.FieldName.ToUpper
        Next
    End Sub


End Class
