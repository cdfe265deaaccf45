' Runs the pivot report form's toolbar menus: decimal formatting of the focused data field,
' export, print and preview, grid view options, where data items sit, and chart type, palette and
' transparency. Most option handlers copy a check item's Checked state onto grd.OptionsView, and
' paired items (near/far totals, row/column data area) set each other to the opposite state. Print
' creates printSys and printComp and keeps them in fields, so PreviewFormEx_FormClosed can save
' page settings back to the view named in m_CurrentView and then release both. Chart settings are
' kept per view, looked up by the selected tab's text. InitChartPalette needs the palette menu
' items that CreatePalettesMenu adds.
Imports QueryDesigner.Documents
Imports QueryDesigner.Documents.BlueSkyOlapReport
Imports QueryDesigner.Documents.BlueSkyOlapReportGrids
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Customization
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrintingLinks
Imports NorteVo
Imports BrasaZa


Namespace QueryDesignObjects
Partial Public Class PivotReportForm
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Private Variables "

#End Region

#Region " Controls "

#End Region


#Region " Options Menu "

    ''' <summary>
    ''' Rebuilds the focused data field's number format with NumToSubtract fewer decimals, keeping
    ''' its thousands separator and any $ or € symbol. Example: "$##,###,###,##0.00" with
    ''' NumToSubtract 1 gives 2 decimals from GuessDecimals, then 1, so the format becomes
    ''' "$##,###,###,##0.0". A negative NumToSubtract adds decimals instead. Any other text in the
    ''' old format, such as a negative section, is not carried over. Any error leaves the field as
    ''' it was, with no message.
    ''' </summary>
    Private Sub SubtractDecimals(ByVal NumToSubtract As Integer)
        Dim DecimalPlaces As Integer = 0
        Dim CurrencySymbol As String = ""
        Dim Fld As PivotGridField = Nothing
        Dim bUseComma As Boolean = True

        Try
            ' The field comes from whichever cell has focus; when it has no data field, nothing
            ' below runs.
            Dim pce As PivotCellEventArgs = grd.Cells.GetFocusedCellInfo
            Fld = pce.DataField

            ' A field with no format object or no format string is left unchanged, so only formats
            ' already set can be changed here.
            If Fld Is Nothing = False Then
                If Fld.CellFormat Is Nothing = False Then
                    If Fld.CellFormat.FormatString Is Nothing = False Then

                        'Get Number of decimals currently set
                        DecimalPlaces = GuessDecimals(Fld.CellFormat.FormatString)

                        'Set the format to number
                        Fld.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric

                        ' The separator is kept when the old format had any comma at all.
                        If Fld.CellFormat.FormatString.Contains(",") = True Then
                            bUseComma = True
                        Else
                            bUseComma = False
                        End If

                        ' The euro check runs second, so a format holding both symbols becomes a
                        ' euro format.
                        If Fld.CellFormat.FormatString.Contains("$") = True Then
                            CurrencySymbol = "$"
                        End If

                        If Fld.CellFormat.FormatString.Contains("€") = True Then
                            CurrencySymbol = "€"
                        End If

                        ' Clamped at zero, so subtracting past the last decimal gives a
                        ' whole-number format with no dot.
                        DecimalPlaces = DecimalPlaces - NumToSubtract
                        If DecimalPlaces < 0 Then DecimalPlaces = 0
                        ' Each branch uses the same integer pattern, with or without group commas,
                        ' and only the prefix differs.
                        Select Case CurrencySymbol
                            Case "$"
                                If bUseComma Then
                                    Fld.CellFormat.FormatString = "$##,###,###,##0" + BuildDecimals(DecimalPlaces)
                                Else
                                    Fld.CellFormat.FormatString = "$##########0" + BuildDecimals(DecimalPlaces)
                                End If
                            Case "€"
                                If bUseComma Then
                                    Fld.CellFormat.FormatString = "€##,###,###,##0" + BuildDecimals(DecimalPlaces)
                                Else
                                    Fld.CellFormat.FormatString = "€##########0" + BuildDecimals(DecimalPlaces)
                                End If
                            Case Else
                                If bUseComma Then
                                    Fld.CellFormat.FormatString = "##,###,###,##0" + BuildDecimals(DecimalPlaces)
                                Else
                                    Fld.CellFormat.FormatString = "##########0" + BuildDecimals(DecimalPlaces)
                                End If
                        End Select


                    End If
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Counts the decimals in a format string as the number of characters after the last dot in its
    ''' first section. Example: "#,##0.00;(#,##0.00)" keeps "#,##0.00", and its text after the dot
    ''' is "00", so the result is 2. Every character after the dot counts, including any suffix
    ''' text.
    ''' </summary>
    Private Function GuessDecimals(ByVal sFormatString As String) As Integer
        Dim aryFmt() As String
        Dim sFmt As String = ""

        Try
            ' A format with no dot has no decimals; this also returns before the split below.
            If sFormatString.Contains(".") = False Then Return 0
            ' Only the part before the first semicolon, the positive section, is measured.
            If sFormatString.Contains(";") = True Then
                aryFmt = sFormatString.Split(CChar(";"))
                sFmt = aryFmt(0)
            Else
                sFmt = sFormatString
            End If
            aryFmt = sFmt.Split(CChar("."))
            ' The last split piece is used, so with several dots only the text after the final one
            ' counts.
            sFmt = aryFmt(aryFmt.GetUpperBound(0))
            Return sFmt.Length

        Catch ex As Exception
            ' Any failure, such as a null string, counts as zero decimals.
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns a dot followed by NumDecimals zeros, e.g. 3 gives ".000". Zero or a negative count
    ''' gives an empty string, so no dot is added.
    ''' </summary>
    Private Function BuildDecimals(ByVal NumDecimals As Integer) As String
        Dim sRet As String = ""
        Dim i As Integer
        If NumDecimals > 0 Then
            sRet = "."
            For i = 1 To NumDecimals
                sRet = sRet + "0"
            Next
        Else
            sRet = ""
        End If
        Return sRet
    End Function

