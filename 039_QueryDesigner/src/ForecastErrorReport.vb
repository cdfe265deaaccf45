' Shows a pivot grid that compares forecast figures with actual sales for one forecast over a
' chosen date range. On load the form works out whether the current user owns the forecast; if
' not, it builds a data-slice filter. A 300 ms timer then starts the first refresh, which asks for
' the date range, runs one grouped SUM query and rebuilds the grid fields. The grid's difference,
' consumption and error columns are worked out cell by cell in grd_CustomCellValue from the three
' summed columns. Grid layout, collapsed state, the last date range and print settings go to files
' in the application's base directory, so they carry over between sessions.
Imports DevExpress.XtraPivotGrid
Imports BrasaZa.DatabaseClasses
Imports VISUtils
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Drawing
Imports DevExpress.XtraPrinting
Imports System.Data.Common
Imports DevExpress.XtraPivotGrid.Customization
Imports DevExpress.Utils
Imports DevExpress.Data.PivotGrid
Imports DevExpress.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports NorteVo


Public Class ForecastErrorReport
    ''' <summary>
    ''' RefreshData builds each new connection from this object's connect string and connection
    ''' type. Its DefaultDateFormat formats both the date range label and the date literals in the
    ''' SQL.
    ''' </summary>
    Private m_ConnObject As ConnectionObject
    ''' <summary>
    ''' Both are replaced on every refresh and released by CleanUpDatabase, which runs at the start
    ''' of each refresh and when the form closes.
    ''' </summary>
    Private DBI As BrasaZa.DatabaseClasses.DBInstance
    Private DB As DbConnection
    Private m_AppSeparator As String
    ''' <summary>
    ''' Set only when the forecast owner's name matches the current user name, ignoring case and
    ''' surrounding spaces. An owner sees unfiltered data; anyone else is limited by
    ''' m_DataSliceWHERE.
    ''' </summary>
    Private m_IsOwner As Boolean
    Private m_Definition As ForecastDefinition
    ''' <summary>
    ''' These exist only during a print or preview. Print creates them, then either disposes them at
    ''' once after a direct print or leaves that to PreviewFormEx_FormClosed.
    ''' </summary>
    Private printSys As PrintingSystem
    Private printComp As PrintableComponentLink
    Private m_DataSlices As ForecastDataSlicesFunctions
    ''' <summary>
    ''' Extra SQL condition that is ANDed into the refresh query. Empty means no filter; "1 = 0",
    ''' set when slice loading fails for a non-owner, makes the query return no rows.
    ''' </summary>
    Private m_DataSliceWHERE As String
    ''' <summary>
    ''' Result of the last query. It is Nothing when the query reported an error or the date dialog
    ''' was cancelled, and the grid is then rebuilt with no fields.
    ''' </summary>
    Private m_DataTable As DataTable
    ''' <summary>
    ''' The skin's translation of ControlDark, captured on load. InitPivotGridLayout uses it as the
    ''' top colour of the gradient on total and grand total cells.
    ''' </summary>
    Private m_SkinDarkColor As Color
    ''' <summary>
    ''' The Year field of the date hierarchy, remembered so it can be collapsed after each rebuild.
    ''' </summary>
    Private m_FirstDateField As PivotGridField
    ''' <summary>
    ''' The last chosen range. It seeds the date dialog on every refresh and is written to
    ''' accuracy.rng when the form closes.
    ''' </summary>
    Private m_LastStartDate As DateTime
    Private m_LastEndDate As DateTime

    ''' <summary>
    ''' The forecast, its database connection and the web service's separator come from the window that opens the
    ''' report.
    ''' </summary>
    Public Sub New(ByVal ForecastDef As ForecastDefinition, ByVal ConnObject As ConnectionObject, ByVal AppSeparator As String)
        InitializeComponent()
        ' Only stores the values; the ownership lookup and the first query wait for the Load event
        ' and the timer.
        m_Definition = ForecastDef
        m_ConnObject = ConnObject
        m_AppSeparator = AppSeparator
    End Sub

#Region " Form Events "
    Private Sub ErrorReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The colour is captured before any grid build because InitPivotGridLayout reads it.
        Me.m_SkinDarkColor = DevExpress.Skins.CommonSkins.GetSkin(Me.LookAndFeel).TranslateColor(System.Drawing.SystemColors.ControlDark)

        ' The slice filter must exist before the first RefreshData, since the query reads
        ' m_DataSliceWHERE.
        InitializeDataSlices()

        ' Timer1_Tick turns the timer off on its first tick, so this delayed refresh runs once and
        ' the form finishes showing before the date dialog and the query block the UI thread.
        Me.Timer1.Interval = 300
        Me.Timer1.Enabled = True
    End Sub
    Private Sub ForecastErrorReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' On close, the connection is released first, then the grid layout is saved, then the date
        ' range is saved.
        CleanUp()

        SaveLayout()

        '****************************************
        'save the date range values
        Dim PValues As PersonalizationValuesFile = Nothing
        Try
            Dim APath As String = AppDomain.CurrentDomain.BaseDirectory
            ' Adds a trailing backslash when the base directory lacks one, so the file name joins
            ' correctly.
            If APath.Chars(APath.Length - 1) <> "\"c Then APath += "\"c
            APath += "accuracy.rng"

            PValues = New PersonalizationValuesFile(APath)

            ' Dates are written in a fixed month/day/year form, whatever the connection's
            ' DefaultDateFormat is.
            PValues.ConfigSettings.Value1 = Format(m_LastStartDate, "MM/dd/yyyy")
            PValues.ConfigSettings.Value2 = Format(m_LastEndDate, "MM/dd/yyyy")
            PValues.WriteConfigFile()

        Catch ex As Exception
        Finally
            ' Runs whether writing succeeded or not; any failure to save the range is swallowed
            ' and the form still closes.
            If PValues IsNot Nothing Then
                PValues.Cleanup()
                PValues = Nothing
            End If
        End Try
        '****************************************
    End Sub
#End Region

    ''' <summary>
    ''' Creates a slices helper and asks it for the forecast's owner. A non-owner gets slice data
    ''' loaded and a WHERE clause built for this forecast and user. The helper is always cleaned up
    ''' in Finally; only the WHERE string outlives this method.
    ''' </summary>
    Private Sub InitializeDataSlices()
        Dim Owner As String = ""
        Try
            ' Releases any earlier helper first, so a repeated call does not leave one open.
            If m_DataSlices IsNot Nothing Then
                m_DataSlices.Cleanup()
                m_DataSlices = Nothing
            End If
            m_DataSlices = New ForecastDataSlicesFunctions(Me.m_Definition.WebServiceURL, Me.m_AppSeparator, Me.m_ConnObject, Me.m_Definition.UserName, Me.m_Definition.UserId)
            Owner = Me.m_DataSlices.GetForecastOwner(Me.m_Definition.Id)
            ' A Nothing owner becomes an empty string so that Trim and ToUpper below can run. The
            ' comparison is case- and space-insensitive, so " abc " matches "ABC".
            If Owner Is Nothing Then Owner = ""
            If Owner.Trim.ToUpper = Me.m_Definition.UserName.Trim.ToUpper Then
                Me.m_IsOwner = True
            End If
            If Me.m_IsOwner = False Then
                Me.m_DataSlices.LoadData(Me.m_Definition.Id, Me.m_Definition.UserId)
                Me.m_DataSliceWHERE = Me.m_DataSlices.BuildWHEREClause(Me.m_Definition.Id, Me.m_Definition.UserId, Me.m_Definition.UserName)
            Else
                Me.m_DataSliceWHERE = ""
            End If
        Catch ex As Exception
            ' Any failure leaves a non-owner with a filter that matches no rows instead of no
            ' filter at all; an owner keeps the empty filter.
            If Me.m_IsOwner = False Then Me.m_DataSliceWHERE = "1 = 0"
        Finally
            If m_DataSlices IsNot Nothing Then
                m_DataSlices.Cleanup()
                m_DataSlices = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The public cleanup only releases the database objects; the grid and the files are untouched.
    ''' </summary>
    Public Sub CleanUp()
        CleanUpDatabase()
    End Sub
    ''' <summary>
    ''' Closes and drops both objects when present. Any error is swallowed, so this can run during
    ''' both refresh and close without interrupting them.
    ''' </summary>
    Private Sub CleanUpDatabase()
        Try
            If Me.DB IsNot Nothing Then
                DB.Close()
                DB.Dispose()
                DB = Nothing
            End If
            If Me.DBI IsNot Nothing Then
                DBI.Close()
                DBI = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    Private Sub cboMeasure_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMeasure.SelectedIndexChanged
        ' Reruns the query with the stored date range and no dialog, saving the layout first so
        ' the user's arrangement survives the rebuild.
        RefreshData(False, True)
    End Sub
    ''' <summary>
    ''' AskDateRange decides whether the date dialog is shown; SaveTheLayout decides whether the
    ''' grid layout is saved before the rebuild. Steps: open a fresh connection, build the SELECT
    ''' from the group fields plus the date bucket, pick the measure column, settle the range, add
    ''' three conditional sums, run the query, rebuild the grid, restore the layout, then set
    ''' formats by measure. The loading panel stays up throughout and is hidden in Finally.
    ''' </summary>
    Private Sub RefreshData(ByVal AskDateRange As Boolean, ByVal SaveTheLayout As Boolean)

        Dim SQL As String = ""
        Dim ErrMsg As String = ""
        Dim FldNm As String = ""
        Dim FirstRow As Boolean = True
        Dim Comma As String = ""
        Dim GroupList As String = ""
        Dim SummarizedDataField As String = ""

        Try
            ShowLoading(True)

            ' Closes any connection left from the previous refresh before opening a new one.
            Me.CleanUpDatabase()

            Me.DBI = New BrasaZa.DatabaseClasses.DBInstance(Me.m_ConnObject.BuildConnectString, Me.m_ConnObject.ConnectionType)
            Me.DBI.Connect()
            Me.DB = Me.DBI.DBConnectionObject


            SQL = ""
            SQL += "SELECT "
            ' Comma is empty for the first group field and ", " afterwards. For example, group
            ' fields Region and Item give "SELECT REGION, ITEM" and GroupList "REGION, ITEM".
            ' Names are upper-cased to match the column names InitPivotGridLayout looks for.
            For Each FldNm In Me.m_Definition.GroupFields
                If FirstRow Then
                    FirstRow = False
                Else
                    Comma = ", "
                End If
                SQL += Comma & FldNm.ToUpper
                GroupList += Comma & FldNm.ToUpper
            Next
            ' The date bucket is always appended after the group columns under the alias
            ' DATEBUCKET, the name InitPivotGridLayout turns into date fields. GroupList keeps the
            ' unaliased name for GROUP BY.
            Comma = ", "
            SQL += Comma & "BSDP_DATE_GROUPING As DATEBUCKET"
            GroupList += Comma & "BSDP_DATE_GROUPING"

            ' "Units" sums the units column; any other selection sums the dollars column. The same
            ' test picks the cell formats at the end of this method.
            If cboMeasure.EditValue = "Units" Then
                SummarizedDataField = Me.m_Definition.SalesUnitsField
                SummarizedDataField = SummarizedDataField.ToUpper
            Else
                SummarizedDataField = Me.m_Definition.SalesDollarsField
                SummarizedDataField = SummarizedDataField.ToUpper
            End If

            ' Saved before the rebuild, because InitPivotGridLayout clears every field and
            ' RestoreLayout reads this file back afterwards.
            If SaveTheLayout Then
                Me.SaveLayout()
            End If

            ' The dialog is seeded with the last range. When it is not shown, Status is forced to
            ' True so the stored range is reused unchanged.
            Dim F As New GetDateRange
            F.SetupAsDateTime(m_LastStartDate, m_LastEndDate)

            If AskDateRange Then
                F.ShowDialog()
            Else
                F.Status = True
            End If

            ' When the dialog is cancelled, m_DataTable is set to Nothing further down and the
            ' grid is rebuilt empty.
            If F.Status Then
                Me.m_LastStartDate = F.FromDateAsDateTime
                Me.m_LastEndDate = F.ToDateAsDateTime
                F.Dispose()

                Me.lblDateRange.Text = "Date Range: " & Format(Me.m_LastStartDate, Me.m_ConnObject.DefaultDateFormat) & " through " & Format(Me.m_LastEndDate, Me.m_ConnObject.DefaultDateFormat)
                ' DoEvents lets the new label paint before the query blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()

                ' GENFORECAST counts only rows whose DATA_TYPE is exactly 'Forecast'. FORECAST
                ' also counts rows whose DATA_TYPE starts with three spaces and "> ". HISTORY
                ' counts 'History' rows. For example, rows Forecast 100, "   > x" 20 and History
                ' 90 in one bucket give GENFORECAST 100, FORECAST 120 and HISTORY 90.
                SQL += ",SUM(CASE WHEN DATA_TYPE = 'Forecast' THEN " & SummarizedDataField & " ELSE 0 END) As GENFORECAST "

                SQL += ",SUM(CASE WHEN DATA_TYPE = 'Forecast' OR DATA_TYPE LIKE('   > %') THEN " & SummarizedDataField & " ELSE 0 END) As FORECAST "

                SQL += ",SUM(CASE WHEN DATA_TYPE = 'History' THEN " & SummarizedDataField & " ELSE 0 END) As HISTORY "

                ' The table name is the forecast Id followed by "_FORECAST".
                SQL += "FROM " & Me.m_Definition.Id & "_FORECAST "

                ' Both bounds are inclusive. They are quoted text in the connection's
                ' DefaultDateFormat, the same format the label uses.
                SQL += "WHERE (BSDP_DATE_GROUPING >= '" & Format(Me.m_LastStartDate, Me.m_ConnObject.DefaultDateFormat) & "' and BSDP_DATE_GROUPING <= '" & Format(Me.m_LastEndDate, Me.m_ConnObject.DefaultDateFormat) & "') "

                ' A Nothing or blank slice filter adds nothing; otherwise the whole clause is
                ' ANDed after the date range.
                If Me.m_DataSliceWHERE Is Nothing Then Me.m_DataSliceWHERE = ""
                If Me.m_DataSliceWHERE.Trim <> "" Then
                    SQL += " AND " & Me.m_DataSliceWHERE & " "
                End If

                SQL += "GROUP BY " & GroupList

                ' Any non-blank ErrMsg after the call is shown to the user, and the table is
                ' discarded.
                Me.m_DataTable = Me.DBI.RunQuery(SQL, 240, ErrMsg)
                If ErrMsg Is Nothing Then ErrMsg = ""
                If ErrMsg.Trim <> "" Then
                    bsMessageBox(ErrMsg, , , "Error")
                    Me.m_DataTable = Nothing
                End If
            Else
                F.Dispose()
                Me.m_DataTable = Nothing
            End If

            ' The grid is rebuilt even with no data, so fields from a previous run are removed.
            InitPivotGridLayout()

            ' The format strings are set after RestoreLayout so that the restored layout cannot
            ' override them.
            Me.RestoreLayout()

            Try
                ' Units use plain thousands grouping with no decimals, so 1234567.4 shows as
                ' "1,234,567"; dollars add a leading "$". Only the three summed fields change
                ' here; the computed fields keep their formats from InitPivotGridLayout. Missing
                ' fields are skipped, and any error here is ignored.
                If cboMeasure.EditValue = "Units" Then
                    Dim Fld As PivotGridField = Me.grd.Fields.Item("FORECAST")
                    If Not Fld Is Nothing Then
                        Fld.CellFormat.FormatString = "###,###,##0"
                    End If

                    Fld = Me.grd.Fields.Item("GENFORECAST")
                    If Not Fld Is Nothing Then
                        Fld.CellFormat.FormatString = "###,###,##0"
                    End If

                    Fld = Me.grd.Fields.Item("HISTORY")
                    If Not Fld Is Nothing Then
                        Fld.CellFormat.FormatString = "###,###,##0"
                    End If
                Else
                    Dim Fld As PivotGridField = Me.grd.Fields.Item("FORECAST")
                    If Not Fld Is Nothing Then
                        Fld.CellFormat.FormatString = "$###,###,##0"
                    End If

                    Fld = Me.grd.Fields.Item("GENFORECAST")
                    If Not Fld Is Nothing Then
                        Fld.CellFormat.FormatString = "$###,###,##0"
                    End If

                    Fld = Me.grd.Fields.Item("HISTORY")
                    If Not Fld Is Nothing Then
                        Fld.CellFormat.FormatString = "$###,###,##0"
                    End If
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            ' Any other failure during the refresh is shown in a message box; the loading panel is
            ' still hidden by Finally.
            bsMessageBox(ex.Message, , , "Error")
        Finally
            ShowLoading(False)
        End Try

    End Sub
    ''' <summary>
    ''' Binds m_DataTable and clears all fields. It adds one row field for each group field found
    ''' among the columns, in GroupFields order, then the date hierarchy and the three summed
    ''' fields, then eight unbound fields whose values come from grd_CustomCellValue. The
    ''' generated-forecast fields start hidden. RefreshData calls this after every query, and
    ''' RestoreLayout calls it when a restore fails.
    ''' </summary>
    Private Sub InitPivotGridLayout()
        Dim DC As DataColumn
        Dim F As PivotGridField
        Dim BlankCol As New RepositoryItemTextEdit
        Dim S As String = ""
        Dim ShortS As String = ""
        Dim FirstDimensionField As PivotGridField = Nothing
        Dim FirstRow As Boolean = True

        Dim NewLineStr As String = vbCrLf

        Try
            ' BeginUpdate is paired with EndUpdate in Finally, so the grid repaints once even if
            ' setup throws.
            Me.grd.BeginUpdate()
            Me.grd.DataSource = Me.m_DataTable
            Me.grd.Fields.Clear()
            ' These options control what SaveLayoutToXml stores and how RestoreLayoutFromXml
            ' treats fields that are not in the saved file.
            Me.grd.OptionsLayout.Columns.AddNewColumns = True
            Me.grd.OptionsLayout.StoreAllOptions = True
            Me.grd.OptionsLayout.StoreAppearance = True
            Me.grd.OptionsLayout.StoreDataSettings = True
            Me.grd.OptionsLayout.StoreVisualOptions = True


            ' With no table or no columns, no fields are added, but the grid options and
            ' appearances below still apply.
            If Not Me.m_DataTable Is Nothing Then
                If Me.m_DataTable.Columns.Count > 0 Then
                    ' The outer loop keeps the definition's field order, and the match ignores
                    ' case. Exit For stops at the first matching column, and group fields with no
                    ' column are skipped. The caption keeps the original spelling, so "Region"
                    ' becomes field name "fieldREGION" with caption "Region".
                    For Each S In Me.m_Definition.GroupFields
                        ShortS = S
                        S = S.ToUpper
                        For Each DC In Me.m_DataTable.Columns
                            If S = DC.ColumnName.ToUpper Then
                                F = Me.grd.Fields.Add(DC.ColumnName.ToUpper, PivotArea.RowArea)
                                F.Name = "field" & DC.ColumnName.ToUpper
                                F.SortOrder = PivotSortOrder.Ascending
                                F.SortMode = PivotSortMode.Value
                                F.Caption = ShortS

                                ' The first matched group field is remembered so it can be
                                ' collapsed after EndUpdate.
                                If FirstRow Then
                                    FirstRow = False

                                    FirstDimensionField = F
                                End If

                                Exit For
                            End If
                        Next
                    Next

                    'setup fields
                    For Each DC In Me.m_DataTable.Columns
                        If DC Is Nothing = False Then
                            ' Group columns match no case here. Only the date bucket and the three
                            ' summed columns get fields in this loop.
                            Select Case DC.ColumnName.ToUpper
                                Case "DATEBUCKET"
                                    AddDateHierarchyFields(Me.m_Definition.GroupedIntoType, DC.ColumnName.ToUpper)
                                Case "GENFORECAST"
                                    ' GENFORECAST is placed in the filter area and hidden.
                                    ' grd_CustomCellValue still reads it from the drill-down rows
                                    ' by column name.
                                    F = Me.grd.Fields.Add(DC.ColumnName.ToUpper, PivotArea.FilterArea)
                                    F.Name = "field" & DC.ColumnName.ToUpper
                                    F.CellFormat.FormatType = FormatType.Numeric
                                    F.CellFormat.FormatString = "###,###,##0"
                                    F.Options.AllowEdit = False
                                    F.Caption = "Generated Forecast"
                                    F.Appearance.Value.TextOptions.WordWrap = WordWrap.NoWrap
                                    F.Appearance.Value.TextOptions.HAlignment = HorzAlignment.Center
                                    F.ColumnValueLineCount = 3
                                    F.Visible = False
                                Case "FORECAST"
                                    ' FORECAST and HISTORY are the visible data fields; f and s in
                                    ' the captions below stand for these two.
                                    F = Me.grd.Fields.Add(DC.ColumnName.ToUpper, PivotArea.DataArea)
                                    F.Name = "field" & DC.ColumnName.ToUpper
                                    F.CellFormat.FormatType = FormatType.Numeric
                                    F.CellFormat.FormatString = "###,###,##0"
                                    F.Options.AllowEdit = False
                                    F.Caption = "Adjusted Forecast"
                                    F.Appearance.Value.TextOptions.WordWrap = WordWrap.NoWrap
                                    F.Appearance.Value.TextOptions.HAlignment = HorzAlignment.Center
                                    F.ColumnValueLineCount = 3
                                Case "HISTORY"
                                    F = Me.grd.Fields.Add(DC.ColumnName.ToUpper, PivotArea.DataArea)
                                    F.Name = "field" & DC.ColumnName.ToUpper
                                    F.CellFormat.FormatType = FormatType.Numeric
                                    F.CellFormat.FormatString = "###,###,##0"
                                    F.Options.AllowEdit = False
                                    F.Caption = "Actual Sales"
                                    F.Appearance.Value.TextOptions.WordWrap = WordWrap.NoWrap
                                    F.Appearance.Value.TextOptions.HAlignment = HorzAlignment.Center
                                    F.ColumnValueLineCount = 3
                            End Select
                        End If
                    Next

                    ' Unbound fields have no bound column: UnboundFieldName is "u" plus Name, and
                    ' the type is Decimal. grd_CustomCellValue chooses what to compute by Name, so
                    ' each Name here must match a string there.
                    F = Me.grd.Fields.Add
                    F.Area = PivotArea.DataArea
                    F.Name = "fieldForecastError"
                    F.CellFormat.FormatType = FormatType.Numeric
                    F.CellFormat.FormatString = "###,###,##0"
                    F.Options.AllowEdit = False
                    F.Caption = "Adjusted Forecast Difference" & NewLineStr & "(f-s)"
                    F.Appearance.Value.TextOptions.WordWrap = WordWrap.NoWrap
                    F.Appearance.Value.TextOptions.HAlignment = HorzAlignment.Center
                    F.ColumnValueLineCount = 4
                    F.UnboundFieldName = "u" & F.Name
                    F.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                    ' The differences use Sum and the percentages use Average, but
                    ' grd_CustomCellValue replaces the value of every cell of these fields.
                    F.SummaryType = PivotSummaryType.Sum

                    F = Me.grd.Fields.Add
                    F.Area = PivotArea.DataArea
                    F.Name = "fieldForecastPercConsumed"
                    F.CellFormat.FormatType = FormatType.Numeric
                    ' A percent format multiplies by 100, so 0.875 shows as "87.5%".
                    F.CellFormat.FormatString = "###,###,##0.0%"
                    F.Options.AllowEdit = False
                    F.Caption = "Adjusted Forecast % Consumed" & NewLineStr & "(s/f)"
                    F.Appearance.Value.TextOptions.WordWrap = WordWrap.NoWrap
                    F.ColumnValueLineCount = 4
                    F.Appearance.Value.TextOptions.HAlignment = HorzAlignment.Center
                    F.UnboundFieldName = "u" & F.Name
                    F.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                    F.SummaryType = PivotSummaryType.Average

                    F = Me.grd.Fields.Add
                    F.Area = PivotArea.DataArea
                    F.Name = "fieldForecastPercError"
                    F.CellFormat.FormatType = FormatType.Numeric
                    F.CellFormat.FormatString = "###,##0.0%"
                    F.Options.AllowEdit = False
                    F.Caption = "Adjusted Forecast % Error" & NewLineStr & "(((s-f)/s)*-1)"
                    F.Appearance.Value.TextOptions.WordWrap = WordWrap.NoWrap
                    F.ColumnValueLineCount = 4
                    F.Appearance.Value.TextOptions.HAlignment = HorzAlignment.Center
                    F.UnboundFieldName = "u" & F.Name
                    F.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                    F.SummaryType = PivotSummaryType.Average

                    F = Me.grd.Fields.Add
                    F.Area = PivotArea.DataArea
                    F.Name = "fieldForecastDiff"
                    F.CellFormat.FormatType = FormatType.Numeric
                    F.CellFormat.FormatString = "###,##0.0%"
                    F.Options.AllowEdit = False
                    F.Caption = "Adjusted Forecast % Difference" & vbCrLf & "(f - s)/((f + s)/2)"
                    F.Appearance.Value.TextOptions.WordWrap = WordWrap.NoWrap
                    F.ColumnValueLineCount = 4
                    F.Appearance.Value.TextOptions.HAlignment = HorzAlignment.Center
                    F.UnboundFieldName = "u" & F.Name
                    F.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                    F.SummaryType = PivotSummaryType.Average

                    ' The four generated-forecast fields mirror the adjusted ones but use
                    ' GENFORECAST and start hidden; the customization form can show them.
                    F = Me.grd.Fields.Add
                    F.Area = PivotArea.DataArea
                    F.Name = "fieldGenForecastError"
                    F.CellFormat.FormatType = FormatType.Numeric
                    F.CellFormat.FormatString = "###,###,##0"
                    F.Options.AllowEdit = False
                    F.Caption = "Generated Forecast Difference" & NewLineStr & "(f-s)"
                    F.Appearance.Value.TextOptions.WordWrap = WordWrap.NoWrap
                    F.ColumnValueLineCount = 4
                    F.Appearance.Value.TextOptions.HAlignment = HorzAlignment.Center
                    F.UnboundFieldName = "u" & F.Name
                    F.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                    F.SummaryType = PivotSummaryType.Sum
                    F.Visible = False

                    F = Me.grd.Fields.Add
                    F.Area = PivotArea.DataArea
                    F.Name = "fieldGenForecastPercConsumed"
                    F.CellFormat.FormatType = FormatType.Numeric
                    F.CellFormat.FormatString = "###,###,##0.0%"
                    F.Options.AllowEdit = False
                    F.Caption = "Generated Forecast % Consumed" & NewLineStr & "(s/f)"
                    F.Appearance.Value.TextOptions.WordWrap = WordWrap.NoWrap
                    F.ColumnValueLineCount = 4
                    F.Appearance.Value.TextOptions.HAlignment = HorzAlignment.Center
                    F.UnboundFieldName = "u" & F.Name
                    F.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                    F.SummaryType = PivotSummaryType.Average
                    F.Visible = False

                    F = Me.grd.Fields.Add
                    F.Area = PivotArea.DataArea
                    F.Name = "fieldGenForecastPercError"
                    F.CellFormat.FormatType = FormatType.Numeric
                    F.CellFormat.FormatString = "###,##0.0%"
                    F.Options.AllowEdit = False
                    F.Caption = "Generated Forecast % Error" & NewLineStr & "(((s-f)/s)*-1)"
                    F.Appearance.Value.TextOptions.WordWrap = WordWrap.NoWrap
                    F.ColumnValueLineCount = 4
                    F.Appearance.Value.TextOptions.HAlignment = HorzAlignment.Center
                    F.UnboundFieldName = "u" & F.Name
                    F.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                    F.SummaryType = PivotSummaryType.Average
                    F.Visible = False

                    F = Me.grd.Fields.Add
                    F.Area = PivotArea.DataArea
                    F.Name = "fieldGenForecastDiff"
                    F.CellFormat.FormatType = FormatType.Numeric
                    F.CellFormat.FormatString = "###,##0.0%"
                    F.Options.AllowEdit = False
                    F.Caption = "Generated Forecast % Difference" & vbCrLf & "(f - s)/((f + s)/2)"
                    F.Appearance.Value.TextOptions.WordWrap = WordWrap.NoWrap
                    F.ColumnValueLineCount = 4
                    F.Appearance.Value.TextOptions.HAlignment = HorzAlignment.Center
                    F.UnboundFieldName = "u" & F.Name
                    F.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                    F.SummaryType = PivotSummaryType.Average
                    F.Visible = False

                End If
            End If

            ' Copying includes field values, editing is off, every field can be hidden, the
            ' customization form uses the Excel2007 style, and the filter popup type is fixed.
            Me.grd.OptionsBehavior.CopyToClipboardWithFieldValues = True
            Me.grd.OptionsCustomization.AllowEdit = False
            Me.grd.OptionsCustomization.AllowHideFields = DevExpress.XtraPivotGrid.AllowHideFieldsType.Always
            Me.grd.OptionsCustomization.CustomizationFormStyle = CustomizationFormStyle.Excel2007
            Me.grd.OptionsFilterPopup.AllowFilterTypeChanging = False

            ' Total and grand total cells get a vertical gradient from the skin's dark colour to
            ' white, with bold black text.
            Me.grd.Appearance.GrandTotalCell.BackColor = Me.m_SkinDarkColor
            Me.grd.Appearance.GrandTotalCell.BackColor2 = System.Drawing.Color.White
            Me.grd.Appearance.GrandTotalCell.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
            Me.grd.Appearance.GrandTotalCell.Options.UseForeColor = True
            Me.grd.Appearance.GrandTotalCell.ForeColor = System.Drawing.Color.Black
            Me.grd.Appearance.GrandTotalCell.Font = New System.Drawing.Font(Me.grd.Appearance.GrandTotalCell.Font, FontStyle.Bold)

            Me.grd.Appearance.TotalCell.BackColor = Me.m_SkinDarkColor
            Me.grd.Appearance.TotalCell.BackColor2 = System.Drawing.Color.White
            Me.grd.Appearance.TotalCell.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
            Me.grd.Appearance.TotalCell.Options.UseForeColor = True
            Me.grd.Appearance.TotalCell.ForeColor = System.Drawing.Color.Black
            ' The TotalCell font is built from the GrandTotalCell font, which was just made bold.
            Me.grd.Appearance.TotalCell.Font = New System.Drawing.Font(Me.grd.Appearance.GrandTotalCell.Font, FontStyle.Bold)


        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        Finally
            ' EndUpdate runs even after an error. The collapses come after it, so the first group
            ' field and the year field start with only their totals visible.
            Me.grd.EndUpdate()

            '*****************************************************
            'collapse the first dimension field so that only the grand total displays
            '*****************************************************
            If FirstDimensionField IsNot Nothing Then
                FirstDimensionField.CollapseAll()
            End If
            If Me.m_FirstDateField IsNot Nothing Then
                Me.m_FirstDateField.CollapseAll()
            End If
            '******************************************************
        End Try
    End Sub
    ''' <summary>
    ''' Adds the DATEBUCKET fields according to m_Definition.GroupedIntoType. Monthly and quarterly
    ''' buckets get Year and Month in the column area. Weekly and daily buckets get Year in the row
    ''' area and Month and Date Bucket in the column area. Any other type adds no date fields.
    ''' </summary>
    Private Sub AddDateHierarchyFields(ByVal Grouping As ForecastDefinition.GroupedIntoTypes, ByVal ColumnName As String)
        Dim F As PivotGridField

        Select Case Me.m_Definition.GroupedIntoType
            Case ForecastDefinition.GroupedIntoTypes.MonthlyBuckets, ForecastDefinition.GroupedIntoTypes.QuarterlyBuckets
                '*****************************************
                'monthly/quarterly
                '*****************************************
                'add year
                F = Me.grd.Fields.Add(ColumnName, PivotArea.ColumnArea)
                ' Grouped by DateYear, so every bucket in one year shares a header; this field is
                ' kept for collapsing.
                F.Name = "field" & ColumnName & "Year"
                F.CellFormat.FormatType = FormatType.DateTime
                F.ValueFormat.FormatType = FormatType.DateTime
                F.GroupInterval = PivotGroupInterval.DateYear
                F.Caption = "Year"
                Me.m_FirstDateField = F

                'add month
                F = Me.grd.Fields.Add(ColumnName, PivotArea.ColumnArea)
                ' This field has no GroupInterval, so each bucket date shows as "MMM, yyyy"; a
                ' quarterly bucket shows under its own bucket date's month. Sorting by value keeps
                ' the order chronological, not alphabetical.
                F.Name = "field" & ColumnName
                F.CellFormat.FormatType = FormatType.DateTime
                F.CellFormat.FormatString = "MMM, yyyy"
                F.ValueFormat.FormatType = FormatType.DateTime
                F.ValueFormat.FormatString = "MMM, yyyy"
                F.Caption = "Month"
                F.SortMode = PivotSortMode.Value
                F.SortOrder = PivotSortOrder.Ascending
                '*****************************************
            Case ForecastDefinition.GroupedIntoTypes.WeeklyBuckets, ForecastDefinition.GroupedIntoTypes.DailyBuckets
                '*****************************************
                'daily/weekly
                '*****************************************
                'add year
                F = Me.grd.Fields.Add(ColumnName, PivotArea.RowArea)
                ' For weekly and daily buckets the year goes in the row area while the month and
                ' date stay in the columns.
                F.Name = "field" & ColumnName & "Year"
                F.CellFormat.FormatType = FormatType.DateTime
                F.ValueFormat.FormatType = FormatType.DateTime
                F.GroupInterval = PivotGroupInterval.DateYear
                F.Caption = "Year"
                Me.m_FirstDateField = F

                'add month
                F = Me.grd.Fields.Add(ColumnName, PivotArea.ColumnArea)
                ' All three fields bind the same column, so the name suffixes keep the field names
                ' distinct. DateMonth groups buckets under the full month name, and the field
                ' below shows each bucket date as MM/dd/yyyy.
                F.Name = "field" & ColumnName & "Month"
                F.CellFormat.FormatType = FormatType.DateTime
                F.CellFormat.FormatString = "MMMM"
                F.ValueFormat.FormatType = FormatType.DateTime
                F.ValueFormat.FormatString = "MMMM"
                F.GroupInterval = PivotGroupInterval.DateMonth
                F.Caption = "Month"

                'add date
                F = Me.grd.Fields.Add(ColumnName, PivotArea.ColumnArea)
                F.Name = "field" & ColumnName
                F.CellFormat.FormatType = FormatType.DateTime
                F.CellFormat.FormatString = "MM/dd/yyyy"
                F.ValueFormat.FormatType = FormatType.DateTime
                F.ValueFormat.FormatString = "MM/dd/yyyy"
                F.Caption = "Date Bucket"
        End Select
    End Sub
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer is disabled first so this runs once. The first refresh asks for a date range
        ' but does not save the layout, so the stored file is not overwritten by the still-empty
        ' grid before RestoreLayout reads it.
        Me.Timer1.Enabled = False

        Application.DoEvents()
        Me.RefreshData(True, False)
    End Sub
    ''' <summary>
    ''' DoEvents is needed because the work that follows runs on the UI thread and would otherwise
    ''' keep the panel from painting or disappearing.
    ''' </summary>
    Private Sub ShowLoading(ByVal ShowFlag As Boolean)

        If ShowFlag Then
            Me.pnlStatus.Visible = True
            Me.pnlStatus.BringToFront()
        Else
            Me.pnlStatus.Visible = False
        End If

        Application.DoEvents()
    End Sub

