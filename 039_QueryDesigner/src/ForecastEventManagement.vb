' Shows forecast event rows in a DevExpress grid, lets the user edit the numeric period columns
' and writes the edits back. Initialize must run first: it stores the definition, connection,
' WHERE clause, scope and history record id, and builds the ForecastGenerator that LoadEvents,
' FormatGrid and SaveEvents all use, while Cleanup releases it. LoadEvents fetches a DataTable for
' the scope, binds it, rebuilds the columns and calls FormatGrid, which turns period field names
' into date captions. The RowCellStyle handler highlights nonzero period cells with one shared
' bold font, which the Disposed handler frees.
Imports DevExpress.XtraGrid.Columns
Imports NorteVo

Public Class ForecastEventManagement

#Region "Object Scope Enumeration"

    ''' <summary>
    ''' Picks which generator query LoadEvents runs and which UpdateFromGridView overload SaveEvents
    ''' calls.
    ''' </summary>
    Public Enum Scope
        SingleForecast
        MultipleForecasts
    End Enum

#End Region

#Region "Private Member Variables"

    Private m_Definition As ForecastDefinition
    Private m_ConnectionObject As DBInstance.DatabaseClasses.ConnectionObject
    Private m_WHERE As String
    Private fgen As ForecastGenerator
    Private m_UsageScope As Scope
    Private m_HistoryRecordId As Integer
    Private m_SkinColor As System.Drawing.Color
    ''' <summary>
    ''' Created on the first highlighted cell and then reused for every later one, so only one Font
    ''' object exists at a time.
    ''' </summary>
    Private m_BoldFont As System.Drawing.Font

#End Region

#Region "Event Handlers"

    Private Sub GridView1_RowCellStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles GridView1.RowCellStyle

        ' Only columns that FormatGrid marked Numeric reach this test, so highlighting follows
        ' FormatGrid's period detection.
        If e.Column.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric Then
            ' Period fields are one letter followed by seven characters, for example "E2023045";
            ' only those starting with "E" are styled. And evaluates both operands, not just the
            ' first.
            If e.Column.FieldName.StartsWith("E") And e.Column.FieldName.Substring(1).Length = 7 Then
                If IsNumeric(e.CellValue) Then
                    ' Zero cells keep the normal row look; any other number, negative included,
                    ' gets the dark gradient with bold yellow text.
                    If e.CellValue <> 0 Then
                        e.Appearance.BackColor = Color.DarkGray
                        e.Appearance.BackColor2 = Color.Black
                        e.Appearance.GradientMode = Drawing2D.LinearGradientMode.Vertical
                        e.Appearance.ForeColor = Color.Yellow
                        If m_BoldFont Is Nothing Then
                            m_BoldFont = New System.Drawing.Font(e.Appearance.Font, Drawing.FontStyle.Bold)
                        End If
                        e.Appearance.Font = m_BoldFont
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Frees the cached bold font with the control; setting the field to Nothing keeps it from
    ''' being reused after disposal.
    ''' </summary>
    Private Sub ForecastEventManagement_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If m_BoldFont IsNot Nothing Then
            m_BoldFont.Dispose()
            m_BoldFont = Nothing
        End If
    End Sub

#End Region