#End Region

#Region " Export Menu "

    ''' <summary>
    ''' Each export button passes its format's index as the wizard's starting type: 0 Excel, 1 text,
    ''' 2 PDF, 3 HTML, 4 XML.
    ''' </summary>
    Private Sub bbExportToExcel_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbExportToExcel.ItemClick
        ExportData(0)
    End Sub
    Private Sub btnExportToText_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnExportToText.ItemClick
        ExportData(1)
    End Sub
    Private Sub btnExportToPDF_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnExportToPDF.ItemClick
        ExportData(2)
    End Sub
    Private Sub btnExportToHTML_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnExportToHTML.ItemClick
        ExportData(3)
    End Sub
    Private Sub btnExportToXML_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnExportToXML.ItemClick
        ExportData(4)
    End Sub

    ''' <summary>
    ''' Opens the export wizard on the grid with the chosen format preselected. The wizard's own
    ''' prompt to open the file is turned off because this method asks itself, and only after the
    ''' wizard reports Status True.
    ''' </summary>
    Private Sub ExportData(ByVal TypeIndex As Integer)
        Dim frm As ExportGridDataWizard

        Try
            frm = New ExportGridDataWizard
            frm.AskToOpenExportedFile = False

            ' Called before the grid is handed to the wizard, so the export runs after it.
            SetupFieldLevelNativeFormats()

            frm.Grid = grd
            frm.StartingTypeIndex = TypeIndex
            frm.ShowDialog()
            If frm.Status = True Then
                ' Lets pending window messages run after the dialog closes, before the question
                ' box appears.
                Application.DoEvents()
                If bsMessageBox("Export has completed!" & vbNewLine & vbNewLine & _
                    "Would you like to open the file?", bsMsgBox.Buttons.YES_NO, bsMsgBox.MsgBoxStyle.Question, "Export") = bsMsgBox.ReturnValues.YES Then
                    ' Failure to launch the exported file is ignored here, so it is not reported
                    ' as an export error.
                    Try
                        Dim p As New NorteVo.IxviVio.RSIProcess(frm.FileName, "")
                        p.RunNoWait()
                        p = Nothing
                    Catch ex As Exception
                        'Nothing to do
                    End Try
                End If
            End If
        Catch ex As Exception
            ' Errors from building or running the wizard are shown with their message, not
            ' rethrown.
            bsMessageBox(ex.Message, , , "Error")
        End Try

        frm = Nothing
    End Sub

#End Region

#Region " Print Menu "

    ''' <summary>
    ''' Prints or previews grd, using the page settings saved on the view named CurrentView. For a
    ''' report loaded in DSSReportFile mode, a DSSConfig with CanPrint False stops the call after a
    ''' message. Nothing prints or previews when grd reports that printing is not available.
    ''' </summary>
    Public Sub Print(ByVal CurrentView As String, ByVal Preview As Boolean)
        Dim sViewTitle As String = ""

        Try

            If m_Report Is Nothing = False Then
                If m_Report.InitMode = BlueSkyOlapReport.InitModes.DSSReportFile Then
                    If m_Report.DSSConfig Is Nothing = False Then
                        If m_Report.DSSConfig.CanPrint = False Then
                            bsMessageBox("The sender of this Workbook has disabled the Print functionality", , bsMsgBox.MsgBoxStyle.Question, "Not Available")
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' A new printing system and link are made on each call and kept in fields, so the
            ' preview-close handler works on the same objects.
            printSys = New PrintingSystem()
            printComp = New PrintableComponentLink()
            printComp.PrintingSystem = printSys
            printComp.Component = grd

            ' When the preview window closes, the page settings chosen there are written back to
            ' the view.
            AddHandler CType(printComp.PrintingSystem.PreviewFormEx, System.Windows.Forms.Form).FormClosed, New FormClosedEventHandler(AddressOf PreviewFormEx_FormClosed)

            ' Stored for PreviewFormEx_FormClosed, which reads it after this method has returned;
            ' null is normalised to an empty string.
            m_CurrentView = CurrentView
            If m_CurrentView Is Nothing Then m_CurrentView = ""
            If m_CurrentView <> "" Then
                ' Page settings and view data are both looked up by view name; an empty name skips
                ' this and the defaults are used.
                Dim ps As ReportPrintSettings = m_Report.Views.GetPrinterSettings(m_CurrentView)
                Dim BSV As BlueSkyOlapReportView = m_Report.Views.ItemData(m_CurrentView)
                If ps Is Nothing = False Then
                    If BSV Is Nothing = False Then
                        sViewTitle = BSV.ViewTitleText1
                        If sViewTitle Is Nothing Then sViewTitle = ""
                        ' A blank view title falls back to the view name, so the page header is
                        ' never left empty when the view exists.
                        If sViewTitle.Trim = "" Then
                            sViewTitle = m_CurrentView
                        End If
                    End If
                    ' Applied only when the view has stored settings; if the view data is missing,
                    ' the title stays empty.
                    ps.Apply(printComp, sViewTitle)
                End If
            End If

            ' The document has to be built before either ShowPreview or Print.
            printComp.CreateDocument()
            If Preview Then
                If grd.IsPrintingAvailable Then
                    printComp.ShowPreview()
                End If
            Else
                If grd.IsPrintingAvailable Then
                    printSys.Print()
                End If
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Saves the page settings left in printComp after preview into the current view, then clears
    ''' printSys and printComp. The Finally clears them even when saving fails. With no current view
    ''' name, nothing is saved.
    ''' </summary>
    Private Sub PreviewFormEx_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        Try
            Dim ps As ReportPrintSettings
            If m_CurrentView Is Nothing Then m_CurrentView = ""
            If m_CurrentView <> "" Then
                ps = New ReportPrintSettings
                ps.Save(printComp)
                m_Report.Views.UpdatePrinterSettings(m_CurrentView, ps)
            End If
        Catch ex As Exception

        Finally
            printSys = Nothing
            printComp = Nothing
        End Try
    End Sub

#End Region

#Region " OptionsView Menu "

    ''' <summary>
    ''' Each of these handlers copies its check item's state straight onto the matching grid option.
    ''' </summary>
    Private Sub btnShowColumnGrandTotals_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowColumnGrandTotals.CheckedChanged
        grd.OptionsView.ShowColumnGrandTotals = btnShowColumnGrandTotals.Checked
    End Sub
    ''' <summary>
    ''' Public entry that sets the menu check and the grid option together. The grid option is also
    ''' set directly, so the grid follows even if no CheckedChanged event runs.
    ''' </summary>
    Public Sub ShowColumnGrandTotals(ByVal Checked As Boolean)
        btnShowColumnGrandTotals.Checked = Checked
        grd.OptionsView.ShowColumnGrandTotals = btnShowColumnGrandTotals.Checked
    End Sub
    Private Sub btnShowColumnTotals_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowColumnTotals.CheckedChanged
        grd.OptionsView.ShowColumnTotals = btnShowColumnTotals.Checked
    End Sub
    Public Sub ShowColumnTotals(ByVal Checked As Boolean)
        btnShowColumnTotals.Checked = Checked
        grd.OptionsView.ShowColumnTotals = btnShowColumnTotals.Checked
    End Sub
    Private Sub btnShowRowGrandTotals_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowRowGrandTotals.CheckedChanged
        grd.OptionsView.ShowRowGrandTotals = btnShowRowGrandTotals.Checked
    End Sub
    Public Sub ShowRowGrandTotals(ByVal Checked As Boolean)
        btnShowRowGrandTotals.Checked = Checked
        grd.OptionsView.ShowRowGrandTotals = btnShowRowGrandTotals.Checked
    End Sub
    Private Sub btnShowRowTotals_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowRowTotals.CheckedChanged
        grd.OptionsView.ShowRowTotals = btnShowRowTotals.Checked
    End Sub
    ''' <summary>
    ''' Compact hierarchy places row totals in the tree and turns on totals for single values.
    ''' Unchecking moves row totals near or far, following btnShowTotalsFar, and turns single-value
    ''' totals off. Row totals are turned on in both cases. Setting the check items also runs their
    ''' own handlers, which set the same grid values.
    ''' </summary>
    Private Sub btnUseCompactHierarchy_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnUseCompactHierarchy.CheckedChanged
        If btnUseCompactHierarchy.Checked Then
            grd.OptionsView.ShowTotalsForSingleValues = True
            btnShowTotalsForSingleValues.Checked = True
            btnShowRowTotals.Checked = True
            grd.OptionsView.ShowRowTotals = True
            grd.OptionsView.RowTotalsLocation = PivotRowTotalsLocation.Tree
        Else
            If btnShowTotalsFar.Checked Then
                grd.OptionsView.RowTotalsLocation = PivotRowTotalsLocation.Far
            Else
                grd.OptionsView.RowTotalsLocation = PivotRowTotalsLocation.Near
            End If
            grd.OptionsView.ShowTotalsForSingleValues = False
            btnShowTotalsForSingleValues.Checked = False
            grd.OptionsView.ShowRowTotals = True
            btnShowRowTotals.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Near and far form a pair: each handler sets the partner to the opposite state, and the
    ''' partner's handler lands on the same location, so both agree. SetBothTotalsLocation moves row
    ''' and column totals together.
    ''' </summary>
    Private Sub btnShowTotalsFar_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowTotalsFar.CheckedChanged
        If btnShowTotalsFar.Checked Then
            grd.OptionsView.SetBothTotalsLocation(PivotTotalsLocation.Far)
            btnShowTotalsNear.Checked = False
        Else
            grd.OptionsView.SetBothTotalsLocation(PivotTotalsLocation.Near)
            btnShowTotalsNear.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Mirror of the far handler; unchecking near switches totals to far.
    ''' </summary>
    Private Sub btnShowTotalsNear_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowTotalsNear.CheckedChanged
        If btnShowTotalsNear.Checked Then
            grd.OptionsView.SetBothTotalsLocation(PivotTotalsLocation.Near)
            btnShowTotalsFar.Checked = False
        Else
            grd.OptionsView.SetBothTotalsLocation(PivotTotalsLocation.Far)
            btnShowTotalsFar.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Works only through the check items; each item's CheckedChanged handler updates the grid.
    ''' </summary>
    Private Sub btnShowAllHeaders_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowAllHeaders.ItemClick
        btnShowColumnHeaders.Checked = True
        btnShowRowHeaders.Checked = True
        btnShowDataHeaders.Checked = True
        btnShowFilterHeaders.Checked = True
        btnShowFilterHeaders.Checked = True
    End Sub
    ''' <summary>
    ''' Same as showing all headers, but with every header check turned off.
    ''' </summary>
    Private Sub btnHideAllHeaders_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnHideAllHeaders.ItemClick
        btnShowColumnHeaders.Checked = False
        btnShowRowHeaders.Checked = False
        btnShowDataHeaders.Checked = False
        btnShowFilterHeaders.Checked = False
        btnShowFilterHeaders.Checked = False
    End Sub
    Private Sub btnShowColumnHeaders_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowColumnHeaders.CheckedChanged
        grd.OptionsView.ShowColumnHeaders = btnShowColumnHeaders.Checked
    End Sub
    Private Sub btnShowRowHeaders_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowRowHeaders.CheckedChanged
        grd.OptionsView.ShowRowHeaders = btnShowRowHeaders.Checked
    End Sub
    Private Sub btnShowDataHeaders_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowDataHeaders.CheckedChanged
        grd.OptionsView.ShowDataHeaders = btnShowDataHeaders.Checked
    End Sub
    ''' <summary>
    ''' The filter separator bar is shown or hidden together with the filter headers.
    ''' </summary>
    Private Sub btnShowFilterHeaders_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowFilterHeaders.CheckedChanged
        grd.OptionsView.ShowFilterHeaders = btnShowFilterHeaders.Checked
        grd.OptionsView.ShowFilterSeparatorBar = btnShowFilterHeaders.Checked
    End Sub
    Private Sub btnShowHorizontalLines_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowHorizontalLines.CheckedChanged
        grd.OptionsView.ShowHorzLines = btnShowHorizontalLines.Checked
    End Sub
    Private Sub btnShowVerticalLines_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowVerticalLines.CheckedChanged
        grd.OptionsView.ShowVertLines = btnShowVerticalLines.Checked
    End Sub
    Private Sub btnShowGrandTotalsForSingleValues_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowGrandTotalsForSingleValues.CheckedChanged
        grd.OptionsView.ShowGrandTotalsForSingleValues = btnShowGrandTotalsForSingleValues.Checked
    End Sub
    Private Sub btnShowCustomTotalsForSingleValues_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowCustomTotalsForSingleValues.CheckedChanged
        grd.OptionsView.ShowCustomTotalsForSingleValues = btnShowCustomTotalsForSingleValues.Checked
    End Sub
    Private Sub btnShowTotalsForSingleValues_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowTotalsForSingleValues.CheckedChanged
        grd.OptionsView.ShowTotalsForSingleValues = btnShowTotalsForSingleValues.Checked
    End Sub

#End Region

#Region " Data Menu "

    ''' <summary>
    ''' Data items sit in exactly one area. Each handler sets its partner to the opposite state and
    ''' moves OptionsDataField.Area to match.
    ''' </summary>
    Private Sub btnDataItemsInColumnArea_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDataItemsInColumnArea.CheckedChanged
        If btnDataItemsInColumnArea.Checked Then
            grd.OptionsDataField.Area = PivotDataArea.ColumnArea
            btnDataItemsInRowArea.Checked = False
        Else
            grd.OptionsDataField.Area = PivotDataArea.RowArea
            btnDataItemsInRowArea.Checked = True
        End If
    End Sub
    Private Sub btnDataItemsInRowArea_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDataItemsInRowArea.CheckedChanged
        If btnDataItemsInRowArea.Checked Then
            grd.OptionsDataField.Area = PivotDataArea.RowArea
            btnDataItemsInColumnArea.Checked = False
        Else
            grd.OptionsDataField.Area = PivotDataArea.ColumnArea
            btnDataItemsInColumnArea.Checked = True
        End If
    End Sub

#End Region

#Region " Chart Menu "

    ''' <summary>
    ''' Each chart button passes its chart view type to ChangeChartType.
    ''' </summary>
    Private Sub btnBar_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnBar.ItemClick
        ChangeChartType(ViewType.Bar)
    End Sub
    Private Sub btnStackedBar_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnStackedBar.ItemClick
        ChangeChartType(ViewType.StackedBar)
    End Sub
    Private Sub btnFullStackedBar_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnFullStackedBar.ItemClick
        ChangeChartType(ViewType.FullStackedBar)
    End Sub
    Private Sub btnPie_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPie.ItemClick
        ChangeChartType(ViewType.Pie)
    End Sub
    Private Sub btnDoughnut_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDoughnut.ItemClick
        ChangeChartType(ViewType.Doughnut)
    End Sub
    Private Sub btnPoint_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPoint.ItemClick
        ChangeChartType(ViewType.Point)
    End Sub
    Private Sub btnLine_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnLine.ItemClick
        ChangeChartType(ViewType.Line)
    End Sub
    Private Sub btnStepLine_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnStepLine.ItemClick
        ChangeChartType(ViewType.StepLine)
    End Sub
    Private Sub btnSpline_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSpline.ItemClick
        ChangeChartType(ViewType.Spline)
    End Sub
    Private Sub btnArea_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnArea.ItemClick
        ChangeChartType(ViewType.Area)
    End Sub
    Private Sub btnSplineArea_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSplineArea.ItemClick
        ChangeChartType(ViewType.SplineArea)
    End Sub
    Private Sub btnPie3D_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPie3D.ItemClick
        ChangeChartType(ViewType.Pie3D)
    End Sub
    Private Sub btnDoughnut3D_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDoughnut3D.ItemClick
        ChangeChartType(ViewType.Doughnut3D)
    End Sub
    Private Sub btnLine3D_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnLine3D.ItemClick
        ChangeChartType(ViewType.Line3D)
    End Sub
    Private Sub btnStepLine3D_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnStepLine3D.ItemClick
        ChangeChartType(ViewType.StepLine3D)
    End Sub
    Private Sub btnArea3D_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnArea3D.ItemClick
        ChangeChartType(ViewType.Area3D)
    End Sub
    Private Sub btnSpline3D_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSpline3D.ItemClick
        ChangeChartType(ViewType.Spline3D)
    End Sub
    Private Sub btnBar3D_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnBar3D.ItemClick
        ChangeChartType(ViewType.Bar3D)
    End Sub

    ''' <summary>
    ''' Switches the series template to the given view type and records the type on the view for the
    ''' selected tab. Line markers and transparency are then reapplied from that view, so the new
    ''' series view takes the stored settings. If no view matches the tab text, only the chart
    ''' changes.
    ''' </summary>
    Public Sub ChangeChartType(ByVal ViewType As DevExpress.XtraCharts.ViewType)
        Chart.SeriesTemplate.ChangeView(ViewType)
        Dim BSV As BlueSkyOlapReportView = m_Report.Views.ItemData(ViewTabs.SelectedTabPage.Text)
        If BSV Is Nothing = False Then
            m_Report.Views.ItemData(ViewTabs.SelectedTabPage.Text).LastChartType = ViewType.ToString
            SetChartLineMarker(BSV)
            SetChartTransparency(ViewTabs.SelectedTabPage.Text)
        End If
        ' For 3D diagrams, rotation by mouse is turned off, while zooming and scrolling are turned
        ' on.
        If TypeOf Chart.Diagram Is Diagram3D Then
            Dim Diag As Diagram3D = CType(Chart.Diagram, Diagram3D)
            Diag.RuntimeRotation = False
            Diag.RuntimeZooming = True
            Diag.RuntimeScrolling = True
        End If
    End Sub

    ''' <summary>
    ''' Adds one check item per chart palette to the palette menu and selects the stored palette,
    ''' defaulting to "Chameleon" when none is stored. If the stored name matches no palette, index
    ''' 0, the first palette, is selected. Each item's caption is its palette name, which
    ''' miPaletteName_Click relies on.
    ''' </summary>
    Private Sub CreatePalettesMenu()
        Dim SelectedIndex As Integer
        Dim i As Integer
        Dim PaletteNames() As String = Chart.GetPaletteNames
        SelectedIndex = 0
        i = 0

        If m_Report.LastChartPaletteName Is Nothing Then
            m_Report.LastChartPaletteName = "Chameleon"
        End If
        If m_Report.LastChartPaletteName.Trim = "" Then
            m_Report.LastChartPaletteName = "Chameleon"
        End If

        While i < PaletteNames.Length
            Dim mi As DevExpress.XtraBars.BarItem = New DevExpress.XtraBars.BarCheckItem(BarManager1)
            mi.Caption = PaletteNames(i)
            If PaletteNames(i) = m_Report.LastChartPaletteName Then
                SelectedIndex = i
            End If
            AddHandler mi.ItemClick, AddressOf miPaletteName_Click
            BarMenuChartPalette.ItemLinks.Add(mi)
            i += 1
        End While

        If PaletteNames.Length > 0 Then
            ' Item links are looked up by palette index, so the menu must hold exactly these items
            ' in palette order.
            Dim SelectedItem As DevExpress.XtraBars.BarCheckItem = TryCast(BarMenuChartPalette.ItemLinks(SelectedIndex).Item, DevExpress.XtraBars.BarCheckItem)
            If BarMenuChartPalette Is Nothing = False Then
                ' The click handler is called directly so the chart, the checks and the stored
                ' name all take the selection.
                miPaletteName_Click(BarManager1, New DevExpress.XtraBars.ItemClickEventArgs(SelectedItem, Nothing))
                SelectedItem.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the clicked item's caption as the chart palette, clears every check in the palette
    ''' menu, checks the clicked item and stores the name on the report. It is used both for user
    ''' clicks and for the selection made when the menu is set up.
    ''' </summary>
    Private Sub miPaletteName_Click(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim lnk As DevExpress.XtraBars.BarCheckItemLink
        Dim mi As DevExpress.XtraBars.BarCheckItem = CType(e.Item, DevExpress.XtraBars.BarCheckItem)
        If mi Is Nothing Then Exit Sub

        Chart.PaletteName = mi.Caption
        For Each lnk In BarMenuChartPalette.ItemLinks
            CType(lnk.Item, DevExpress.XtraBars.BarCheckItem).Checked = False
        Next
        mi.Checked = True
        m_Report.LastChartPaletteName = mi.Caption
    End Sub

    ''' <summary>
    ''' Selects the stored palette in the existing menu without adding items, with the same
    ''' "Chameleon" default and first-palette fallback. CreatePalettesMenu must have filled the menu
    ''' first, because items are looked up by palette index.
    ''' </summary>
    Public Sub InitChartPalette()
        Dim SelectedIndex As Integer
        Dim i As Integer
        Dim PaletteNames() As String = Chart.GetPaletteNames
        SelectedIndex = 0
        i = 0

        If m_Report.LastChartPaletteName Is Nothing Then
            m_Report.LastChartPaletteName = "Chameleon"
        End If
        If m_Report.LastChartPaletteName.Trim = "" Then
            m_Report.LastChartPaletteName = "Chameleon"
        End If

        While i < PaletteNames.Length
            If PaletteNames(i) = m_Report.LastChartPaletteName Then
                SelectedIndex = i
            End If
            i += 1
        End While

        If PaletteNames.Length > 0 Then
            Dim SelectedItem As DevExpress.XtraBars.BarCheckItem = TryCast(BarMenuChartPalette.ItemLinks(SelectedIndex).Item, DevExpress.XtraBars.BarCheckItem)
            If BarMenuChartPalette Is Nothing = False Then
                miPaletteName_Click(BarManager1, New DevExpress.XtraBars.ItemClickEventArgs(SelectedItem, Nothing))
                SelectedItem.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Transparency is reapplied after the chart's bound data changes; each link in the chain is
    ''' checked first, since there may be no selected tab yet.
    ''' </summary>
    Private Sub Chart_BoundDataChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Chart.BoundDataChanged
        If ViewTabs Is Nothing = False AndAlso ViewTabs.SelectedTabPage Is Nothing = False AndAlso ViewTabs.SelectedTabPage.Text Is Nothing = False Then
            SetChartTransparency(ViewTabs.SelectedTabPage.Text)
        End If
    End Sub

    ''' <summary>
    ''' Line marker settings are applied by ChartViewOptions, from the values stored on the given
    ''' view.
    ''' </summary>
    Public Sub SetChartLineMarker(ByVal v As BlueSkyOlapReportView)
        ChartViewOptions.ApplyLineMarker(Chart, v)
    End Sub

    ''' <summary>
    ''' Applies the transparency stored on the named view to the chart and shows it on the
    ''' transparency slider. An unknown view name changes nothing.
    ''' </summary>
    Public Sub SetChartTransparency(ByVal ViewName As String)
        Dim v As BlueSkyOlapReportView = m_Report.Views.ItemData(ViewName)
        If v Is Nothing Then Exit Sub
        ChartViewOptions.ApplyTransparency(Chart, v.LastChartTransparency)
        ' The slider shows the stored value, so it matches the view that was just applied.
        tbChartTransparency.EditValue = v.LastChartTransparency
    End Sub

    ''' <summary>
    ''' The transparency slider: the new value is kept on the current view and shown on the chart
    ''' at once.
    ''' </summary>
    Private Sub RepositoryItemTrackBar2_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles RepositoryItemTrackBar2.EditValueChanging
        ' With no selected tab there is no view key, so the change is not stored.
        If ViewTabs.SelectedTabPage Is Nothing Then Exit Sub
        Dim v As BlueSkyOlapReportView = m_Report.Views.ItemData(ViewTabs.SelectedTabPage.Text)
        If v Is Nothing Then Exit Sub
        ' The slider's new value is converted to an integer before it is stored and applied.
        v.LastChartTransparency = CInt(e.NewValue)
        ChartViewOptions.ApplyTransparency(Chart, v.LastChartTransparency)
    End Sub

#End Region


End Class
End Namespace
