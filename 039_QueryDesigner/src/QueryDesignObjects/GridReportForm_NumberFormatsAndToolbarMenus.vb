' Handles the numeric formatting, export, printing, view toggles and charting commands of a
' DevExpress grid report form. The three formatting commands act on GridView1's focused column.
' Each rewrites the column's DisplayFormat.FormatString from the old pattern's decimal count,
' comma use and currency symbol, then copies the new pattern into the column and group summary
' formats. In demand-planning mode each command also applies to the column at the same absolute
' index in up to three detail views. Printing builds a fresh printing system and link and keeps
' them in fields with m_CurrentView, so the preview-close handler can save the user's page
' settings back to the report view. Chart commands change the series view type and palette and
' record the last choices on m_Report.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrintingLinks
Imports DevExpress.Data.PivotGrid
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports System.IO
Imports BrasaZa
Imports NorteVo
Imports NorteVo.Extensions
Imports NorteVo.IxviVio
Imports CyroVia
Imports QueryDesigner.Documents


Namespace QueryDesignObjects
Partial Public Class GridReportForm
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Variables"




#End Region

#Region "Numeric Data Formatting"

    ''' <summary>
    ''' Adds thousands separators to the focused column and, in demand-planning mode, to the
    ''' matching detail-view columns. When no column is focused it returns before doing anything.
    ''' Any exception is discarded, so a failure leaves whatever formats were already rewritten in
    ''' place.
    ''' </summary>
    Private Sub FormatFieldWithCommas()
        Try
            Dim sCol As GridColumn = Nothing
            Dim ColIdx As Integer
            Dim TheCol As GridColumn = Nothing
            Dim NumDecimals As Integer = 0
            Dim sCurrencySym As String = ""

            TheCol = GridView1.FocusedColumn
            If Not TheCol Is Nothing Then
                FormatColumnWithCommas(TheCol)
            Else
                Exit Sub
            End If

            ' Format Historical cols columns, if they exist:
            If (m_ConfigureForDemandPlanning) Then
                If Not (GridView1 Is Nothing) Then
                    If Not (GridView1.FocusedColumn Is Nothing) Then
                        ColIdx = GridView1.FocusedColumn.AbsoluteIndex
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If

                ' Format matching column in Historical detail view, if it exists
                If Not (m_HistoryDetailView Is Nothing) Then
                    If (m_HistoryDetailView.Columns.Count >= ColIdx) Then
                        ' Each detail-view lookup has its own Try, so an exception from one view
                        ' does not stop the remaining views being formatted.
                        Try
                            sCol = m_HistoryDetailView.Columns(ColIdx)
                            If Not sCol Is Nothing Then
                                FormatColumnWithCommas(sCol)
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                End If

                ' Format matching column in uf detail view, if it exists
                If Not (m_ufDetailView Is Nothing) Then
                    If (m_ufDetailView.Columns.Count >= ColIdx) Then
                        Try
                            sCol = m_ufDetailView.Columns(ColIdx)
                            If Not sCol Is Nothing Then
                                FormatColumnWithCommas(sCol)
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                End If

                ' Format matching column in lf detail view, if it exists
                If Not (m_lfDetailView Is Nothing) Then
                    If (m_lfDetailView.Columns.Count >= ColIdx) Then
                        Try
                            sCol = m_lfDetailView.Columns(ColIdx)
                            If Not sCol Is Nothing Then
                                FormatColumnWithCommas(sCol)
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Turns a plain numeric pattern into a grouped one and keeps its currency symbol and decimal
    ''' count. For example, "$0.00" gives 2 decimals and "$", so the result is "$##,###,###,##0.00".
    ''' Any other part of the old pattern, such as a negative section after ';', is not carried
    ''' over.
    ''' </summary>
    Private Sub FormatColumnWithCommas(ByVal p As DevExpress.XtraGrid.Columns.GridColumn)
        Dim NumDecimals As Integer = 0
        Dim sCurrencySym As String = ""

        If Not (p Is Nothing) Then
            If Not (p.DisplayFormat Is Nothing) Then
                If Not (p.DisplayFormat.FormatString Is Nothing) Then
                    ' A pattern that already contains a comma is left untouched, and so are its
                    ' summaries. This makes repeated calls harmless.
                    If Not (p.DisplayFormat.FormatString.Contains(",")) Then
                        ' Figure out how many decimals (if any) go with this column.  
                        NumDecimals = Me.GuessDecimals(p.DisplayFormat.FormatString)

                        ' set format type
                        p.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric

                        ' Figure out currency format (if any)
                        If p.DisplayFormat.FormatString.Contains("$") Then sCurrencySym = "$"
                        ' The euro test runs after the dollar test, so a pattern containing both
                        ' symbols ends up with the euro prefix.
                        If p.DisplayFormat.FormatString.Contains("€") Then sCurrencySym = "€"

                        ' Insert commas to existing format, carry over currency symbol and number of decimals:
                        Select Case sCurrencySym
                            Case "$"
                                p.DisplayFormat.FormatString = "$##,###,###,##0" & Me.BuildDecimals(NumDecimals)
                            Case "€"
                                p.DisplayFormat.FormatString = "€##,###,###,##0" & Me.BuildDecimals(NumDecimals)
                            Case Else
                                p.DisplayFormat.FormatString = "##,###,###,##0" & Me.BuildDecimals(NumDecimals)
                        End Select

                        Dim prefix As String = ""
                        ' The summary format wraps the numeric pattern in a composite "{0:...}"
                        ' placeholder. Count summaries get a "Count: " prefix, giving for example
                        ' "Count: {0:##,###,###,##0}".
                        If p.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count Then prefix = "Count: " Else prefix = ""
                        p.SummaryItem.DisplayFormat = prefix + "{0:" & p.DisplayFormat.FormatString & "}"

                        ' The group summary is looked up in GridView1 by the column's field name,
                        ' even when p belongs to a detail view. A detail column with the same
                        ' field name therefore updates GridView1's group summary.
                        Dim oSummary As GridSummaryItem = GridView1.GroupSummary(p.FieldName)
                        If Not (oSummary Is Nothing) Then
                            oSummary.DisplayFormat = prefix + "{0:" & p.DisplayFormat.FormatString & "}"
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Dispatches like FormatFieldWithCommas: the focused column first, then in demand-planning
    ''' mode the same absolute index in each existing detail view. NumToAdd is passed unchanged to
    ''' every column.
    ''' </summary>
    Private Sub AddDecimals(ByVal NumToAdd As Integer)
        Try
            Dim TheCol As GridColumn = Nothing
            Dim ColIdx As Integer
            Dim sCol As GridColumn = Nothing
            Dim NumDecimals As Integer = 0
            TheCol = GridView1.FocusedColumn
            If Not TheCol Is Nothing Then
                AddDecimalsToColumn(TheCol, NumToAdd)
            Else
                Exit Sub
            End If

            ' Format Historical cols columns, if they exist:
            If (m_ConfigureForDemandPlanning) Then
                If Not (GridView1 Is Nothing) Then
                    If Not (GridView1.FocusedColumn Is Nothing) Then
                        ColIdx = GridView1.FocusedColumn.AbsoluteIndex
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If

                ' Format matching column in Historical detail view, if it exists
                If Not (m_HistoryDetailView Is Nothing) Then
                    If (m_HistoryDetailView.Columns.Count >= ColIdx) Then
                        Try
                            sCol = m_HistoryDetailView.Columns(ColIdx)
                            If Not sCol Is Nothing Then AddDecimalsToColumn(sCol, NumToAdd)
                        Catch ex As Exception
                        End Try
                    End If
                End If

                ' Format matching column in uf detail view, if it exists
                If Not (m_ufDetailView Is Nothing) Then
                    If (m_ufDetailView.Columns.Count >= ColIdx) Then
                        Try
                            sCol = m_ufDetailView.Columns(ColIdx)
                            If Not sCol Is Nothing Then AddDecimalsToColumn(sCol, NumToAdd)
                        Catch ex As Exception
                        End Try
                    End If
                End If

                ' Format matching column in lf detail view, if it exists
                If Not (m_lfDetailView Is Nothing) Then
                    If (m_lfDetailView.Columns.Count >= ColIdx) Then
                        Try
                            sCol = m_lfDetailView.Columns(ColIdx)
                            If Not sCol Is Nothing Then AddDecimalsToColumn(sCol, NumToAdd)
                        Catch ex As Exception
                        End Try
                    End If
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the pattern from three facts read from the old one: its decimal count, whether it
    ''' contains a comma and which currency symbol it has. For example, "$##,###,###,##0.00" with
    ''' NumToAdd 1 becomes "$##,###,###,##0.000". No upper limit is placed on the decimal count.
    ''' </summary>
    Private Sub AddDecimalsToColumn(ByVal p As GridColumn, ByVal NumToAdd As Integer)
        Try
            Dim NumDecimals As Integer = 0
            Dim sCurrencySym As String = ""
            Dim bUseCommas As Boolean = True

            If Not p Is Nothing Then
                If Not p.DisplayFormat Is Nothing Then
                    If Not p.DisplayFormat.FormatString Is Nothing Then
                        ' Figure out how many decimals (if any) go with this column.  
                        NumDecimals = Me.GuessDecimals(p.DisplayFormat.FormatString)

                        ' set format type
                        p.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric

                        ' Comma use is carried over, not added. A pattern without a comma is
                        ' rebuilt from the ungrouped "##########0" form, so adding decimals never
                        ' changes grouping.
                        If p.DisplayFormat.FormatString.Contains(",") Then bUseCommas = True Else bUseCommas = False

                        ' Figure out currency format (if any)
                        If p.DisplayFormat.FormatString.Contains("$") Then sCurrencySym = "$"
                        If p.DisplayFormat.FormatString.Contains("€") Then sCurrencySym = "€"

                        ' add decimals, carry over other settings.
                        Select Case sCurrencySym
                            Case "$"
                                If bUseCommas = True Then
                                    p.DisplayFormat.FormatString = "$##,###,###,##0" & Me.BuildDecimals(NumDecimals + NumToAdd)
                                Else
                                    p.DisplayFormat.FormatString = "$##########0" & Me.BuildDecimals(NumDecimals + NumToAdd)
                                End If

                            Case "€"
                                If bUseCommas = True Then
                                    p.DisplayFormat.FormatString = "€##,###,###,##0" & Me.BuildDecimals(NumDecimals + NumToAdd)
                                Else
                                    p.DisplayFormat.FormatString = "€##########0" & Me.BuildDecimals(NumDecimals + NumToAdd)
                                End If

                            Case Else
                                If bUseCommas = True Then
                                    p.DisplayFormat.FormatString = "##,###,###,##0" & Me.BuildDecimals(NumDecimals + NumToAdd)
                                Else
                                    p.DisplayFormat.FormatString = "##########0" & Me.BuildDecimals(NumDecimals + NumToAdd)
                                End If
                        End Select

                        Dim prefix As String = ""
                        If p.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count Then prefix = "Count: " Else prefix = ""
                        ' Column and group summaries are rebuilt from the new pattern, so footer
                        ' and group totals show the same number of decimals as the cells.
                        p.SummaryItem.DisplayFormat = prefix + "{0:" & p.DisplayFormat.FormatString & "}"

                        Dim oSummary As GridSummaryItem = GridView1.GroupSummary(p.FieldName)

                        If Not (oSummary Is Nothing) Then
                            oSummary.DisplayFormat = prefix + "{0:" & p.DisplayFormat.FormatString & "}"
                        End If

                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Mirrors AddDecimals, but calls SubtractDecimalsFromColumn for the focused column and for the
    ''' same absolute index in each existing detail view.
    ''' </summary>
    Private Sub SubtractDecimals(ByVal NumToSubtract As Integer)
        Try
            Dim TheCol As GridColumn = Nothing
            Dim ColIdx As Integer
            Dim sCol As GridColumn
            Dim NumDecimals As Integer = 0
            TheCol = GridView1.FocusedColumn
            If Not TheCol Is Nothing Then
                SubtractDecimalsFromColumn(TheCol, NumToSubtract)
            Else
                Exit Sub
            End If

            ' Format Historical cols columns, if they exist:
            If (m_ConfigureForDemandPlanning) Then
                If Not (GridView1 Is Nothing) Then
                    If Not (GridView1.FocusedColumn Is Nothing) Then
                        ColIdx = GridView1.FocusedColumn.AbsoluteIndex
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If

                ' Format matching column in Historical detail view, if it exists
                If Not (m_HistoryDetailView Is Nothing) Then
                    If (m_HistoryDetailView.Columns.Count >= ColIdx) Then
                        Try
                            sCol = m_HistoryDetailView.Columns(ColIdx)
                            If Not sCol Is Nothing Then SubtractDecimalsFromColumn(sCol, NumToSubtract)
                        Catch ex As Exception
                        End Try
                    End If
                End If

                ' Format matching column in uf detail view, if it exists
                If Not (m_ufDetailView Is Nothing) Then
                    If (m_ufDetailView.Columns.Count >= ColIdx) Then
                        Try
                            sCol = m_ufDetailView.Columns(ColIdx)
                            If Not sCol Is Nothing Then SubtractDecimalsFromColumn(sCol, NumToSubtract)
                        Catch ex As Exception
                        End Try
                    End If
                End If

                ' Format matching column in lf detail view, if it exists
                If Not (m_lfDetailView Is Nothing) Then
                    If (m_lfDetailView.Columns.Count >= ColIdx) Then
                        Try
                            sCol = m_lfDetailView.Columns(ColIdx)
                            If Not sCol Is Nothing Then SubtractDecimalsFromColumn(sCol, NumToSubtract)
                        Catch ex As Exception
                        End Try
                    End If
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Removes decimals from the column's pattern and keeps its currency symbol and grouping. For
    ''' example, "€##,###,###,##0.000" with NumToSubtract 1 becomes "€##,###,###,##0.00". FormatType
    ''' is set to Numeric even when the decimal count does not change.
    ''' </summary>
    Private Sub SubtractDecimalsFromColumn(ByVal p As GridColumn, ByVal NumToSubtract As Integer)
        Try
            Dim NumDecimals As Integer = 0
            Dim sCurrencySym As String = ""

            Dim bUseCommas As Boolean = True

            If Not p Is Nothing Then
                If Not p.DisplayFormat Is Nothing Then
                    If Not p.DisplayFormat.FormatString Is Nothing Then
                        ' Figure out how many decimals (if any) go with this column.  
                        NumDecimals = Me.GuessDecimals(p.DisplayFormat.FormatString)

                        ' set format type
                        p.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric

                        If p.DisplayFormat.FormatString.Contains(",") Then bUseCommas = True Else bUseCommas = False

                        ' Figure out currency format (if any)
                        If p.DisplayFormat.FormatString.Contains("$") Then sCurrencySym = "$"
                        If p.DisplayFormat.FormatString.Contains("€") Then sCurrencySym = "€"

                        ' remove decimals, carry over currency symbol and thousands settings.
                        NumDecimals -= NumToSubtract
                        ' The count is clamped at zero. For example, 1 decimal minus 2 gives -1,
                        ' which becomes 0, so BuildDecimals returns "" and the pattern ends at "0"
                        ' with no period.
                        If NumDecimals < 0 Then NumDecimals = 0

                        Select Case sCurrencySym
                            Case "$"
                                If bUseCommas = True Then
                                    p.DisplayFormat.FormatString = "$##,###,###,##0" & Me.BuildDecimals(NumDecimals)
                                Else
                                    p.DisplayFormat.FormatString = "$##########0" & Me.BuildDecimals(NumDecimals)
                                End If
                            Case "€"
                                If bUseCommas = True Then
                                    p.DisplayFormat.FormatString = "€##,###,###,##0" & Me.BuildDecimals(NumDecimals)
                                Else
                                    p.DisplayFormat.FormatString = "€##########0" & Me.BuildDecimals(NumDecimals)
                                End If
                            Case Else
                                If bUseCommas = True Then
                                    p.DisplayFormat.FormatString = "##,###,###,##0" & Me.BuildDecimals(NumDecimals)
                                Else
                                    p.DisplayFormat.FormatString = "##########0" & Me.BuildDecimals(NumDecimals)
                                End If
                        End Select

                        Dim prefix As String = ""
                        If p.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count Then prefix = "Count: " Else prefix = ""
                        p.SummaryItem.DisplayFormat = prefix + "{0:" & p.DisplayFormat.FormatString & "}"

                        Dim oSummary As GridSummaryItem = GridView1.GroupSummary(p.FieldName)

                        If Not (oSummary Is Nothing) Then
                            oSummary.DisplayFormat = prefix + "{0:" & p.DisplayFormat.FormatString & "}"
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Estimates a pattern's decimal count from the text after its last period. A pattern without a
    ''' period counts as 0 decimals.
    ''' </summary>
    Private Function GuessDecimals(ByVal sFormatString As String) As Integer
        Dim s() As String
        Dim iLenDecimals As Integer
        Dim sJustStringSpec As String = ""

        Try
            If Not (sFormatString.Contains(".")) Then
                iLenDecimals = 0
            Else
                If sFormatString.Contains(";") Then
                    ' Only the first section of a sectioned pattern (positive;negative;zero) is
                    ' inspected.
                    s = sFormatString.Split(";")
                    sJustStringSpec = s(0)
                Else
                    sJustStringSpec = sFormatString
                End If

                s = sJustStringSpec.Split(".")
                ' Counts every character after the last period. For example,
                ' "$#,##0.00;($#,##0.00)" leaves "$#,##0.00", then "00", which is 2. Trailing
                ' literals are counted too, so "0.0%" gives 2.
                sJustStringSpec = s(s.GetUpperBound(0))
                iLenDecimals = sJustStringSpec.Length
            End If

        Catch ex As Exception
            ' Any exception, including one from a Nothing argument, yields 0 decimals.
            iLenDecimals = 0
        End Try

        Return iLenDecimals
    End Function
    ''' <summary>
    ''' Builds the decimal tail: a period followed by one "0" per decimal. For example, 3 gives
    ''' ".000". Zero or a negative count gives "", so callers can pass unclamped sums such as
    ''' NumDecimals + NumToAdd.
    ''' </summary>
    Private Function BuildDecimals(ByVal NumDecimals As Integer) As String
        Dim sResult As String = ""

        If NumDecimals > 0 Then
            sResult = "."
            For i = 1 To NumDecimals
                sResult = sResult & "0"
            Next
        Else
            sResult = ""
        End If

        Return sResult
    End Function

