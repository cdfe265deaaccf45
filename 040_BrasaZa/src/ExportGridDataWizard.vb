' Writes the rows of a DevExpress GridControl to a file in one of five formats, picked by list
' index: 0 Excel, 1 delimited text, 2 PDF, 3 HTML, 4 XML. The caller sets Grid and
' StartingTypeIndex before showing the form, then reads Status and FileName after it closes.
' Changing the format or the delimiter rewrites the extension already typed in the file name box,
' and the browse button filters its save dialog by the same index. OK checks the name, confirms
' any overwrite, exports, and then offers to open the new file.
Imports NorteVo.IxviVio
Imports DevExpress.XtraEditors
Imports NorteVo
Imports System.IO
Imports DevExpress.XtraGrid
Public Class ExportGridDataWizard

    ''' <summary>
    ''' Set by the caller before the form loads; the export branch runs only when this holds a
    ''' GridControl, and when it is Nothing the OK button leaves the form open.
    ''' </summary>
    Public Grid As Object
    ''' <summary>
    ''' Applied to ExportTypeList on load and uses the same numbering as the Select Case blocks
    ''' below (0 Excel to 4 XML).
    ''' </summary>
    Public StartingTypeIndex As Integer = 0
    ''' <summary>
    ''' Becomes True when OK reaches the end of its export path; it is reset to False on load and on
    ''' Cancel, so the caller can tell an export from a dismissal.
    ''' </summary>
    Public Status As Boolean = False

    Private Sub ExportGridDataWizard_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Setting the index raises ExportTypeList_SelectedIndexChanged, which shows or hides the
        ' text options and swaps any extension in the file name.
        Me.ExportTypeList.SelectedIndex = StartingTypeIndex
        ' The delimiter text chosen here later decides both the separator and whether the name
        ' ends in .txt or .csv.
        cboDelimiters.SelectedIndex = 0
        Status = False
    End Sub

    ''' <summary>
    ''' The caller can read this after the form closes; OK may have appended ".XLSX" to it.
    ''' </summary>
    ReadOnly Property FileName() As String
        Get
            Return Me.txtFilename.Text
        End Get
    End Property

    Private Sub btnEllipse_Click(sender As System.Object, e As System.EventArgs) Handles btnEllipse.Click
        Dim sFilter As String
        Dim msg As String
        Dim SaveFileDialog1 As New SaveFileDialog


        sFilter = ""
        Select Case ExportTypeList.SelectedIndex
            Case 0 'XLS
                sFilter = "XLS Files (*.xls)|*.xls|" & "All files (*.*)|*.*"
            Case 1 'TXT
                sFilter = "TXT Files (*.txt)|*.txt|" & "All files (*.*)|*.*"
            Case 2  'PDF
                sFilter = "PDF Files (*.pdf)|*.pdf|" & "All files (*.*)|*.*"
            Case 3  'HTML
                sFilter = "HTM Files (*.htm)|*.htm|" & "All files (*.*)|*.*"
            Case 4  'XML
                sFilter = "XML Files (*.xml)|*.xml|" & "All files (*.*)|*.*"
        End Select

        Try


            With SaveFileDialog1
                .Filter = sFilter
                .FilterIndex = 1
                .RestoreDirectory = True

                ' Pre-fills the dialog with the current name so browsing starts from what was
                ' typed.
                If (Me.txtFilename.Text.Trim <> "") Then
                    .FileName = Me.txtFilename.Text
                End If


                ' Only an OK result copies the chosen path back; cancelling the dialog keeps the
                ' existing text.
                If .ShowDialog() = DialogResult.OK Then
                    Me.txtFilename.Text = .FileName
                End If

            End With
        Catch ex As Exception
            msg = Globals.ProcessException(ex, "Export Data")
            NorteVo.Globals.bsMessageBox(msg, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub ExportTypeList_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ExportTypeList.SelectedIndexChanged
        Dim sType As String = ""
        Dim sdotType As String = ""
        Dim nFound As Integer = 0
        ' Text delimiter options apply only to the text export, index 1.
        If Me.ExportTypeList.SelectedIndex = 1 Then
            GroupTextOptions.Visible = True
        Else
            GroupTextOptions.Visible = False
        End If

        If (txtFilename.Text.Trim <> "") Then
            ' Finds the first dot after the last directory separator, plus one, so -1 (no dot)
            ' becomes 0. For "C:\a.b\out.xls" the search starts after the backslash at 6, finds
            ' the dot at 10 and gives nFound = 11, so the dot in the folder name "a.b" is ignored.
            nFound = Me.txtFilename.Text.IndexOf(".", Me.txtFilename.Text.LastIndexOfAny(New Char() {Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar}) + 1) + 1
            If (nFound > 0) Then
                ' Takes everything from the file name's first dot to the end as the old extension
                ' (nFound is 1-based, hence nFound - 1). For "out.xls", nFound = 4 and sType = ".xls".
                ' That part is then swapped for the new extension.
                sType = Me.txtFilename.Text.Substring(nFound - 1, Me.txtFilename.Text.Length - (nFound - 1))
                ' The new extension follows the format; for text it also follows the delimiter, so
                ' a comma delimiter gives .csv.
                Select Case ExportTypeList.SelectedIndex
                    Case 0 'XLS
                        sdotType = ".xls"
                    Case 1 'TXT
                        sdotType = ".txt"
                        If (cboDelimiters.Text = "Comma (CSV)") Then
                            sdotType = ".csv"
                        End If

                    Case 2  'PDF
                        sdotType = ".pdf"
                    Case 3  'HTML
                        sdotType = ".htm"
                    Case 4  'XML
                        sdotType = ".xml"
                    ' An unknown index leaves the file name untouched.
                    Case Else
                        sdotType = ""
                End Select

                If (sdotType <> "") Then
                    ' Keeps everything before the first dot, so "report.final.xls" switched to PDF
                    ' becomes "report.pdf".
                    Me.txtFilename.Text = Me.txtFilename.Text.Substring(0, nFound - 1) & sdotType
                End If
            End If
        End If

    End Sub

    Private Sub cboDelimiters_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboDelimiters.SelectedIndexChanged
        Dim sType As String = ""
        Dim sdotType As String = ""
        Dim nFound As Integer = 0

        ' "Other" only reveals the custom separator box and does not change the extension.
        If (cboDelimiters.Text = "Other") Then
            Me.lblOther.Visible = True
            Me.txtOther.Visible = True
        Else

            Me.lblOther.Visible = False
            Me.txtOther.Visible = False

            ' Same first-dot search as in ExportTypeList_SelectedIndexChanged; a name with no dot
            ' gives nFound = 0 and is left as it is.
            nFound = Me.txtFilename.Text.IndexOf(".", Me.txtFilename.Text.LastIndexOfAny(New Char() {Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar}) + 1) + 1
            If (nFound > 0) Then
                sType = Me.txtFilename.Text.Substring(nFound - 1, Me.txtFilename.Text.Length - (nFound - 1))
                sdotType = ".txt"
                If (cboDelimiters.Text = "Comma (CSV)") Then
                    sdotType = ".csv"
                End If
                If (sdotType <> "") Then
                    Me.txtFilename.Text = Me.txtFilename.Text.Substring(0, nFound - 1) & sdotType
                End If
            End If

        End If

    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Dim sDelimiter As String = ""
        Dim sExtension As String = ""
        If Me.txtFilename.Text.Trim = "" Then
            NorteVo.Globals.bsMessageBox("Please enter a file name...", bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If
        ' This prompt checks the name as typed; the Excel branch may append ".XLSX" and then ask
        ' again about that new name.
        If File.Exists(Me.txtFilename.Text) Then
            If NorteVo.Globals.bsMessageBox("The specified file already exists.  Overwrite?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Overwrite?") = bsMsgBox.ReturnValues.No Then
                Exit Sub
            End If
        End If


        Dim gc As GridControl
        Dim DT As DataTable

        Try
            ' The Finally block puts the cursor back on every exit, including the Exit Sub taken
            ' when an overwrite is refused.
            Me.Cursor = Cursors.WaitCursor
            If (Me.Grid IsNot Nothing) Then
                If TypeOf Me.Grid Is DevExpress.XtraGrid.GridControl Then

                    gc = CType(Me.Grid, GridControl)
                    If Me.ExportTypeList.SelectedIndex = 0 Then
                        ' GetExtension returns only the last extension, so "out.csv" gives ".csv",
                        ' fails the XLS/XLSX test below and becomes "out.csv.XLSX".
                        sExtension = Path.GetExtension(Me.txtFilename.Text)
                        If (sExtension Is Nothing) Then
                            sExtension = ""
                        End If

                        If sExtension.Trim = "" Then
                            'set default to xlsx.
                            sExtension = ".XLSX"
                            Me.txtFilename.Text = Me.txtFilename.Text & ".XLSX"
                            If File.Exists(Me.txtFilename.Text) AndAlso NorteVo.Globals.bsMessageBox("The specified file already exists.  Overwrite?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Overwrite?") = bsMsgBox.ReturnValues.No Then Exit Sub
                        Else
                            ' Upper-casing makes ".xls" and ".Xlsx" match the cases below.
                            sExtension = sExtension.ToUpper
                            If ((sExtension <> ".XLS") And (sExtension <> ".XLSX")) Then
                                'if the user tried anything else...still default to XLSX
                                sExtension = ".XLSX"
                                Me.txtFilename.Text = Me.txtFilename.Text & ".XLSX"
                                If File.Exists(Me.txtFilename.Text) AndAlso NorteVo.Globals.bsMessageBox("The specified file already exists.  Overwrite?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Overwrite?") = bsMsgBox.ReturnValues.No Then Exit Sub
                            End If
                        End If
                    End If


                    Select Case Me.ExportTypeList.SelectedIndex
                        Case 0 'XLS
                            ' sExtension is always ".XLS" or ".XLSX" here, because the block above
                            ' normalised it.
                            Select Case sExtension
                                Case ".XLS"
                                    ' TextExportMode.Value writes the underlying cell values
                                    ' rather than their formatted display text.
                                    Dim exportOptionsX As New DevExpress.XtraPrinting.XlsExportOptions(DevExpress.XtraPrinting.TextExportMode.Value, True)
                                    gc.ExportToXls(Me.txtFilename.Text, exportOptionsX)
                                    OpenExportedFile(Me.txtFilename.Text)
                                Case ".XLSX"
                                    Dim exportOptionsX As New DevExpress.XtraPrinting.XlsxExportOptions(DevExpress.XtraPrinting.TextExportMode.Value, True)
                                    gc.ExportToXlsx(Me.txtFilename.Text, exportOptionsX)
                                    OpenExportedFile(Me.txtFilename.Text)
                            End Select


                        Case 1 'Text/CSV
                            ' GetSeparator maps the delimiter combo text to the actual separator
                            ' string.
                            sDelimiter = GetSeparator()
                            Dim exportoptions As DevExpress.XtraPrinting.TextExportOptions
                            exportoptions = New DevExpress.XtraPrinting.TextExportOptions(sDelimiter)
                            ' Fields that contain the separator are wrapped in quotes, so a comma
                            ' inside a CSV value does not split the column.
                            exportoptions.QuoteStringsWithSeparators = True
                            gc.ExportToText(Me.txtFilename.Text, exportoptions)
                            OpenExportedFile(Me.txtFilename.Text)

                        Case 2 'PDF
                            gc.ExportToPdf(Me.txtFilename.Text)
                            OpenExportedFile(Me.txtFilename.Text)
                        Case 3 'Html

                            gc.ExportToHtml(Me.txtFilename.Text)
                            OpenExportedFile(Me.txtFilename.Text)
                        Case 4
                            ' The XML export reads the grid's DataSource directly; if that is not
                            ' a DataTable, CType throws and the Catch below shows the message.
                            DT = CType(gc.DataSource, DataTable)
                            Globals.ExportToPerfBooksXML(DT, Me.txtFilename.Text)
                            OpenExportedFile(Me.txtFilename.Text)
                    End Select

                End If

                ' Reached after the export, or when Grid is not a GridControl; either way the form
                ' closes with Status True.
                Me.Cursor = Cursors.Default
                Status = True
                Me.Close()
            End If


        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' On failure the form stays open with Status unchanged, so the user can fix the name
            ' and try again.
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub OpenExportedFile(ByVal FileName As String)

        ' Answering No simply returns, because the file has already been written.
        If NorteVo.Globals.bsMessageBox("File created! " & vbNewLine & vbNewLine & "Would you like to open the file?" & vbNewLine, bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.ExclamationQuestion, "Export") = bsMsgBox.ReturnValues.Yes Then
            Try
                Dim Process As NorteVo.IxviVio.RSIProcess

                Process = New IxviVio.RSIProcess(FileName, "")
                ' Errors while launching the file are ignored, so a failed open does not turn a
                ' finished export into an error.
                Process.RunNoWait()
                Process = Nothing

            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Status = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Turns the combo text into a separator; "Other" with a blank box falls back to a tab, the
    ''' same as the "Tab" entry.
    ''' </summary>
    Private Function GetSeparator() As String
        Dim sSeparator As String = ""
        Select Case cboDelimiters.Text
            Case "Tab"
                sSeparator = ControlChars.Tab.ToString()
            Case "Comma (CSV)"
                sSeparator = ","
            Case "Pipe"
                sSeparator = "|"
            Case "Star"
                sSeparator = "*"
            Case "Other"
                If (txtOther.Text.Trim = "") Then
                    sSeparator = ControlChars.Tab.ToString()
                Else
                    sSeparator = txtOther.Text
                End If
        End Select

        Return sSeparator
    End Function
End Class
