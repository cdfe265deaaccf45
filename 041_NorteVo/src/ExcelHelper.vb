' Writes DataTables into Excel workbooks with Aspose.Cells and can offer to open the result. The
' constructor loads the Aspose license, so a helper must be created before its export methods run.
' ExportDataTableToExcel then fills one named sheet with a bold header row, saves the file and,
' when asked, hands the path to OpenExportedFile.
Imports NorteVo.IxviVio
Imports Aspose.Cells

Public Class ExcelHelper

    Dim XlsLicense As License

    Public Sub New()
        XlsLicense = New Aspose.Cells.License
        XlsLicense.SetLicense("Aspose.Cells.lic")
    End Sub

    ''' <summary>
    ''' Falls back to "Sheet1" for Nothing or blank input, cuts the name to 30 characters and turns
    ''' each backslash or slash into an underscore, so "Q1/Q2" becomes "Q1_Q2".
    ''' </summary>
    Public Function CleanSheetName(ByVal SheetName As String) As String
        Dim tmp As String = SheetName
        If tmp Is Nothing Then
            tmp = "Sheet1"
        End If
        If tmp.Trim = "" Then
            tmp = "Sheet1"
        End If

        If tmp.Length > 30 Then
            tmp = tmp.Substring(0, 30)
        End If

        tmp = tmp.Replace("\", "_")
        tmp = tmp.Replace("/", "_")
        Return tmp
    End Function

    Public Sub ExportDataTableToExcel(ByVal dt As DataTable, ByVal sExcelFilePath As String, ByVal SheetName As String, ByVal AskToShowIt As Boolean)
        Dim wb As Aspose.Cells.Workbook = New Aspose.Cells.Workbook
        Dim ws As Aspose.Cells.Worksheet = Nothing
        Dim x As Integer = 0
        Dim sName As String

        ' An existing file keeps its other sheets; a new workbook drops its default "Sheet1" so
        ' that only the requested sheet is left.
        If IO.File.Exists(sExcelFilePath) Then
            wb = New Aspose.Cells.Workbook(sExcelFilePath)
        Else
            wb = New Aspose.Cells.Workbook
            ws = wb.Worksheets.Item("Sheet1")
            If Not ws Is Nothing Then
                wb.Worksheets.RemoveAt("Sheet1")
            End If
        End If

        sName = SheetName
        ws = wb.Worksheets.Item(sName)
        ' A sheet of the same name is cleared and reused rather than being added a second time.
        If Not ws Is Nothing Then
            ws.Cells.Clear()
        Else
            ws = wb.Worksheets.Add(sName)
        End If

        ' With no table the workbook is still saved, leaving the named sheet empty.
        If dt Is Nothing Then
            wb.Save(sExcelFilePath)
            Exit Sub
        End If

        If Not ws Is Nothing Then
            If Not dt Is Nothing Then
                ' Writes the column names into row 0 and the data from row 1 onward, formatting
                ' dates as MM/dd/yyyy.
                ws.Cells.ImportDataTable(dt, True, 0, 0, dt.Rows.Count, dt.Columns.Count, False, "MM/dd/yyyy")

                Dim headingstyle As Aspose.Cells.Style
                For x = 0 To ws.Cells.MaxDataColumn
                    headingstyle = ws.Cells.Item(0, x).GetStyle
                    If headingstyle Is Nothing Then
                        headingstyle = New Aspose.Cells.Style
                    End If
                    headingstyle.Font.IsBold = True
                    ws.Cells.Item(0, x).SetStyle(headingstyle)
                Next
            End If
        End If
        ' Makes the exported sheet the one shown when the file is opened.
        wb.Worksheets.ActiveSheetIndex = ws.Index
        wb.Save(sExcelFilePath)

        If AskToShowIt = True Then
            OpenExportedFile(sExcelFilePath)
        End If

    End Sub

    Public Sub OpenExportedFile(ByVal FileName As String)
        If bsMessageBox("File created! " + vbCrLf + vbCrLf + "Would you like to open the file?" + vbCrLf, bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Information, "Export") = bsMsgBox.ReturnValues.Yes Then
            ' Any failure to start the file is caught and shown as a warning instead of reaching
            ' the caller.
            Try
                Dim p As New ELDENIAProcess(FileName, "")
                p.RunNoWait()
                p = Nothing
            Catch ex As Exception
                bsMessageBox("The file could not be opened." + vbCrLf + vbCrLf + ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Export")
            End Try
        End If
    End Sub


End Class