#End Region

#Region "Export Data"
    ''' <summary>
    ''' Each export button passes a fixed index to ExportData, which hands it to the wizard as its
    ''' starting type. The indexes run from 0 for this handler to 4 for the XML handler.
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
    ''' Runs the export wizard on TheGrid and, when the export succeeds, offers to open the file
    ''' that was written. The wizard's own open prompt is turned off, so this method's prompt is the
    ''' only one.
    ''' </summary>
    Private Sub ExportData(ByVal TypeIndex As Integer)
        Dim MyWizard As ExportGridDataWizard
        Try
            MyWizard = New ExportGridDataWizard
            MyWizard.AskToOpenExportedFile = False

            ' Called before the grid is handed to the wizard, so its settings are in place when
            ' the wizard reads the grid.
            SetupFieldLevelNativeFormats()  'VSTS#75

            MyWizard.Grid = Me.TheGrid
            MyWizard.StartingTypeIndex = TypeIndex
            MyWizard.ShowDialog()
            ' Only a Status of True leads to the completion prompt. Otherwise the method ends
            ' quietly.
            If MyWizard.Status = True Then
                ' Processes pending window messages so the closed wizard is repainted away before
                ' the message box appears.
                Application.DoEvents()
                If NorteVo.Globals.bsMessageBox("Export has completed!" & ControlChars.NewLine & ControlChars.NewLine & _
                                        "Would you like to open the file?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Information, "Export") = bsMsgBox.ReturnValues.Yes Then
                    Try
                        ' A failure to launch the exported file is ignored, because the export
                        ' itself has already completed.
                        Dim p As New ELDENIAProcess(MyWizard.FileName, "")
                        p.RunNoWait()
                        p = Nothing
                    Catch ex As Exception

                    End Try
                End If
            End If

        Catch ex As Exception
            ' Errors from creating or running the wizard are shown to the user instead of being
            ' raised to the toolbar handler.
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try
        MyWizard = Nothing
    End Sub

#End Region

#Region "Printing"
    ''' <summary>
    ''' Prints or previews TheGrid using the printer settings stored for the named report view.
    ''' CurrentView may be Nothing or empty; the grid then prints with default settings and no
    ''' title.
    ''' </summary>
    Public Sub Print(ByVal CurrentView As String, ByVal Preview As Boolean)
        Dim TheTitle As String = ""

        Try

            If (Not (m_Report Is Nothing)) Then
                ' The print restriction applies only to reports initialized from a DSSReportFile
                ' that carry a DSSConfig. Exit Try jumps past all printing, so nothing is created
                ' or printed.
                If (m_Report.InitMode = BlueSkyOlapReport.InitModes.DSSReportFile) Then
                    If Not (m_Report.DSSConfig Is Nothing) Then
                        If Not (m_Report.DSSConfig.CanPrint) Then

                            NorteVo.Globals.bsMessageBox("The sender of this Workbook has disabled the Print functionality", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Not Available")

                            Exit Try
                        End If
                    End If
                End If
            End If

            ' A new printing system and link are created on every call. They are kept in fields so
            ' PreviewFormEx_FormClosed can read the settings the user changed in the preview.
            printSys = New DevExpress.XtraPrinting.PrintingSystem()
            printComp = New DevExpress.XtraPrinting.PrintableComponentLink()
            printComp.PrintingSystem = printSys

            printComp.Component = Me.TheGrid

            ' Page settings are saved back to the report only through this handler, which runs
            ' when the preview form closes.
            AddHandler printComp.PrintingSystem.PreviewFormEx.FormClosed, AddressOf PreviewFormEx_FormClosed

            m_CurrentView = CurrentView

            ' Nothing is normalized to "" so one empty test covers both here and in
            ' PreviewFormEx_FormClosed.
            If m_CurrentView Is Nothing Then m_CurrentView = ""
            If m_CurrentView <> "" Then
                ' The title falls back to the view name. For example, a view keyed "Sales" with a
                ' blank ViewTitleText1 prints with the title "Sales". If settings exist but the
                ' view data does not, Apply receives an empty title.
                Dim ModeSpecificPrinterSettings As ReportPrintSettings = m_Report.Views.GetPrinterSettings(m_CurrentView)
                Dim MyView As BlueSkyOlapReportView = m_Report.Views.ItemData(m_CurrentView)
                If Not (ModeSpecificPrinterSettings Is Nothing) Then
                    If Not (MyView Is Nothing) Then
                        TheTitle = MyView.ViewTitleText1
                        If (TheTitle Is Nothing) Then TheTitle = ""
                        If TheTitle.Trim = "" Then TheTitle = m_CurrentView
                    End If

                    ModeSpecificPrinterSettings.Apply(printComp, TheTitle)
                End If
            End If

            ' The document is created after the settings are applied, so margins and title take
            ' effect in both preview and print.
            printComp.CreateDocument()


            If Preview = True Then
                ' When the grid reports that printing is unavailable, neither preview nor print
                ' happens and no message is shown.
                If Me.TheGrid.IsPrintingAvailable = True Then
                    printComp.ShowPreview()
                End If
            Else
                If Me.TheGrid.IsPrintingAvailable = True Then
                    printSys.Print()
                End If
            End If


        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Saves the page settings left on printComp into the report view named by m_CurrentView,
    ''' replacing that view's stored settings. Nothing is saved when no view name was given.
    ''' </summary>
    Private Sub PreviewFormEx_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Try
            Dim ModeSpecificPrinterSettings As ReportPrintSettings

            If m_CurrentView Is Nothing Then m_CurrentView = ""
            If m_CurrentView <> "" Then
                ModeSpecificPrinterSettings = New ReportPrintSettings
                ModeSpecificPrinterSettings.Save(printComp)
                m_Report.Views.UpdatePrinterSettings(m_CurrentView, ModeSpecificPrinterSettings)
            End If
        Catch ex As Exception

        Finally
            ' Runs whether or not saving succeeded. It drops the printing objects so the next
            ' Print call starts fresh.
            printSys = Nothing
            printComp = Nothing
        End Try
    End Sub


#End Region


#Region "Show/Hide Column Headers"

    ''' <summary>
    ''' Each toolbar check button is copied directly into one GridView1.OptionsView flag, so the
    ''' button state and the grid stay in step.
    ''' </summary>
    Private Sub btnShowColumnHeaders_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowColumnHeaders.CheckedChanged
        GridView1.OptionsView.ShowColumnHeaders = btnShowColumnHeaders.Checked
    End Sub
    Private Sub btnShowFooter_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowFooter.CheckedChanged
        GridView1.OptionsView.ShowFooter = btnShowFooter.Checked
    End Sub

    Private Sub btnShowHorizontalLines_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowHorizontalLines.CheckedChanged
        GridView1.OptionsView.ShowHorzLines = btnShowHorizontalLines.Checked
    End Sub

    Private Sub btnShowVerticalLines_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowVerticalLines.CheckedChanged
        GridView1.OptionsView.ShowVertLines = btnShowVerticalLines.Checked
    End Sub

#End Region
#Region "Shading"

    ''' <summary>
    ''' Even-row and odd-row appearances are toggled independently, so both, one or neither may be
    ''' active.
    ''' </summary>
    Private Sub btnColorEvenRows_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnColorEvenRows.CheckedChanged
        GridView1.OptionsView.EnableAppearanceEvenRow = btnColorEvenRows.Checked
    End Sub

    Private Sub btnColorOddRows_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnColorOddRows.CheckedChanged
        GridView1.OptionsView.EnableAppearanceOddRow = btnColorOddRows.Checked
    End Sub

#End Region
#Region "Charting"

    ''' <summary>
    ''' Each chart button only forwards its ViewType to ChangeChartType, which does all the work.
    ''' </summary>
    Private Sub btnBar_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnBar.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.Bar)
    End Sub
    Private Sub btnStackedBar_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnStackedBar.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.StackedBar)
    End Sub
    Private Sub btnFullStackedBar_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnFullStackedBar.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.FullStackedBar)
    End Sub
    Private Sub btnPie_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPie.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.Pie)
    End Sub
    Private Sub btnDoughnut_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDoughnut.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.Doughnut)
    End Sub

    Private Sub btnPoint_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPoint.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.Point)
    End Sub
    Private Sub btnLine_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnLine.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.Line)
    End Sub
    Private Sub btnStepLine_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnStepLine.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.StepLine)
    End Sub

    Private Sub btnSpline_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSpline.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.Spline)
    End Sub
    Private Sub btnArea_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnArea.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.Area)
    End Sub
    Private Sub btnSplineArea_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSplineArea.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.SplineArea)
    End Sub

    Private Sub btnPie3D_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPie3D.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.Pie3D)
    End Sub
    Private Sub btnDoughnut3D_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDoughnut3D.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.Doughnut3D)
    End Sub

    Private Sub btnLine3D_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnLine3D.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.Line3D)
    End Sub
    Private Sub btnStepLine3D_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnStepLine3D.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.StepLine3D)
    End Sub
    Private Sub btnArea3D_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnArea3D.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.Area3D)
    End Sub
    Private Sub btnSpline3D_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSpline3D.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.Spline3D)
    End Sub

    ''' <summary>
    ''' Switches the chart's series template to a new view type and records the choice on the report
    ''' view whose key equals the selected tab's caption. It is public, so callers outside the
    ''' toolbar can change the chart type too.
    ''' </summary>
    Public Sub ChangeChartType(ByVal ViewType As DevExpress.XtraCharts.ViewType)
        Chart.SeriesTemplate.ChangeView(ViewType)
        ' The report view is found by the selected tab's text, so tab captions must match the view
        ' keys. The type is stored as the enum name, for example "StackedBar".
        Dim rv As BlueSkyOlapReportView = m_Report.Views.ItemData(ViewTabs.SelectedTabPage.Text)
        If Not (rv Is Nothing) Then
            m_Report.Views.ItemData(ViewTabs.SelectedTabPage.Text).LastChartType = ViewType.ToString()

            ' Line markers and transparency are reapplied because a new series view is in place
            ' after ChangeView. They are reapplied only when a matching report view exists.
            SetChartLineMarker(rv)
            SetChartTransparency(ViewTabs.SelectedTabPage.Text) 'VSTS 974

        End If


        ' For 3D diagrams, mouse rotation is disabled while zooming and scrolling stay on. 2D
        ' diagrams are left unchanged.
        If TypeOf (Chart.Diagram) Is DevExpress.XtraCharts.Diagram3D Then
            Dim d As DevExpress.XtraCharts.Diagram3D = CType(Chart.Diagram, DevExpress.XtraCharts.Diagram3D)
            d.RuntimeRotation = False
            d.RuntimeZooming = True
            d.RuntimeScrolling = True
        End If
    End Sub

    ''' <summary>
    ''' Fills the palette submenu with one check item per palette the chart offers, then selects the
    ''' palette last saved on the report. A null or blank saved name is replaced by "Chameleon"
    ''' first.
    ''' </summary>
    Private Sub CreatePalettesMenu()
        Dim arrNames As String() = Chart.GetPaletteNames()

        Dim indexOfSelectedPalette As Integer = 0

        Dim i As Integer = 0
        If m_Report.LastChartPaletteName Is Nothing Then m_Report.LastChartPaletteName = "Chameleon"
        If m_Report.LastChartPaletteName.Trim = "" Then
            m_Report.LastChartPaletteName = "Chameleon"
        End If

        While i < arrNames.Length
            Dim item As BarItem = New BarCheckItem(BarManager1)
            item.Caption = arrNames(i)
            If arrNames(i) = m_Report.LastChartPaletteName Then
                ' If no palette name matches, the index stays 0 and the first palette in the list
                ' is selected.
                indexOfSelectedPalette = i
            End If
            AddHandler item.ItemClick, AddressOf miPaletteName_Click
            DirectCast(BarMenuChartPalette, BarCustomContainerItem).ItemLinks.Add(item)

            i += 1
        End While

        If arrNames.Length > 0 Then
            Dim selectedItem As BarCheckItem = TryCast(DirectCast(BarMenuChartPalette, BarCustomContainerItem).ItemLinks(indexOfSelectedPalette).Item, BarCheckItem)
            If Not BarMenuChartPalette Is Nothing Then
                ' The click handler is called directly with made-up arguments, so the initial
                ' selection takes the same path as a user click: it sets Chart.PaletteName,
                ' updates the checks and stores the name.
                miPaletteName_Click(BarManager1, New ItemClickEventArgs(selectedItem, Nothing))
                selectedItem.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the clicked palette to the chart and makes it the only checked item in the palette
    ''' submenu.
    ''' </summary>
    Private Sub miPaletteName_Click(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Dim menuItem As BarCheckItem = DirectCast(e.Item, BarCheckItem)
        If menuItem Is Nothing Then
            Return
        End If

        Chart.PaletteName = menuItem.Caption
        ' Every link is unchecked before the clicked item is checked, so the submenu behaves as a
        ' single-choice group.
        For Each bli As BarCheckItemLink In DirectCast(BarMenuChartPalette, BarCustomContainerItem).ItemLinks
            DirectCast(bli.Item, BarCheckItem).Checked = False
        Next bli
        menuItem.Checked = True



        ' Stored on the report so CreatePalettesMenu can reselect this palette the next time the
        ' menu is built.
        m_Report.LastChartPaletteName = menuItem.Caption

    End Sub


#End Region

End Class
End Namespace