#Region "Constructor"

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        m_Definition = Nothing
        m_ConnectionObject = Nothing
        m_WHERE = Nothing
        m_UsageScope = Scope.SingleForecast

    End Sub

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Must be called before LoadEvents or SaveEvents. SaveEvents uses fgen with no Nothing check,
    ''' and LoadEvents does nothing while fgen is Nothing.
    ''' </summary>
    Public Sub Initialize(ByVal Definition As ForecastDefinition, ByVal ConnObj As DBInstance.DatabaseClasses.ConnectionObject, ByVal WHEREClause As String, ByVal UsageScope As Scope, ByVal HistoryRecordId As Integer)
        m_Definition = Definition
        m_ConnectionObject = ConnObj
        m_WHERE = WHEREClause
        m_UsageScope = UsageScope
        m_HistoryRecordId = HistoryRecordId
        ' Translates ControlDark through the current skin so that focused and selected cells in
        ' FormatGrid match the active theme.
        m_SkinColor = DevExpress.Skins.CommonSkins.GetSkin(LookAndFeel).TranslateColor(SystemColors.ControlDark)
        ' Replaces any earlier generator without calling its CleanUp; Cleanup is the method that
        ' does that.
        fgen = New ForecastGenerator(m_Definition, m_ConnectionObject)
    End Sub

    ''' <summary>
    ''' Calling this a second time does nothing, because fgen is already Nothing.
    ''' </summary>
    Public Sub Cleanup()
        If fgen IsNot Nothing Then
            fgen.CleanUp()
            fgen = Nothing
        End If
    End Sub

    Public Sub LoadEvents()
        Dim dt As DataTable = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor

            If fgen IsNot Nothing Then
                ' The single-forecast query also takes the history record id; the
                ' multiple-forecast query takes only the WHERE clause.
                If m_UsageScope = Scope.SingleForecast Then
                    dt = fgen.GetEventsDataFiltered(m_WHERE, True, m_HistoryRecordId)
                End If

                If m_UsageScope = Scope.MultipleForecasts Then
                    dt = fgen.GetEventsDataMultiple(m_WHERE, True)
                End If

                ' If no table comes back, the grid keeps whatever it showed before.
                If dt IsNot Nothing Then
                    GridControl1.DataSource = dt
                    ' PopulateColumns rebuilds the columns from the new table and drops earlier
                    ' column settings, so FormatGrid has to follow every bind.
                    GridView1.PopulateColumns()
                    FormatGrid()
                End If

            End If
        Catch ex As Exception
            ' Errors are shown in a message box, not passed to the caller; the cursor is reset
            ' before the dialog appears and again in Finally.
            Me.Cursor = Cursors.Default
            bsMessageBox(ex.Message, Constants.vbOKOnly, vbOKOnly, "Error")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Private Methods"

    Private Sub FormatGrid()
        Dim oCol As GridColumn
        Dim s As String = ""
        Dim m_dt As Date
        Try
            ' Batches all the option and column changes into a single redraw, which EndUpdate in
            ' Finally completes.
            GridView1.BeginUpdate()

            'Set Grid Control Options
            GridView1.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always

            GridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False
            GridView1.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False
            ' The view is editable, but the column loop below turns editing off for every column
            ' except recognized period columns.
            GridView1.OptionsBehavior.Editable = True

            GridView1.OptionsCustomization.AllowColumnMoving = False
            GridView1.OptionsCustomization.AllowQuickHideColumns = False
            GridView1.OptionsCustomization.AllowRowSizing = False

            GridView1.OptionsLayout.StoreAllOptions = True

            GridView1.OptionsMenu.EnableColumnMenu = False
            GridView1.OptionsMenu.EnableFooterMenu = False
            GridView1.OptionsMenu.EnableGroupPanelMenu = False

            GridView1.OptionsNavigation.EnterMoveNextColumn = True

            GridView1.OptionsSelection.MultiSelect = True
            GridView1.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CellSelect
            GridView1.OptionsSelection.UseIndicatorForSelection = False

            GridView1.OptionsView.ColumnAutoWidth = False
            GridView1.OptionsView.ShowGroupPanel = False
            GridView1.OptionsView.ShowIndicator = False

            'Set Grid Row Colors
            GridView1.Appearance.Row.BackColor = Color.FloralWhite
            GridView1.Appearance.Row.ForeColor = Color.Black

            GridView1.Appearance.FocusedCell.BackColor = m_SkinColor
            GridView1.Appearance.FocusedCell.ForeColor = Color.Black
            GridView1.Appearance.SelectedRow.BackColor = m_SkinColor
            GridView1.Appearance.SelectedRow.ForeColor = Color.Black


            'Format column captions
            For Each oCol In GridView1.Columns
                ' A period column has an eight-character name whose last seven characters start
                ' with "19" or "20". For "E2023045", s is "2023045": the column gets the numeric
                ' "#0" format and a caption built from JulianToDateTime(2023045). Names of any
                ' other length become read-only, and RECORD_ID is also hidden.
                If oCol.FieldName.Length = 8 Then
                    s = oCol.FieldName
                    s = s.Substring(1)
                    If s.StartsWith("19") Or s.StartsWith("20") Then
                        oCol.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                        oCol.DisplayFormat.FormatString = "#0"
                        ' The edit format is changed only when the column has a real editor, so
                        ' the edit value shows the same "#0" format as the display.
                        If oCol.RealColumnEdit IsNot Nothing Then
                            oCol.RealColumnEdit.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                            oCol.RealColumnEdit.EditFormat.FormatString = "#0"
                        End If

                        ' Daily, weekly and quarterly buckets show a full date, monthly shows "MMM
                        ' yyyy" and yearly shows only the year. Any other grouping keeps the field
                        ' name as the caption.
                        Select Case m_Definition.GroupedIntoType
                            Case ForecastDefinition.GroupedIntoTypes.DailyBuckets
                                ' CInt throws on a suffix such as "20A1234", and the Catch below
                                ' reports it. Comparing with Nothing means comparing with the
                                ' default Date, so a caption is set only for a non-default result.
                                m_dt = fgen.JulianToDateTime(CInt(s))
                                If m_dt <> Nothing Then
                                    oCol.Caption = Format(m_dt, "MM/dd/yyyy")
                                End If
                            Case ForecastDefinition.GroupedIntoTypes.WeeklyBuckets
                                m_dt = fgen.JulianToDateTime(CInt(s))
                                If m_dt <> Nothing Then
                                    oCol.Caption = Format(m_dt, "MM/dd/yyyy")
                                End If
                            Case ForecastDefinition.GroupedIntoTypes.MonthlyBuckets
                                m_dt = fgen.JulianToDateTime(CInt(s))
                                If m_dt <> Nothing Then
                                    oCol.Caption = Format(m_dt, "MMM yyyy")
                                End If
                            Case ForecastDefinition.GroupedIntoTypes.QuarterlyBuckets
                                m_dt = fgen.JulianToDateTime(CInt(s))
                                If m_dt <> Nothing Then
                                    oCol.Caption = Format(m_dt, "MM/dd/yyyy")
                                End If
                            Case ForecastDefinition.GroupedIntoTypes.YearlyBuckets
                                m_dt = fgen.JulianToDateTime(CInt(s))
                                If m_dt <> Nothing Then
                                    oCol.Caption = Format(m_dt, "yyyy")
                                End If
                        End Select

                    Else
                        oCol.OptionsColumn.AllowEdit = False
                    End If
                Else
                    oCol.OptionsColumn.AllowEdit = False

                    If oCol.FieldName = "RECORD_ID" Then oCol.Visible = False

                End If
            Next

            ' Runs after the captions are set, so each column width fits its date text and not the
            ' raw field name.
            GridView1.BestFitColumns()

        Catch ex As Exception
            bsMessageBox(ex.Message, Constants.vbOKOnly, vbOKOnly, "Error")
        Finally
            ' Errors while formatting are reported to the user. EndUpdate still runs, so the grid redraws,
            ' possibly only partly formatted.
            GridView1.EndUpdate()
        End Try

    End Sub


    ''' <summary>
    ''' Parses an exact yyyyMMdd string, for example "20230415" becomes 15 April 2023. Input that
    ''' does not parse returns the default Date and does not throw.
    ''' </summary>
    Private Function YYYYMMDDToDate(ByVal DateString As String) As Date

        Dim m_Date As Date = Nothing
        Dim oProvider As New System.Globalization.DateTimeFormatInfo
        Try
            m_Date = Date.ParseExact(DateString, "yyyyMMdd", oProvider)
        Catch ex As Exception

        End Try

        Return m_Date

    End Function

    Public Function SaveEvents() As String
        ' sMsg is passed only to the multiple-forecast overload, so in single-forecast scope the
        ' result is always an empty string.
        Dim sMsg As String = ""
        If m_UsageScope = Scope.SingleForecast Then
            ' GetRowHandle(0) is the handle of the first visible row, passed together with the
            ' same WHERE clause that LoadEvents used.
            fgen.UpdateFromGridView(GridView1, GridView1.GetRowHandle(0), m_WHERE, ForecastGenerator.TableToUpdate.Events)
        End If

        If m_UsageScope = Scope.MultipleForecasts Then
            fgen.UpdateFromGridView(GridView1, ForecastGenerator.TableToUpdate.Events, sMsg)
        End If

        Return sMsg
    End Function

#End Region

End Class