#Region " Layout Handling "
    ''' <summary>
    ''' Writes the layout XML to accuracy.layout and the collapsed state to accuracy.coll in the
    ''' base directory, replacing earlier copies. Errors are not caught here and reach the caller.
    ''' </summary>
    Private Sub SaveLayout()
        Dim AppPath As String = ""
        Dim FName As String = ""
        Dim CollapseFName As String = ""

        AppPath = AppDomain.CurrentDomain.BaseDirectory
        If AppPath.Chars(AppPath.Length - 1) <> "\"c Then AppPath += "\"c

        FName = AppPath & "accuracy.layout"
        CollapseFName = AppPath & "accuracy.coll"

        Me.grd.SaveLayoutToXml(FName)
        Me.grd.SaveCollapsedStateToFile(CollapseFName)

    End Sub
    ''' <summary>
    ''' Restores only when the layout file exists; otherwise the freshly built grid stays as it is.
    ''' A missing or failing collapsed-state file is ignored. If the layout restore itself throws,
    ''' the grid is rebuilt by InitPivotGridLayout, which does not call back here.
    ''' </summary>
    Sub RestoreLayout()
        Dim AppPath As String = ""
        Dim FName As String = ""
        Dim CollapseFName As String = ""

        AppPath = AppDomain.CurrentDomain.BaseDirectory
        If AppPath.Chars(AppPath.Length - 1) <> "\"c Then AppPath += "\"c

        FName = AppPath & "accuracy.layout"
        CollapseFName = AppPath & "accuracy.coll"

        If System.IO.File.Exists(FName) = True Then
            Try
                Me.grd.RestoreLayoutFromXml(FName)
                If System.IO.File.Exists(CollapseFName) Then
                    Try
                        Me.grd.LoadCollapsedStateFromFile(CollapseFName)
                    Catch ex As Exception
                    End Try
                End If
            Catch ex As Exception
                InitPivotGridLayout()
            End Try
        End If
    End Sub
#End Region
    Private Sub grd_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.PivotCustomDrawCellEventArgs) Handles grd.CustomDrawCell
        Try
            ' Negative values, such as a difference of -25, are drawn in red. If the comparison
            ' fails, the default colour is kept.
            If e.Value < 0 Then
                e.Appearance.ForeColor = Color.Red
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' For each cell it sums the three source columns over the cell's drill-down rows. It then
    ''' replaces the value only for the eight computed field names below; other fields keep the
    ''' grid's value.
    ''' </summary>
    Private Sub grd_CustomCellValue(ByVal sender As Object, ByVal e As PivotCellValueEventArgs) Handles grd.CustomCellValue


        Dim DS As PivotDrillDownDataSource = Nothing
        Try

            Dim TotalGenForecast As Decimal = 0D
            Dim TotalForecast As Decimal = 0D
            Dim TotalHistory As Decimal = 0D


            Dim X As Integer
            Dim R As PivotDrillDownDataRow

            Dim SumOfGenForecastCol As Decimal = 0D
            Dim SumOfForecastCol As Decimal = 0D
            Dim SumOfHistoryCol As Decimal = 0D

            Dim ErrVal As Decimal = 0D
            Dim PercConsumedVal As Decimal = 0D

            ' The drill-down source holds the rows behind this one cell and is disposed in
            ' Finally.
            DS = e.CreateDrillDownDataSource
            If Not e.DataField.UnboundFieldName Is Nothing Then

                ' Metrics come from column sums, not from an average of row ratios. For example,
                ' rows (f 100, s 80) and (f 50, s 70) give consumed 150/150 = 100%, not the
                ' average of 80% and 140%.
                For X = 0 To DS.RowCount - 1

                    R = DS(X)

                    ' A DBNull in any of the three columns makes Convert.ToDecimal throw. The
                    ' Catch then leaves this cell's value unchanged.
                    TotalGenForecast = Convert.ToDecimal(R("GENFORECAST"))
                    TotalForecast = Convert.ToDecimal(R("FORECAST"))
                    TotalHistory = Convert.ToDecimal(R("HISTORY"))

                    SumOfGenForecastCol += TotalGenForecast
                    SumOfForecastCol += TotalForecast
                    SumOfHistoryCol += TotalHistory

                Next

                If e.DataField.Name = "fieldForecastError" Then
                    ' Difference f - s; for example, 120 - 90 = 30.
                    e.Value = SumOfForecastCol - SumOfHistoryCol
                End If

                If e.DataField.Name = "fieldGenForecastError" Then
                    e.Value = SumOfGenForecastCol - SumOfHistoryCol
                End If

                ' Consumed is s/f, so 90/120 = 0.75 shows as 75.0%. A zero forecast gives 0
                ' instead of a division.
                If e.DataField.Name = "fieldForecastPercConsumed" Then

                    If SumOfForecastCol <> 0 Then
                        PercConsumedVal = SumOfHistoryCol / SumOfForecastCol
                    Else
                        PercConsumedVal = 0
                    End If

                    e.Value = PercConsumedVal

                End If

                ' The same ratio using the generated forecast.
                If e.DataField.Name = "fieldGenForecastPercConsumed" Then

                    If SumOfGenForecastCol <> 0 Then
                        PercConsumedVal = SumOfHistoryCol / SumOfGenForecastCol
                    Else
                        PercConsumedVal = 0
                    End If

                    e.Value = PercConsumedVal

                End If

                ' -(s-f)/s, which equals (f-s)/s: f 120 and s 90 give 30/90 = 33.3%. Both sums
                ' zero gives 0; exactly one zero gives 1, shown as 100.0%.
                If e.DataField.Name = "fieldForecastPercError" Then

                    If SumOfHistoryCol <> 0 And SumOfForecastCol <> 0 Then
                        ErrVal = (((SumOfHistoryCol - SumOfForecastCol) / SumOfHistoryCol) * -1)
                    ElseIf SumOfHistoryCol = 0 And SumOfForecastCol = 0 Then
                        ErrVal = 0
                    Else
                        ErrVal = 1
                    End If
                    e.Value = ErrVal

                End If

                ' The same error rule applied to the generated forecast.
                If e.DataField.Name = "fieldGenForecastPercError" Then

                    If SumOfHistoryCol <> 0 And SumOfGenForecastCol <> 0 Then
                        ErrVal = (((SumOfHistoryCol - SumOfGenForecastCol) / SumOfHistoryCol) * -1)
                    ElseIf SumOfHistoryCol = 0 And SumOfGenForecastCol = 0 Then
                        ErrVal = 0
                    Else
                        ErrVal = 1
                    End If
                    e.Value = ErrVal

                End If

                ' (f-s) divided by the mean of f and s: 120 and 90 give 30/105, about 28.6%. The
                ' zero rules match the % error case.
                If e.DataField.Name = "fieldForecastDiff" Then

                    If SumOfHistoryCol <> 0 And SumOfForecastCol <> 0 Then
                        ErrVal = ((SumOfForecastCol - SumOfHistoryCol) / ((SumOfForecastCol + SumOfHistoryCol) / 2))
                    ElseIf SumOfHistoryCol = 0 And SumOfForecastCol = 0 Then
                        ErrVal = 0
                    Else
                        ErrVal = 1
                    End If
                    e.Value = ErrVal

                End If

                ' The same difference rule applied to the generated forecast.
                If e.DataField.Name = "fieldGenForecastDiff" Then

                    If SumOfHistoryCol <> 0 And SumOfGenForecastCol <> 0 Then
                        ErrVal = ((SumOfGenForecastCol - SumOfHistoryCol) / ((SumOfGenForecastCol + SumOfHistoryCol) / 2))
                    ElseIf SumOfHistoryCol = 0 And SumOfGenForecastCol = 0 Then
                        ErrVal = 0
                    Else
                        ErrVal = 1
                    End If
                    e.Value = ErrVal

                End If

            End If
        Catch ex As Exception
        Finally
            ' Runs even when a conversion throws, so each cell's drill-down source is released.
            If DS IsNot Nothing Then
                DS.Dispose()
                DS = Nothing
            End If
        End Try

    End Sub
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ' The refresh button asks for a date range and saves the layout before rebuilding.
        Me.RefreshData(True, True)
    End Sub

