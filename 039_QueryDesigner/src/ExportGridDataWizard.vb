' Exports the data behind a DevExpress GridControl or PivotGridControl, held in Grid, to Excel,
' delimited text, PDF, HTML or XML. The caller sets Grid, StartingTypeIndex and
' AskToOpenExportedFile before showing the form, and Load applies them. While the user edits, the
' type list and delimiter combo rewrite the file name's extension to match the chosen format. OK
' validates the name, confirms overwrites, picks an export by control type and list index, and on
' success sets Status True and closes. Text output is written by DataTable2Text instead of the
' grid's exporter, and each written file is offered for opening through OpenExportedFile.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Data
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices
Imports System.IO
Imports System.Text

Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Drawing
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPivotGrid

Imports BrasaZa

''' <summary>
''' ExportTypeList indices mean the same thing in every handler: 0 Excel, 1 text, 2 PDF, 3 HTML, 4
''' XML. Reordering the list means changing btnEllipse_Click, ExportTypeList_SelectedIndexChanged
''' and btnOK_Click together.
''' </summary>
Public Class ExportGridDataWizard
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Data member & properties"
    ''' <summary>
    ''' Only a GridControl or PivotGridControl leads to an export. When this is Nothing, OK skips
    ''' all work, leaves Status False and keeps the form open.
    ''' </summary>
    Public Grid As Object
    ''' <summary>
    ''' Index into ExportTypeList applied in Load, so it must be in the range 0 to 4.
    ''' </summary>
    Public StartingTypeIndex As Integer = 0
    ''' <summary>
    ''' Set True only at the end of a completed OK; Load and Cancel reset it to False. The caller
    ''' reads it after the form closes.
    ''' </summary>
    Public Status As Boolean = False
    ''' <summary>
    ''' When False, OpenExportedFile returns without asking; the constructor defaults it to True.
    ''' </summary>
    Public AskToOpenExportedFile As Boolean
#End Region

#Region "Constructors & initializers"
    Public Sub New()
        ' This call is required by the designer.
        Me.InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        AskToOpenExportedFile = True
    End Sub

#End Region

#Region "Form event handlers"

    Private Sub ExportGridDataWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A changed index raises ExportTypeList_SelectedIndexChanged, which sets the visibility of
        ' the text options and the Excel check boxes.
        ExportTypeList.SelectedIndex = StartingTypeIndex
        ' Choosing the first delimiter also runs cboDelimiters_SelectedIndexChanged; with an empty
        ' file name it finds no dot and leaves the name alone.
        cboDelimiters.SelectedIndex = 0
        Me.Status = False

        ' Only the pivot branch of btnOK_Click reads chkExportInWhite, so the box is hidden for a
        ' plain grid.
        If TypeOf Grid Is GridControl Then
            chkExportInWhite.Visible = False
        End If

        If TypeOf Grid Is PivotGridControl Then
            chkExportInWhite.Visible = True
        End If
    End Sub

#End Region

#Region "Control event handlers"

    ''' <summary>
    ''' Returns the box as it stands after OK, including any extension that OK appended, so the
    ''' caller gets the path actually written.
    ''' </summary>
    Public ReadOnly Property FileName() As String
        Get
            Return txtFilename.Text
        End Get
    End Property

    Private Sub btnEllipse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEllipse.Click
        Dim dlg As New System.Windows.Forms.SaveFileDialog()
        Dim msg As String
        Dim Filter As String = ""

        'Set the Filter by selected type of data to export.
        Select Case ExportTypeList.SelectedIndex
            Case 0
                Filter = "Excel Workbook (*.xlsx)|*.xlsx|Excel 97-2003 Workbook (*.xls)|*.xls|All files (*.*)|*.*"
            Case 1
                Filter = "TXT Files (*.txt)|*.txt|All files (*.*)|*.*"
            Case 2
                Filter = "PDF Files (*.pdf)|*.pdf|All files (*.*)|*.*"
            Case 3
                Filter = "HTM Files (*.htm)|*.htm|All files (*.*)|*.*"
            Case 4
                Filter = "XML Files (*.xml)|*.xml|All files (*.*)|*.*"
        End Select

        Try
            dlg.Filter = Filter
            ' FilterIndex is 1-based, so the format's own extension is chosen first and "All
            ' files" second.
            dlg.FilterIndex = 1
            dlg.RestoreDirectory = True

            ' Starts the dialog from the current name so the user can adjust it instead of
            ' retyping it.
            If txtFilename.Text.Trim <> "" Then
                dlg.FileName = txtFilename.Text
            End If

            If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                txtFilename.Text = dlg.FileName
            End If
        Catch ex As Exception
            ' ProcessException turns the exception into the message text shown to the user.
            msg = BrasaZa.Globals.ProcessException(ex, "Export Data")
            NorteVo.Globals.bsMessageBox(msg, NorteVo.bsMsgBox.Buttons.bsOKOnly, NorteVo.bsMsgBox.MsgBoxStyle.bsNone, "Error")
        End Try
    End Sub

    Private Sub ExportTypeList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportTypeList.SelectedIndexChanged
        Dim UnWantedExtension As String = ""
        Dim newExtension As String = ""
        Dim extPos As Integer = 0

        ' Delimiter and date options only matter to DataTable2Text, so they appear only for the
        ' text type.
        If ExportTypeList.SelectedIndex = 1 Then
            GroupTextOptions.Visible = True
        Else
            GroupTextOptions.Visible = False
        End If

        ' The native-format check only feeds the Excel options in btnOK_Click, and white export
        ' only applies to pivot grids.
        If ExportTypeList.SelectedIndex = 0 Then
            chkUseNativeFormat.Visible = True

            If TypeOf Grid Is GridControl Then
                chkExportInWhite.Visible = False
            End If

            If TypeOf Grid Is PivotGridControl Then
                chkExportInWhite.Visible = True
            End If
        Else
            chkUseNativeFormat.Visible = False
            chkExportInWhite.Visible = False
        End If

        If txtFilename.Text.Trim <> "" Then
            ' InStr is 1-based and searches the whole path, folders included. For
            ' "C:\my.dir\report" it finds a dot, but GetExtension returns an empty extension, so
            ' the check below leaves the name unchanged.
            extPos = InStr(txtFilename.Text, ".")
            If extPos > 0 Then
                UnWantedExtension = Path.GetExtension(txtFilename.Text)
                Select Case ExportTypeList.SelectedIndex
                    Case 0
                        newExtension = ".xlsx"
                    Case 1
                        newExtension = ".txt"
                        ' The comma delimiter is the only one that gets its own extension; every
                        ' other delimiter keeps .txt.
                        If cboDelimiters.Text = "Comma (CSV)" Then newExtension = ".csv"
                    Case 2
                        newExtension = ".pdf"
                    Case 3
                        newExtension = ".htm"
                    Case 4
                        newExtension = ".xml"
                    Case Else
                        newExtension = ""
                End Select
                If newExtension <> "" AndAlso UnWantedExtension <> "" Then
                    ' ChangeExtension replaces only the last extension, so "report.v2.txt" becomes
                    ' "report.v2.pdf" when PDF is picked.
                    txtFilename.Text = Path.ChangeExtension(txtFilename.Text, newExtension)
                End If
            End If
        End If
    End Sub

    Private Sub cboDelimiters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDelimiters.SelectedIndexChanged
        Dim UnWantedExtension As String = ""
        Dim newExtension As String = ""
        Dim extPos As Integer = 0

        ' "Other" reveals txtOther, which GetSeparator reads as the custom separator.
        If cboDelimiters.Text = "Other" Then
            lblOther.Visible = True
            txtOther.Visible = True

        Else
            lblOther.Visible = False
            txtOther.Visible = False

            ' The search starts after the last directory separator, so dots in folder names are
            ' ignored. Adding 1 makes the result 1-based, with 0 meaning no dot. For "C:\a.b\rep",
            ' LastIndexOfAny gives 6, IndexOf(".", 7) gives -1, and extPos is 0.
            extPos = txtFilename.Text.IndexOf(".", txtFilename.Text.LastIndexOfAny(New Char() {Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar}) + 1) + 1
            If extPos > 0 Then
                ' extPos is 1-based, so extPos - 1 is the 0-based index of the first dot in the file
                ' name, and everything after that dot counts as the extension. For example, "report.v2.txt"
                ' gives ".v2.txt" and becomes "report.csv" when Comma (CSV) is chosen.
                UnWantedExtension = txtFilename.Text.Substring(extPos - 1, txtFilename.Text.Length - (extPos - 1))
                ' Only names that already have an extension are rewritten; a bare name such as
                ' "report" keeps no extension here.
                newExtension = ".txt"
                If cboDelimiters.Text = "Comma (CSV)" Then newExtension = ".csv"

                If newExtension <> "" Then
                    ' Keeps everything before the first dot of the file name and appends the new
                    ' extension.
                    txtFilename.Text = txtFilename.Text.Substring(0, extPos - 1) & newExtension
                End If
            End If
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim extention As String = ""
        Dim gCtl As GridControl
        Dim txtExportOptions As TextExportOptions
        Dim xlsExportOptions As XlsExportOptions
        Dim xlsxExportOptions As XlsxExportOptions
        Dim separator As String = ""
        Dim pCtl As PivotGridControl
        Dim tbl As DataTable
        Dim tmpTbl As DataTable

        ' A blank name stops here with the form still open and Status unchanged.
        If txtFilename.Text.Trim = "" Then
            NorteVo.Globals.bsMessageBox("Please enter a file name...", NorteVo.bsMsgBox.Buttons.bsOKOnly, NorteVo.bsMsgBox.MsgBoxStyle.bsNone, "Error")
            Exit Sub
        End If

        ' Checks the name as typed. Branches that append an extension ask again for the new name,
        ' since that may be a different existing file.
        If Not ConfirmOverwrite(txtFilename.Text) Then Exit Sub

        Try
            ' Exit Sub inside this Try still runs the Finally block, so the cursor is restored on
            ' every path.
            Me.Cursor = Cursors.WaitCursor

            'Check file extension
            extention = Path.GetExtension(txtFilename.Text.Trim())
            ' Guards the ToUpper call below against a Nothing result from GetExtension.
            If extention Is Nothing Then extention = ""
            ' Upper-casing lets ".xlsx", ".XLSX" and ".Xlsx" all match the same case.
            extention = extention.ToUpper()

            ' With no grid the whole block is skipped, so Status stays False and the form stays
            ' open.
            If Not (Grid Is Nothing) Then
                If TypeOf Grid Is GridControl Then
                    gCtl = CType(Grid, GridControl)
                    Select Case ExportTypeList.SelectedIndex
                        Case 0  'Excel
                            ' The typed extension picks the Excel format. Anything else gets
                            ' ".XLSX" appended to the whole name, so "report" becomes
                            ' "report.XLSX" and "report.csv" becomes "report.csv.XLSX".
                            Select Case extention
                                Case ".XLS"
                                    If (chkUseNativeFormat.Checked) Then
                                        ' TextExportMode.Value writes cell values with their data
                                        ' types, while TextExportMode.Text writes the text as
                                        ' displayed.
                                        xlsExportOptions = New XlsExportOptions(TextExportMode.Value, True)
                                    Else
                                        xlsExportOptions = New XlsExportOptions(TextExportMode.Text, True)
                                    End If

                                    gCtl.ExportToXls(txtFilename.Text, xlsExportOptions)
                                    OpenExportedFile(txtFilename.Text)

                                Case ".XLSX"
                                    If (chkUseNativeFormat.Checked) Then
                                        xlsxExportOptions = New XlsxExportOptions(TextExportMode.Value, True)
                                    Else
                                        xlsxExportOptions = New XlsxExportOptions(TextExportMode.Text, True)
                                    End If

                                    gCtl.ExportToXlsx(txtFilename.Text, xlsxExportOptions)
                                    OpenExportedFile(txtFilename.Text)

                                Case Else
                                    txtFilename.Text &= ".XLSX"
                                    ' Declining the overwrite leaves the appended extension in the
                                    ' box for the next attempt.
                                    If Not ConfirmOverwrite(txtFilename.Text) Then Exit Sub
                                    If (chkUseNativeFormat.Checked) Then
                                        xlsxExportOptions = New XlsxExportOptions(TextExportMode.Value, True)
                                    Else
                                        xlsxExportOptions = New XlsxExportOptions(TextExportMode.Text, True)
                                    End If

                                    gCtl.ExportToXlsx(txtFilename.Text, xlsxExportOptions)
                                    OpenExportedFile(txtFilename.Text)
                            End Select

                        Case 1  'Txt
                            ' Reads the delimiter combo and txtOther through GetSeparator.
                            separator = GetSeparator()
                            txtExportOptions = New TextExportOptions(separator)
                            txtExportOptions.QuoteStringsWithSeparators = True

                            ' Rows come straight from the source table, so the grid's filtering,
                            ' sorting, grouping and column order do not reach the text file. For a
                            ' DataSet, only the first table is written, and only when the set has
                            ' at least one table.
                            If (TypeOf gCtl.DataSource Is DataTable) Then
                                DataTable2Text(CType(gCtl.DataSource, DataTable), txtFilename.Text, separator)
                                OpenExportedFile(txtFilename.Text)
                            End If

                            If (TypeOf gCtl.DataSource Is DataSet) Then
                                If (CType(gCtl.DataSource, DataSet).Tables.Count > 0) Then
                                    DataTable2Text(CType(gCtl.DataSource, DataSet).Tables(0), txtFilename.Text, separator)
                                    OpenExportedFile(txtFilename.Text)
                                End If
                            End If

                        Case 2  'PDF
                            ' Ensures a .pdf extension. A trailing dot is removed first, so
                            ' "report." becomes "report.pdf" and not "report..pdf"; the earlier
                            ' blank check keeps the index read valid.
                            If Not (txtFilename.Text.ToUpper.EndsWith(".PDF")) Then
                                If txtFilename.Text(txtFilename.Text.Length - 1) = "." Then
                                    txtFilename.Text = txtFilename.Text.Substring(0, txtFilename.Text.Length - 1)
                                End If
                                txtFilename.Text &= ".pdf"
                                If Not ConfirmOverwrite(txtFilename.Text) Then Exit Sub
                            End If

                            gCtl.ExportToPdf(txtFilename.Text)
                            OpenExportedFile(txtFilename.Text)

                        Case 3  'Html
                            ' HTML is written to the name exactly as typed; no extension is added
                            ' here.
                            gCtl.ExportToHtml(txtFilename.Text)
                            OpenExportedFile(txtFilename.Text)

                        Case 4  'XML
                            If Not (txtFilename.Text.ToUpper.EndsWith(".XML")) Then
                                If txtFilename.Text(txtFilename.Text.Length - 1) = "." Then
                                    txtFilename.Text = txtFilename.Text.Substring(0, txtFilename.Text.Length - 1)
                                End If
                                txtFilename.Text &= ".xml"
                                If Not ConfirmOverwrite(txtFilename.Text) Then Exit Sub
                            End If

                            ' The data source is cast directly to DataTable. Any other source type
                            ' throws, and the Catch below reports it with the form left open.
                            tbl = CType(gCtl.DataSource, DataTable)
                            BrasaZa.Globals.ExportToPerfBooksXML(tbl, txtFilename.Text)
                            OpenExportedFile(txtFilename.Text)

                    End Select

                End If

                ' Mirrors the grid branch, with two differences: the white-background option, and
                ' text export only for a DataTable source.
                If TypeOf Grid Is PivotGridControl Then
                    pCtl = CType(Grid, PivotGridControl)
                    Select Case ExportTypeList.SelectedIndex
                        Case 0  'Excel
                            Select Case extention
                                Case ".XLS"
                                    If (chkUseNativeFormat.Checked) Then
                                        xlsExportOptions = New XlsExportOptions(TextExportMode.Value, True)
                                    Else
                                        xlsExportOptions = New XlsExportOptions(TextExportMode.Text, True)
                                    End If

                                    ' Forces white backgrounds in the print appearance that the
                                    ' export uses. These settings stay on the pivot control after
                                    ' the form closes, because nothing here resets them.
                                    If (chkExportInWhite.Checked) Then
                                        pCtl.OptionsPrint.UsePrintAppearance = True
                                        pCtl.AppearancePrint.FieldHeader.BackColor = Color.White
                                        pCtl.AppearancePrint.FieldValue.BackColor = Color.White
                                        pCtl.AppearancePrint.FieldValueGrandTotal.BackColor = Color.White
                                        pCtl.AppearancePrint.FieldValueTotal.BackColor = Color.White
                                        pCtl.AppearancePrint.GrandTotalCell.BackColor = Color.White
                                        pCtl.AppearancePrint.TotalCell.BackColor = Color.White
                                        pCtl.AppearancePrint.Cell.BackColor = Color.White
                                        pCtl.AppearancePrint.CustomTotalCell.BackColor = Color.White
                                    End If

                                    pCtl.ExportToXls(txtFilename.Text, xlsExportOptions)
                                    OpenExportedFile(txtFilename.Text)

                                Case ".XLSX"
                                    If (chkUseNativeFormat.Checked) Then
                                        xlsxExportOptions = New XlsxExportOptions(TextExportMode.Value, True)
                                    Else
                                        xlsxExportOptions = New XlsxExportOptions(TextExportMode.Text, True)
                                    End If

                                    If (chkExportInWhite.Checked) Then
                                        pCtl.OptionsPrint.UsePrintAppearance = True
                                        pCtl.AppearancePrint.FieldHeader.BackColor = Color.White
                                        pCtl.AppearancePrint.FieldValue.BackColor = Color.White
                                        pCtl.AppearancePrint.FieldValueGrandTotal.BackColor = Color.White
                                        pCtl.AppearancePrint.FieldValueTotal.BackColor = Color.White
                                        pCtl.AppearancePrint.GrandTotalCell.BackColor = Color.White
                                        pCtl.AppearancePrint.TotalCell.BackColor = Color.White
                                        pCtl.AppearancePrint.Cell.BackColor = Color.White
                                        pCtl.AppearancePrint.CustomTotalCell.BackColor = Color.White
                                    End If

                                    pCtl.ExportToXlsx(txtFilename.Text, xlsxExportOptions)
                                    OpenExportedFile(txtFilename.Text)

                                Case Else
                                    txtFilename.Text &= ".XLSX"
                                    If Not ConfirmOverwrite(txtFilename.Text) Then Exit Sub
                                    If (chkUseNativeFormat.Checked) Then
                                        xlsxExportOptions = New XlsxExportOptions(TextExportMode.Value, True)
                                    Else
                                        xlsxExportOptions = New XlsxExportOptions(TextExportMode.Text, True)
                                    End If

                                    If (chkExportInWhite.Checked) Then
                                        pCtl.OptionsPrint.UsePrintAppearance = True
                                        pCtl.AppearancePrint.FieldHeader.BackColor = Color.White
                                        pCtl.AppearancePrint.FieldValue.BackColor = Color.White
                                        pCtl.AppearancePrint.FieldValueGrandTotal.BackColor = Color.White
                                        pCtl.AppearancePrint.FieldValueTotal.BackColor = Color.White
                                        pCtl.AppearancePrint.GrandTotalCell.BackColor = Color.White
                                        pCtl.AppearancePrint.TotalCell.BackColor = Color.White
                                        pCtl.AppearancePrint.Cell.BackColor = Color.White
                                        pCtl.AppearancePrint.CustomTotalCell.BackColor = Color.White
                                    End If

                                    pCtl.ExportToXlsx(txtFilename.Text, xlsxExportOptions)
                                    OpenExportedFile(txtFilename.Text)
                            End Select

                        Case 1  'Text
                            separator = GetSeparator()
                            txtExportOptions = New TextExportOptions(separator)
                            txtExportOptions.QuoteStringsWithSeparators = True

                            ' Writes the raw source rows, not the pivot's summarised cells.
                            If (TypeOf pCtl.DataSource Is DataTable) Then
                                DataTable2Text(CType(pCtl.DataSource, DataTable), txtFilename.Text, separator)
                                OpenExportedFile(txtFilename.Text)
                            End If

                        Case 2  'PDF
                            If Not (txtFilename.Text.ToUpper.EndsWith(".PDF")) Then
                                If txtFilename.Text(txtFilename.Text.Length - 1) = "." Then
                                    txtFilename.Text = txtFilename.Text.Substring(0, txtFilename.Text.Length - 1)
                                End If
                                txtFilename.Text &= ".pdf"
                                If Not ConfirmOverwrite(txtFilename.Text) Then Exit Sub
                            End If
                            pCtl.ExportToPdf(txtFilename.Text)
                            OpenExportedFile(txtFilename.Text)

                        Case 3  'Html
                            pCtl.ExportToHtml(txtFilename.Text)
                            OpenExportedFile(txtFilename.Text)

                        Case 4  'XML
                            If Not (txtFilename.Text.ToUpper.EndsWith(".XML")) Then
                                If txtFilename.Text(txtFilename.Text.Length - 1) = "." Then
                                    txtFilename.Text = txtFilename.Text.Substring(0, txtFilename.Text.Length - 1)
                                End If
                                txtFilename.Text &= ".xml"
                                If Not ConfirmOverwrite(txtFilename.Text) Then Exit Sub
                            End If

                            ' Like the grid branch, the source is cast to DataTable, and a
                            ' different source type ends in the Catch below.
                            tmpTbl = CType(pCtl.DataSource, DataTable)
                            BrasaZa.Globals.ExportToPerfBooksXML(tmpTbl, txtFilename.Text)
                            OpenExportedFile(txtFilename.Text)

                    End Select
                End If

                Me.Cursor = Cursors.Default

                ' Reached after either branch finishes without an exception, and tells the caller
                ' that the export completed.
                Status = True
                Me.Close()

            End If
        Catch ex As Exception
            ' On failure the form stays open with Status False, so the user can change the name or
            ' type and try again.
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.bsOKOnly, NorteVo.bsMsgBox.MsgBoxStyle.bsNone, "Error")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Writes a header line of column names joined by sepChar, then one line per row. DBNull writes
    ''' an empty field, so every line keeps the same column count. Strings are wrapped in double
    ''' quotes, dates use the date format box and other values use ToString. Errors are rethrown
    ''' to the caller, which shows them.
    ''' </summary>
    Private Sub DataTable2Text(ByVal table As DataTable, ByVal filename As String, ByVal sepChar As String)
        Dim fs As FileStream = Nothing
        Dim sw As StreamWriter = Nothing
        Dim firstColumn As Boolean = True

        Try
            ' Deleting first is best effort; a failed delete is ignored, since FileMode.Create
            ' truncates an existing file anyway.
            If System.IO.File.Exists(filename) Then
                Try
                    System.IO.File.Delete(filename)
                Catch ex As Exception
                End Try
            End If

            fs = New FileStream(filename, FileMode.Create, System.IO.FileAccess.ReadWrite, System.IO.FileShare.ReadWrite)
            ' StreamWriter without an encoding argument writes UTF-8 with no byte order mark.
            sw = New StreamWriter(fs)

            Dim sLine As String = ""
            Dim sb As New System.Text.StringBuilder()
            firstColumn = True
            sLine = ""

            'Write out the header line
            For Each col As DataColumn In table.Columns
                ' No separator goes before the first name, so columns A, B and C with "," give
                ' "A,B,C".
                If firstColumn Then
                    firstColumn = False
                    sLine = ""
                Else
                    sLine = sepChar
                End If

                sb.Append(sLine).Append(col.ColumnName)
            Next col

            sw.WriteLine(sb.ToString)

            'Now loop through each row...
            sb = New System.Text.StringBuilder
            sLine = sepChar
            For Each row As DataRow In table.Rows
                firstColumn = True
                sLine = ""
                ' One builder is reused and cleared for each row instead of being created per row.
                sb.Length = 0

                For Each col As DataColumn In table.Columns
                    If firstColumn Then
                        firstColumn = False
                        sLine = ""
                    Else
                        sLine = sepChar
                    End If

                    If Not (IsDBNull(row(col.ColumnName))) Then

                        ' Every string is quoted, even one without separators, and embedded quotes
                        ' are doubled, so He said "hi" becomes "He said ""hi""".
                        If (row(col.ColumnName).GetType.ToString.ToUpper = "SYSTEM.STRING") Then
                            sb.Append(sLine).Append((Chr(34) & row(col.ColumnName).ToString.Replace(Chr(34), Chr(34) & Chr(34)) & Chr(34)))
                        ElseIf (row(col.ColumnName).GetType.ToString.ToUpper = "SYSTEM.DATETIME") Then
                            ' An empty format box is filled with MM/dd/yyyy, and the user sees
                            ' that value afterwards. In a .NET custom format, "/" becomes the
                            ' current culture's date separator.
                            If (txtDateFormat.Text.Trim = "") Then txtDateFormat.Text = "MM/dd/yyyy"
                            sb.Append(sLine).Append(Format(row(col.ColumnName), txtDateFormat.Text))
                        Else
                            ' Numbers and other types use ToString under the current culture.
                            sb.Append(sLine).Append(row(col.ColumnName).ToString)
                        End If
                    Else
                        ' Null still gets its separator, so later fields stay in their columns:
                        ' values 1, null, 3 give "1,,3".
                        sb.Append(sLine)
                    End If
                Next col

                sw.WriteLine(sb.ToString)
            Next row


        Catch exSwf As Exception
            ' Rethrows with the original stack, so btnOK_Click's Catch shows the message.
            Throw
        Finally
            ' The writer is closed before the stream so its buffered text reaches the file. Each
            ' close has its own Try so a cleanup error cannot replace an exception already in
            ' flight.
            Try
                If Not (sw Is Nothing) Then
                    sw.Flush()
                    sw.Close()
                    sw.Dispose()
                    sw = Nothing
                End If
            Catch exSW As Exception
            End Try

            Try
                If Not (fs Is Nothing) Then
                    fs.Flush()
                    fs.Close()
                    fs.Dispose()
                    fs = Nothing
                End If
            Catch exFs As Exception
            End Try
        End Try
    End Sub

    Private Sub OpenExportedFile(ByVal FileName As String)
        Dim proc As NorteVo.IxviVio.RSIProcess

        ' Lets the caller turn off the prompt, for example for silent exports.
        If Not (AskToOpenExportedFile) Then Exit Sub

        Dim resp As NorteVo.bsMsgBox.ReturnValues = _
                    NorteVo.Globals.bsMessageBox("File created! " & vbCrLf & vbCrLf & "Would you like to open the file?" & vbCrLf, _
                    NorteVo.bsMsgBox.Buttons.bsYesNo, NorteVo.bsMsgBox.MsgBoxStyle.bsQuestion, "Export")

        If resp = NorteVo.bsMsgBox.ReturnValues.bsYes Then
            Try
                ' The file name is passed with an empty second argument and started through
                ' RunNoWait. Any failure is swallowed, so the export still counts as done.
                proc = New NorteVo.IxviVio.RSIProcess(FileName, "")
                proc.RunNoWait()
                proc = Nothing

            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Marks the export as not done before closing, so the caller can tell a cancel from a
        ' success.
        Me.Status = False
        Me.Close()
    End Sub

    Private Function GetSeparator() As String
        Dim crt As String = ""
        Dim selectedSeparator As String = cboDelimiters.Text

        ' Matches the combo's display text, so renaming an item in the designer breaks the match.
        ' Text that matches no case leaves crt at its initial value.
        Select Case selectedSeparator
            Case "Tab"
                crt = Chr(9).ToString
            Case "Comma (CSV)"
                crt = ","
            Case "Pipe"
                crt = "|"
            Case "Star"
                crt = "*"
            Case "Other"
                ' A blank custom entry falls back to tab. A non-blank one is used untrimmed, so
                ' multi-character separators such as " ; " are kept as typed.
                If txtOther.Text.Trim = "" Then
                    crt = Chr(9).ToString
                Else
                    crt = txtOther.Text
                End If
        End Select
        Return crt
    End Function

    Private Function ConfirmOverwrite(ByVal name As String) As Boolean
        ' A missing file needs no prompt. Otherwise any answer except No counts as consent to
        ' overwrite.
        If Not System.IO.File.Exists(name) Then Return True
        Return NorteVo.Globals.bsMessageBox("The specified file already exists.  Overwrite?", NorteVo.bsMsgBox.Buttons.bsYesNo, NorteVo.bsMsgBox.MsgBoxStyle.bsExclamation, "Overwrite?") <> NorteVo.bsMsgBox.ReturnValues.bsNo
    End Function
#End Region

End Class
