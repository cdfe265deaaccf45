' Pivot report form behaviour for editing column header captions, showing selection totals and the
' last run log, tracking failed function names, and opening, creating and exporting workbook
' packages. Opening a package reads the report definition through the report manager and loads it
' offline, then applies the package's configuration by hiding the export and clipboard buttons.
' Exporting walks every view tab in turn: it selects the tab so the grid and chart show that view,
' writes the grid to an Excel file, and collects one export record per tab. The export record
' holds the grid file plus the chart image, filters, parameters and view titles. A print-only
' drawing handler paints field values on white when the form's white print flag is set.
Imports DevExpress.XtraPivotGrid
Imports System.Windows.Forms
Imports System.Drawing
Imports DevExpress.XtraEditors
Imports DevExpress.XtraCharts
Imports BrasaZa
Imports NorteVo
Imports System.Collections
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

Namespace QueryDesignObjects
Partial Public Class PivotReportForm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Lets the user retitle a pivot field from a context menu item whose Tag must hold the
    ''' PivotGridField; any other Tag type makes DirectCast throw. A multi-line caption is shown in
    ''' the dialog with each CR+LF written as "&lt;br&gt;" and converted back on save. Example: if
    ''' the user enters "Sales&lt;br&gt;Q1&lt;br&gt;2nd" and the count returned for "&lt;br&gt;" is
    ''' 2, the caption gets two CR+LF breaks and ColumnValueLineCount becomes 3.
    ''' </summary>
    Private Sub EditColumnHeader_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim GNF As GetNameForm
        Dim mnu As DevExpress.Utils.Menu.DXMenuItem = Nothing
        Dim field As DevExpress.XtraPivotGrid.PivotGridField = Nothing
        Dim NewHeaderText As String = ""
        Dim BR As String = CChar(vbCr).ToString & CChar(vbLf).ToString  'vbCr & vbLf
        Dim NumLines As Integer = 0

        mnu = DirectCast(sender, DevExpress.Utils.Menu.DXMenuItem)

        If mnu IsNot Nothing AndAlso mnu.Tag IsNot Nothing Then
            'The user can add options to menu items by using their Tag
            field = DirectCast(mnu.Tag, PivotGridField)

            If field IsNot Nothing Then
                GNF = New GetNameForm
                GNF.Setup("Header Text: ", "Change Column Header Text")
                If field.Caption.Contains(BR) Then
                    NewHeaderText = field.Caption
                    NewHeaderText = NewHeaderText.Replace(BR, "<br>")
                    GNF.Value = NewHeaderText
                Else : GNF.Value = field.Caption
                End If
                GNF.Text = "Field: " & field.FieldName
                GNF.ShowDialog()
                ' Nothing changes unless the dialog reports success, so cancelling keeps the old
                ' caption and line count.
                If GNF.Status = True Then
                    NumLines = CountStringOccurrences(GNF.NewName, "<br>")
                    If NumLines > 0 Then
                        'multi line
                        NewHeaderText = GNF.NewName
                        NewHeaderText = NewHeaderText.Replace("<br>", BR)
                        field.ColumnValueLineCount = NumLines + 1
                        field.Caption = NewHeaderText
                    Else
                        'single line
                        field.ColumnValueLineCount = 1
                        field.Caption = GNF.NewName
                    End If
                End If
            End If
        End If
    End Sub

    Public Sub ShowZENTAVIOLog()
        Dim Viewer As ZENTAVIOLogViewer
        Dim bShown As Boolean = False

        ' bShown is set before the viewer is built. If building or showing the viewer throws, the
        ' error is swallowed and the "no log" message is not shown either.
        Try
            If m_Report IsNot Nothing AndAlso m_Report.DatasetManager IsNot Nothing AndAlso m_Report.DatasetManager.LastRunZENTAVIOLogEvents IsNot Nothing Then
                bShown = True
                Viewer = New ZENTAVIOLogViewer(m_Report.DatasetManager.LastRunZENTAVIOLogEvents.GetDataTable(9999999))
                Viewer.ShowDialog()
            End If
        Catch ex As Exception
            'ignore errors here
        Finally
            Viewer = Nothing
        End Try

        If bShown = False Then
            bsMessageBox("There is no log available at this time. Please execute this Dataset first, then you can view the resulting log", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Validation")
        End If
    End Sub

    Private Sub grd_FocusedCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grd.FocusedCellChanged
        ' Clears the totals caption when focus moves. The next selection change fills it in again.
        lblSummation.Caption = ""
    End Sub

    ''' <summary>
    ''' Shows the sum, count and average of the selected cells at the bottom of the form; the
    ''' caption is left blank when they cannot be worked out.
    ''' </summary>
    Private Sub grd_CellSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grd.CellSelectionChanged
        Try
            ' Blanking first means a failure inside GetSummationText, such as CDec on a
            ' non-numeric cell, leaves an empty caption rather than stale totals.
            lblSummation.Caption = ""
            lblSummation.Caption = GetSummationText(grd)
        Catch ex As Exception
            lblSummation.Caption = ""
        End Try
    End Sub

    ''' <summary>
    ''' Adds up the data cells in the multi-selection, plus the focused cell when it lies outside
    ''' the selection rectangle. Only cells whose RowValueType is Value are counted, so total rows
    ''' and columns are skipped. Example: cells of 10, 20 and 30 give "Sum = 60.00     Average =
    ''' 20.00     Count = 3". A value such as 1234.5 is formatted as "1,234.50".
    ''' </summary>
    Private Function GetSummationText(ByVal Grid As PivotGridControl) As String
        Dim Sum As Decimal = 0
        Dim Count As Decimal = 0
        Dim Avg As Decimal = 0
        Dim s As String = ""

        Dim dec As Decimal = 0
        Dim CellData As PivotCellEventArgs = Nothing
        Dim FocusedCellIsInTheSelectionRectangle As Boolean

        For Each point As Point In Grid.Cells.MultiSelection.SelectedCells
            CellData = Grid.Cells.GetCellInfo(point.X, point.Y)
            If CellData.RowValueType = PivotGridValueType.Value Then
                dec = CDec(CellData.Value)
                Sum += dec
                Count += 1
            End If
        Next

        ' In case the focused cell is not inside the selection rectangle,
        ' do not forget to obtain the data for it separately.
        FocusedCellIsInTheSelectionRectangle = Grid.Cells.Selection.Contains(Grid.Cells.FocusedCell)
        If FocusedCellIsInTheSelectionRectangle = False Then
            CellData = Grid.Cells.GetFocusedCellInfo()
            If CellData.RowValueType = PivotGridValueType.Value Then
                dec = CDec(CellData.Value)
                Sum += dec
                Count += 1
            End If
        End If

        ' With no data cells selected, Count is 0, so the division is skipped and Average is shown
        ' as 0.00.
        If Count > 0 Then
            Avg = Sum / Count
        End If

        s = "Sum = " & Format(Sum, "###,###,##0.00") & "     Average = " & Format(Avg, "###,###,##0.00") & "     Count = " & Format(Count, "###,###,##0")
        Return (s)
    End Function

    Private Sub ClearErroredFunctionsList()
        'BugFix #475

        m_ErroredFunctions = Nothing
        ' Replacing the table, rather than clearing it, gives later additions a fresh empty set.
        m_ErroredFunctions = New Hashtable
    End Sub

    ''' <summary>
    ''' Records a function name once. The key and the value are both the name, and the presence
    ''' check avoids the exception Hashtable.Add raises on a duplicate key.
    ''' </summary>
    Private Sub AddToErroredFunctionsList(ByVal FunctionName As String)
        'BugFix #475

        If m_ErroredFunctions Is Nothing Then
            m_ErroredFunctions = New Hashtable
        End If
        If m_ErroredFunctions(FunctionName) Is Nothing Then
            m_ErroredFunctions.Add(FunctionName, FunctionName)
        End If
    End Sub

    Private Function IsErroredFunction(ByVal FunctionName As String) As Boolean
        'BugFix #475
        Dim res As Boolean = False
        ' The Hashtable indexer returns Nothing for an absent key, so an unknown name yields
        ' False.
        If m_ErroredFunctions(FunctionName) IsNot Nothing Then
            res = True
        End If
        Return res
    End Function

    Public Sub CreateWorkbookPackage(ByVal CurrentUserName As String)
        Dim Mgr As Documents.ValtaTecOlapReportManager

        If m_Report IsNot Nothing Then
            Try
                Mgr = New Documents.ValtaTecOlapReportManager
                ' The layout of the tab currently shown is saved first, so the package reflects
                ' what is on screen.
                If ViewTabs.SelectedTabPage IsNot Nothing Then
                    SaveViewLayout(ViewTabs.SelectedTabPage)
                End If
                Mgr.ReportDocument = m_Report
                Try
                    Mgr.CreateWorkbookPackage(CurrentUserName)
                Finally
                    ' Cleanup runs whether packaging succeeds or throws. The outer Catch then
                    ' shows any error message.
                    Mgr.Cleanup()
                End Try
            Catch ex As Exception
                bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Lets the report manager pick and open a package, then loads its definition in offline mode.
    ''' FolderPath is checked after the call: Nothing is treated like "CLOSE", and either one
    ''' returns False without loading anything. Otherwise, the text read from that path is passed to
    ''' LoadDocument.
    ''' </summary>
    Public Function OpenWorkbookPackage() As Boolean
        Dim Mgr As Documents.ValtaTecOlapReportManager
        Dim Status As String = ""
        Dim File As String = ""
        Dim FolderPath As String = ""
        Dim Definition As String = ""
        Dim Result As Boolean = True
        Dim DSSC As New DSSConfiguration
        Dim bPause As Boolean = False

        Try
            Mgr = New Documents.ValtaTecOlapReportManager
            Status = Mgr.OpenWorkbookPackage(FolderPath, File, DSSC)
            If FolderPath Is Nothing Then FolderPath = "CLOSE"
            If FolderPath = "CLOSE" Then
                Result = False
                GoTo Get_Out
            Else
                Result = True
                Definition = Mgr.ReadFromTextFile(FolderPath, Nothing)
                LoadDocument(Definition, "", m_CurUserName, -1, Status, True, Documents.BlueSkyOlapReport.ConnectivityTypes.Offline, bPause)
                If m_Report IsNot Nothing Then
                    ' The package configuration is kept on the loaded report. Buttons are only
                    ' ever hidden here, never re-shown, so a form that previously opened a
                    ' restricted package keeps them hidden.
                    m_Report.DSSConfig = DSSC
                    'set button enable states
                    If DSSC.CanExport = False Then btnExport.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    If DSSC.CanClipboard = False Then btnCopyChartToClipboard.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                End If
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
Get_Out:
        Return Result
    End Function

    ''' <summary>
    ''' Same flow as the parameterless overload, but the package file is given by the caller and
    ''' passed to the manager together with an extra True flag.
    ''' </summary>
    Public Function OpenWorkbookPackage(ByVal DSSFile As String) As Boolean
        Dim Mgr As Documents.ValtaTecOlapReportManager
        Dim Status As String = ""
        Dim File As String = ""
        Dim FolderPath As String = ""
        Dim Definition As String = ""
        Dim Result As Boolean = True
        Dim DSSC As New DSSConfiguration
        Dim bPause As Boolean = False

        Try
            Mgr = New Documents.ValtaTecOlapReportManager
            Status = Mgr.OpenWorkbookPackage(DSSFile, FolderPath, File, DSSC, True)
            ' An unset path is mapped to the same "CLOSE" marker, so both cases stop before any
            ' document is loaded.
            If FolderPath Is Nothing Then FolderPath = "CLOSE"
            If FolderPath = "CLOSE" Then
                Result = False
                GoTo Get_Out
            Else
                Result = True
                Definition = Mgr.ReadFromTextFile(FolderPath, Nothing)
                LoadDocument(Definition, "", m_CurUserName, -1, Status, True, Documents.BlueSkyOlapReport.ConnectivityTypes.Offline, bPause)
                If m_Report IsNot Nothing Then
                    m_Report.DSSConfig = DSSC
                    'set button enable states
                    If DSSC.CanExport = False Then btnExport.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    If DSSC.CanClipboard = False Then btnCopyChartToClipboard.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                End If
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
Get_Out:
        Return Result
    End Function

    ''' <summary>
    ''' Edits the report type and description through the new-report dialog in workbook mode, with
    ''' the layout type fixed to OLAP and not changeable. Changes are copied back only when the
    ''' dialog reports success.
    ''' </summary>
    Private Sub btnWorkbookProperties_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnWorkbookProperties.ItemClick
        Dim Props As NewOlapReport

        Try
            Props = New NewOlapReport
            Props.WorkbookDialogHeader = "Workbook Properties"
            Props.ReportType = m_Report.ReportType
            Props.LayoutType = Documents.BlueSkyOlapReport.LayoutTypes.OLAP
            Props.LayoutTypeEnabled(False)
            Props.HideChartCheckVisible(False)
            Props.Description = m_Report.ReportDescription
            ' When the current user is not the report owner, the dialog fields are locked.
            If m_Report.OwnerId <> m_Report.CurrentUserId Then
                Props.LockFields(True)
            End If

            Props.ShowDialog()

            If Props.Status = True Then
                m_Report.ReportType = Props.ReportType
                m_Report.ReportDescription = Props.Description
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Exports every view tab to its own Excel file under TempPackages in the application folder.
    ''' Each successfully written tab adds one ExportRecord to FileList. If an exception stops the
    ''' loop, the records already added stay in the list and the error is shown.
    ''' </summary>
    Public Sub ExportAllReports(ByRef FileList As ArrayList, ByVal UseNativeFormat As Boolean, ByVal UseWhiteCellSkin As Boolean, ByVal FileExt As String)
        'called from the file export dialog when all tabs/reports option is selected
        Dim ER As ExportRecord

        Dim DefaultFolder As String = ""
        Dim Tab As DevExpress.XtraTab.XtraTabPage
        Dim View As Documents.BlueSkyOlapReportView
        Dim ms As System.IO.MemoryStream = Nothing

        Dim XlsOptions As DevExpress.XtraPrinting.XlsExportOptions
        Dim XlsxOptions As DevExpress.XtraPrinting.XlsxExportOptions
        Dim path As String = ""
        Dim Params As ArrayList
        Dim item As String
        Dim SheetName As String = ""

        Try
            ShowLoadingPanel("Building Excel Worksheets")

            DefaultFolder = AppDomain.CurrentDomain.BaseDirectory
            ' Makes sure the base folder ends with a backslash before "TempPackages\" is appended.
            If DefaultFolder(DefaultFolder.Length - 1) <> "\" Then
                DefaultFolder = DefaultFolder & "\"
            End If
            DefaultFolder = DefaultFolder & "TempPackages\"

            For Each Tab In ViewTabs.TabPages
                ' Selecting the tab and pumping messages lets the grid and chart switch to that
                ' tab's view before they are exported.
                ViewTabs.SelectedTabPage = Tab
                System.Windows.Forms.Application.DoEvents()

                XlsOptions = New DevExpress.XtraPrinting.XlsExportOptions
                XlsxOptions = New DevExpress.XtraPrinting.XlsxExportOptions
                If UseNativeFormat = True Then
                    XlsOptions.TextExportMode = DevExpress.XtraPrinting.TextExportMode.Value
                    XlsxOptions.TextExportMode = DevExpress.XtraPrinting.TextExportMode.Value
                Else : XlsOptions.TextExportMode = DevExpress.XtraPrinting.TextExportMode.Text
                    XlsxOptions.TextExportMode = DevExpress.XtraPrinting.TextExportMode.Text
                End If
                ' Resets each field's native formatting before every export, so cell-level
                ' function fields are always exported as formatted text.
                SetupFieldLevelNativeFormats()

                ' Normalises the extension. Nothing, blank or unknown values become ".XLSX", and
                ' ".xls" becomes ".XLS". Because FileExt is a parameter, the normalised value
                ' carries over to later tabs.
                If FileExt Is Nothing Then FileExt = ".XLSX"
                If FileExt.Trim = "" Then FileExt = ".XLSX"
                FileExt = FileExt.ToUpper
                If FileExt <> ".XLS" And FileExt <> ".XLSX" Then FileExt = ".XLSX"

                SheetName = Tab.Text & " - " & m_Report.ReportName

                XlsOptions.SheetName = SheetName
                XlsxOptions.SheetName = SheetName
                ' Example: tab "Q1" and report "Sales" give "<base>\TempPackages\Q1_Sales.XLSX",
                ' assuming StripSpecialChars leaves those names unchanged.
                path = DefaultFolder & StripSpecialChars(Tab.Text) & "_" & StripSpecialChars(m_Report.ReportName) & FileExt
                If UseWhiteCellSkin = True Then
                    ' The white print appearance is set on the shared grid and is not reverted
                    ' here, so it also stays in effect for later tabs and later prints.
                    grd.OptionsPrint.UsePrintAppearance = True
                    grd.AppearancePrint.FieldHeader.BackColor = Color.White
                    grd.AppearancePrint.FieldValue.BackColor = Color.White
                    grd.AppearancePrint.FieldValueGrandTotal.BackColor = Color.White
                    grd.AppearancePrint.FieldValueTotal.BackColor = Color.White
                    grd.AppearancePrint.GrandTotalCell.BackColor = Color.White
                    grd.AppearancePrint.TotalCell.BackColor = Color.White
                    grd.AppearancePrint.Cell.BackColor = Color.White
                    grd.AppearancePrint.CustomTotalCell.BackColor = Color.White
                End If

                Select Case FileExt
                    Case ".XLS"
                        grd.ExportToXls(path, XlsOptions)
                    Case ".XLSX"
                        grd.ExportToXlsx(path, XlsxOptions)
                End Select


                ER = New ExportRecord
                ER.FileName = path
                ER.TabName = SheetName
                ER.Filters = BuildCurrentFiltersArrayForExcelOutput()
                View = m_Report.Views.ItemData(Tab.Text)
                If View IsNot Nothing Then
                    ER.ShowViewTitles = View.ShowViewTitles
                    ER.ViewTitleText1 = View.ViewTitleText1
                    ER.ViewTitleColor1 = View.ViewTitleColor1
                    ER.ViewTitleFontSize1 = View.ViewTitleFontSize1
                    ER.ViewTitleText2 = View.ViewTitleText2
                    ER.ViewTitleColor2 = View.ViewTitleColor2
                    ER.ViewTitleFontSize2 = View.ViewTitleFontSize2
                End If

                ms = New System.IO.MemoryStream
                Try
                    ' Exports the chart as it looks for the current tab. A failed export only
                    ' drops the chart from this record.
                    Chart.ExportToImage(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                    If ms IsNot Nothing Then
                        ' The stream is rewound so whoever reads the record starts at the image's
                        ' first byte. The stream is handed to the record and is not closed here.
                        ms.Seek(0, System.IO.SeekOrigin.Begin)
                        ER.TheChart = ms
                    End If
                Catch ex As Exception
                    ER.TheChart = Nothing
                End Try

                Try
                    ER.Parameters = GetCurrentParameters()
                    If ER.Filters Is Nothing Then ER.Filters = New ArrayList
                    ' Parameter lines are appended to the filter list under a "Parameters:"
                    ' heading line. Errors in this step only leave the parameters out.
                    Params = BuildCurrentParametersArrayForExcelOutput(ER.Parameters)
                    If Params IsNot Nothing Then
                        If Params.Count > 0 Then
                            ER.Filters.Add("Parameters:")
                            For Each item In Params
                                ER.Filters.Add(item)
                            Next
                        End If
                    End If
                Catch ex As Exception
                    'ignore errors here...
                End Try

                Try
                    If m_Report.LastRefreshedOn IsNot Nothing Then
                        ER.LastRefreshedDate = m_Report.LastRefreshedOn
                    End If
                Catch ex As Exception
                    'ignore errors here...
                End Try


                FileList.Add(ER)
            Next


        Catch ex As Exception
            HideLoadingPanel()
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            HideLoadingPanel()
        End Try
    End Sub

    ''' <summary>
    ''' Returns every field to default native formatting, then turns native formatting off only for
    ''' "bsFnX" fields backed by a cell-level function. The function is looked up first by the full
    ''' field name, then by the name with the prefix removed. Any error ends the pass silently, so
    ''' some fields may keep the default setting.
    ''' </summary>
    Private Sub SetupFieldLevelNativeFormats()
        'DE756
        Dim field As PivotGridField
        Dim FC As PivotGridFunction

        Try
            'First, set all fields to UseDefaultFormatting
            For Each field In grd.Fields
                field.UseNativeFormat = DevExpress.Utils.DefaultBoolean.[Default]
            Next

            'Next, find the cell level function fields and turn off UseDefaultFormatting bugfix 578
            For Each field In grd.Fields
                If field.FieldName.StartsWith("bsFnX") Then
                    FC = m_Report.Functions.ItemData(field.FieldName)
                    If FC Is Nothing Then FC = m_Report.Functions.ItemData(field.FieldName.Replace("bsFnX", ""))
                    If FC IsNot Nothing Then
                        If FC.FunctionType = PivotGridFunction.FunctionTypes.CellLevel Then
                            field.UseNativeFormat = DevExpress.Utils.DefaultBoolean.[False]
                        End If
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns False on the first dataset world whose path is not a key in the access table, and
    ''' sets BadWorld to that path's file name without extension, e.g. "C:\W\Sales.wld" gives
    ''' "Sales". With a Nothing table or no worlds, the result is True. Errors are swallowed and the
    ''' result reached so far is returned.
    ''' </summary>
    Public Function DoesUserHaveAccessToDatasetWorlds(ByVal WorldPathsUserHasAccessTo As Hashtable, ByRef BadWorld As String) As Boolean
        Dim Worlds As ArrayList
        Dim World As String = ""
        Dim Result As Boolean = True

        Try
            Worlds = m_Report.GetDatasetWorlds
            If Worlds IsNot Nothing AndAlso Worlds.Count > 0 Then
                For Each World In Worlds
                    If WorldPathsUserHasAccessTo IsNot Nothing AndAlso WorldPathsUserHasAccessTo(World) Is Nothing Then
                        BadWorld = System.IO.Path.GetFileNameWithoutExtension(World)
                        Result = False
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception

        End Try

        Return Result
    End Function

    Private Sub grd_CustomDrawFieldValue(sender As Object, e As DevExpress.XtraPivotGrid.PivotCustomDrawFieldValueEventArgs) Handles grd.CustomDrawFieldValue
        'BugFix #549 - Add ability for special print rendering
        'this handles the special PRINT CELL SKIN LAYOUT capability for printing
        If Not m_UseWhitePrintView Then Exit Sub
        If e.Field Is Nothing Then Exit Sub

        ' The pen is built from the form's grid-line colour and is disposed right after the border
        ' is drawn.
        Dim Pen As System.Drawing.Pen = New System.Drawing.Pen(m_GridLinesColor)

        'These actions prevent "double borders" from appearing in the reports as was happening with custom formatted columns
        e.Graphics.FillRectangle(System.Drawing.Brushes.White, New System.Drawing.Rectangle(e.Bounds.Left, e.Bounds.Top, e.Bounds.Width, e.Bounds.Height))
        ' The border rectangle starts one pixel higher than the filled area, so it overlaps the
        ' line drawn by the cell above.
        e.Graphics.DrawRectangle(Pen, New System.Drawing.Rectangle(e.Bounds.Left, e.Bounds.Top - 1, e.Bounds.Width, e.Bounds.Height))
        Pen.Dispose()

        ' The caption is always drawn in black over the white fill, using the field's font and
        ' string format.
        e.Painter.DrawCaption(e.Info, e.DisplayText, e.Appearance.Font, System.Drawing.Brushes.Black, e.Info.CaptionRect, e.Info.Appearance.GetStringFormat)

        ' Marking the event handled stops the grid's default painting from drawing over the custom
        ' cell.
        e.Handled = True
    End Sub

End Class
End Namespace