#Region " Export Handling "
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Me.ExportData(0)
    End Sub
    ''' <summary>
    ''' Resets the field format settings, then runs the export wizard on this grid starting at the
    ''' given type. After a successful export it offers to open the file. The wizard is disposed
    ''' after the Try block whatever happened.
    ''' </summary>
    Private Sub ExportData(ByVal TypeIndex As Integer)
        Dim F As ExportGridDataWizard

        Try
            F = New ExportGridDataWizard()
            F.AskToOpenExportedFile = False

            ' Runs before the wizard so the export sees the reset format settings.
            SetupFieldLevelNativeFormats()

            F.Grid = Me.grd
            F.StartingTypeIndex = TypeIndex
            F.ShowDialog()

            If F.Status Then
                Application.DoEvents()
                If bsMessageBox("Export has completed!" & vbCrLf & vbCrLf & "Would you like to open the file?", NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Question, "Export") = NorteVo.bsMsgBox.ReturnValues.Yes Then
                    Try
                        ' A failure to open the exported file is swallowed silently.
                        Dim Process As New NorteVo.IxviVio.RSIProcess(F.FileName, "")
                        Process.RunNoWait()
                        Process = Nothing
                    Catch ex As Exception
                    End Try
                End If
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        End Try

        If F IsNot Nothing Then F.Dispose()
        F = Nothing

    End Sub
    ''' <summary>
    ''' Sets every field back to the grid-wide native-format choice; any error is ignored.
    ''' </summary>
    Private Sub SetupFieldLevelNativeFormats()
        Dim F As PivotGridField

        Try
            For Each F In Me.grd.Fields
                F.UseNativeFormat = DevExpress.Utils.DefaultBoolean.Default
            Next
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region " Printing Handling "

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' The print button always opens a preview.
        Me.Print(True)
    End Sub
    ''' <summary>
    ''' Builds a new printing system and link for the grid on every call and hooks the preview
    ''' form's FormClosed. If accuracy.ps exists, its settings are applied. A direct print disposes
    ''' both objects at once; a preview leaves them alive until PreviewFormEx_FormClosed runs.
    ''' </summary>
    Sub Print(ByVal Preview As Boolean)
        'For detailed help on this code see: http://www.devexpress.com/Support/Center/KB/p/310.aspx

        Dim PrintSF As ReportPrintSettingsFile
        Dim PrtSettings As ReportPrintSettings = Nothing
        Dim PrtSettingsPath As String = ""

        Try
            ' Data headers are turned off on the grid before the document is built.
            Me.grd.OptionsPrint.PrintDataHeaders = DevExpress.Utils.DefaultBoolean.False

            Me.printSys = New DevExpress.XtraPrinting.PrintingSystem
            Me.printComp = New DevExpress.XtraPrinting.PrintableComponentLink
            Me.printComp.PrintingSystem = Me.printSys
            Me.printComp.Component = Me.grd
            AddHandler Me.printComp.PrintingSystem.PreviewFormEx.FormClosed, AddressOf PreviewFormEx_FormClosed

            PrtSettingsPath = AppDomain.CurrentDomain.BaseDirectory
            If PrtSettingsPath.Chars(PrtSettingsPath.Length - 1) <> "\"c Then
                PrtSettingsPath += "\"c
            End If
            PrtSettingsPath += "accuracy.ps"

            ' Without a settings file, the link keeps its defaults.
            If System.IO.File.Exists(PrtSettingsPath) Then
                PrintSF = New ReportPrintSettingsFile(PrtSettingsPath)
                PrtSettings = PrintSF.ConfigSettings
                PrintSF.Cleanup()
                PrintSF = Nothing
            End If
            If PrtSettings Is Nothing = False Then
                PrtSettings.Apply(Me.printComp, "")
            End If

            Me.printComp.CreateDocument()
            If Preview Then
                ' When printing is unavailable, nothing is shown or printed and no message
                ' appears.
                If Me.grd.IsPrintingAvailable Then
                    Me.printComp.ShowPreview()
                End If
            Else
                If Me.grd.IsPrintingAvailable Then
                    Me.printSys.Print()
                End If
                Me.printComp.Dispose()
                Me.printSys.Dispose()
                Me.printComp = Nothing
                Me.printSys = Nothing
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Saves the link's current settings, including changes made in the preview, to accuracy.ps so
    ''' the next Print applies them. Errors while writing are ignored.
    ''' </summary>
    Private Sub PreviewFormEx_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Dim PrtSettingsPath As String = ""

        Try
            Dim PrintSF As ReportPrintSettingsFile
            Dim PrtSettings As New ReportPrintSettings
            PrtSettings.Save(Me.printComp)

            Try
                PrtSettingsPath = AppDomain.CurrentDomain.BaseDirectory
                If PrtSettingsPath.Chars(PrtSettingsPath.Length - 1) <> "\"c Then
                    PrtSettingsPath += "\"c
                End If
                PrtSettingsPath += "accuracy.ps"

                PrintSF = New ReportPrintSettingsFile(PrtSettingsPath)
                PrintSF.ConfigSettings = PrtSettings
                PrintSF.WriteConfigFile()

                PrintSF.Cleanup()
                PrintSF = Nothing
            Catch ex As Exception
            End Try
        Catch ex As Exception
        Finally
            ' A new printing system and link are created on each Print call, so both are
            ' disposed and dropped here.
            If Me.printComp IsNot Nothing Then Me.printComp.Dispose()
            If Me.printSys IsNot Nothing Then Me.printSys.Dispose()
            Me.printSys = Nothing
            Me.printComp = Nothing
        End Try
    End Sub
#End Region

End Class
