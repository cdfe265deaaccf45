' A dialog for editing a list of cell value updates in a grid. LoadGrid binds the grid to the
' CellValueUpdates data table and adds blank rows, the user fills sheet name, cell address,
' default value, data type and event, and SaveGrid rebuilds the collection from the rows when OK
' is pressed. The sheet-name picker opens the workbook at m_WorkbookPath the first time it is used
' and keeps it in wbs and wb for later picks, and the cell-address picker passes the held workbook
' to its viewer. Callers check Status, then read CellUpdates.
Option Explicit On
Option Strict On

Imports NorteVo
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Imports SpreadsheetGear

Public Class CellUpdatesGrid
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The collection being edited. SaveGrid replaces it with a new object on OK, so a caller
    ''' reading CellUpdates afterwards gets a different instance from the one it passed in.
    ''' </summary>
    Private m_CellUpdates As CellValueUpdates
    Private m_WorkbookPath As String
    ''' <summary>
    ''' The table the grid is bound to. Grid edits land here, and SaveGrid reads its rows back.
    ''' </summary>
    Private m_Data As DataTable
    ''' <summary>
    ''' Set to True only by the OK button. Cancel, or closing the form any other way, leaves it
    ''' False.
    ''' </summary>
    Private m_Status As Boolean

    ''' <summary>
    ''' Created on the first sheet-name pick and then kept, so later picks reuse the open workbook
    ''' instead of reading the file again.
    ''' </summary>
    Private wbs As SpreadsheetGear.IWorkbookSet
    Private wb As SpreadsheetGear.IWorkbook

    Public Sub New(ByVal CellUpdates As CellValueUpdates, ByVal WorkbookPath As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        m_CellUpdates = CellUpdates
        m_Data = Nothing
        m_Status = False
        m_WorkbookPath = WorkbookPath

        wbs = Nothing
        wb = Nothing
    End Sub

    Private Sub CellUpdatesGrid_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoadGrid()
    End Sub

    Public Property CellUpdates() As CellValueUpdates
        Get
            Return m_CellUpdates
        End Get
        Set(ByVal value As CellValueUpdates)
            m_CellUpdates = value
        End Set
    End Property
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    ''' <summary>
    ''' A null collection is swapped for an empty one so GetDataTable always has something to read.
    ''' </summary>
    Private Sub LoadGrid()

        Dim aRow As DataRow, position As Integer = 0

        If m_CellUpdates Is Nothing Then
            m_CellUpdates = New CellValueUpdates
        End If
        m_Data = m_CellUpdates.GetDataTable
        ' Appends 50 empty rows that the user can type into. SaveGrid drops any that still lack a
        ' sheet or address.
        For position = 0 To 49
            aRow = m_Data.NewRow
            m_Data.Rows.Add(aRow)
        Next

        grd.DataSource = m_Data

    End Sub
    ''' <summary>
    ''' Builds a fresh collection from every row of m_Data, mapping the text labels in the DATATYPE
    ''' and ONEVENT columns to their enum values.
    ''' </summary>
    Private Sub SaveGrid()
        Dim cellReference As String
        Dim newItem As CellValueUpdate
        Dim sheetName As String, DefaultValue As String
        Dim aRow As DataRow, position As Integer = 0
        Dim eventName As CellValueUpdate.UpdateEvents, dataType As CellValueUpdate.CellDataTypes
        Dim _EventName As String, _DataType As String

        m_CellUpdates = Nothing : m_CellUpdates = New CellValueUpdates

        For Each aRow In m_Data.Rows

            ' Resets every field for each row so a DBNull column does not inherit the previous
            ' row's value.
            sheetName = "" : cellReference = "" : DefaultValue = "" : _DataType = "" : _EventName = ""
            If IsDBNull(aRow("SHEETNAME")) = False Then sheetName = CStr(aRow("SHEETNAME"))
            If IsDBNull(aRow("CELLADDRESS")) = False Then cellReference = CStr(aRow("CELLADDRESS"))
            If IsDBNull(aRow("DEFAULTVALUE")) = False Then DefaultValue = CStr(aRow("DEFAULTVALUE"))
            If IsDBNull(aRow("DATATYPE")) = False Then _DataType = CStr(aRow("DATATYPE"))
            If IsDBNull(aRow("ONEVENT")) = False Then _EventName = CStr(aRow("ONEVENT"))

            If sheetName Is Nothing Then sheetName = ""
            If cellReference Is Nothing Then cellReference = ""
            If DefaultValue Is Nothing Then DefaultValue = ""
            ' These defaults apply only to Nothing. An empty cell stays "" and falls to the Case
            ' Else branches below, which choose the same Text and BeforeWorkbookRefresh values.
            If _DataType Is Nothing Then _DataType = "Text"
            If _EventName Is Nothing Then _EventName = "Before Refresh"

            ' The match ignores case, so "date" gives DateValue. Any unrecognised label, such as
            ' "Currency", is stored as Text.
            Select Case _DataType.ToUpper
                Case "TEXT" : dataType = CellValueUpdate.CellDataTypes.Text
                Case "NUMERIC" : dataType = CellValueUpdate.CellDataTypes.Numeric
                Case "DATE" : dataType = CellValueUpdate.CellDataTypes.DateValue
                Case Else : dataType = CellValueUpdate.CellDataTypes.Text
            End Select
            ' Only "Before Refresh" and "After Refresh" are recognised. Any other text becomes
            ' BeforeWorkbookRefresh.
            Select Case _EventName.ToUpper
                Case "BEFORE REFRESH" : eventName = CellValueUpdate.UpdateEvents.BeforeWorkbookRefresh
                Case "AFTER REFRESH" : eventName = CellValueUpdate.UpdateEvents.AfterWorkbookRefresh
                Case Else : eventName = CellValueUpdate.UpdateEvents.BeforeWorkbookRefresh
            End Select

            ' Both values are trimmed before the test, so a row whose sheet is "Sheet1" but whose
            ' address is only spaces is skipped, as are the blank padding rows.
            If sheetName.Trim <> "" And cellReference.Trim <> "" Then
                newItem = New CellValueUpdate(sheetName, cellReference, DefaultValue, dataType, eventName)
                m_CellUpdates.Add(newItem)

            End If
        Next

    End Sub

    ''' <summary>
    ''' SaveGrid runs before Status is set, so if it throws, Status stays False and the form stays
    ''' open.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        SaveGrid()
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

    Private Sub riSheetName_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles riSheetName.ButtonClick

        Dim sheetNames As New ArrayList
        Dim FileInfo As System.IO.FileInfo
        Dim _SelectedSheet As String
        Dim dataRow As Integer
        Dim SheetNames_Form As GetSheetNames
        Dim aSheet As SpreadsheetGear.IWorksheet
        Dim sizeKB As Long

        Try

            ' With no file at the given path, the picker quietly does nothing.
            If System.IO.File.Exists(m_WorkbookPath) = False Then Exit Sub
            FileInfo = New System.IO.FileInfo(m_WorkbookPath)
            ' The length is in bytes despite the name. Above 10,000,000 bytes it is divided by
            ' 1,024,000 for the prompt, so 20,480,000 bytes is reported as "20MB".
            sizeKB = FileInfo.Length

            ' The first use creates the workbook set and opens the file into it.
            If wbs Is Nothing Then
                If sizeKB > 10000000 Then
                    sizeKB = CLng(sizeKB / 1024000)
                    If NorteVo.Globals.bsMessageBox("The workbook is " + sizeKB.ToString + "MB in size, it may take a moment to open" + vbNewLine + "Continue?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Continue?") = bsMsgBox.ReturnValues.No Then
                        Exit Sub
                    End If
                End If
                wbs = Factory.GetWorkbookSet
                wb = wbs.Workbooks.Open(m_WorkbookPath)

            End If
            ' Covers the case where the set exists but no workbook is held, by opening the file
            ' into the existing set.
            If wb Is Nothing Then
                If sizeKB > 10000000 Then
                    sizeKB = CLng(sizeKB / 1024000)
                    If NorteVo.Globals.bsMessageBox("The workbook is " + sizeKB.ToString + "MB in size, it may take a moment to open" + vbNewLine + "Continue?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Continue?") = bsMsgBox.ReturnValues.No Then
                        Exit Sub
                    End If
                End If
                wb = wbs.Workbooks.Open(m_WorkbookPath)

            End If

            If wb Is Nothing = False Then
                ' The dialog is shown only when the workbook has at least one worksheet.
                If wb.Worksheets Is Nothing = False AndAlso wb.Worksheets.Count > 0 Then
                    For Each aSheet In wb.Worksheets
                        sheetNames.Add(aSheet.Name)
                    Next
                    SheetNames_Form = New GetSheetNames(sheetNames)
                    SheetNames_Form.ShowDialog()
                    If SheetNames_Form.Status = True Then
                        _SelectedSheet = SheetNames_Form.SelectedSheet
                        ' The chosen name is written into whichever row has focus when the button
                        ' is pressed.
                        dataRow = GridView1.FocusedRowHandle
                        GridView1.SetRowCellValue(dataRow, "SHEETNAME", _SelectedSheet)
                    End If
                End If
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Error, "Error")
        Finally

        End Try

    End Sub

    Private Sub riCellAddress_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles riCellAddress.ButtonClick

        Dim sizeKB As Long = 0
        Try

            ' Here the size prompt appears only while no workbook is held. This handler does not
            ' open the file itself and passes wb to the viewer as it stands.
            If wb Is Nothing Then
                If System.IO.File.Exists(m_WorkbookPath) Then
                    Dim FileInfo As New System.IO.FileInfo(m_WorkbookPath)
                    sizeKB = FileInfo.Length
                    If sizeKB > 10000000 Then
                        sizeKB = CLng(sizeKB / 1024000)
                        If NorteVo.Globals.bsMessageBox("The workbook is " + sizeKB.ToString + "MB in size, it may take a moment to open" + vbNewLine + "Continue?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Continue?") = bsMsgBox.ReturnValues.No Then
                            Exit Sub
                        End If
                    End If
                End If
            End If

            Dim dataRow As Integer, selectedSheet As String, selectedRange As String, range_form As ExcelSheetViewer
            dataRow = GridView1.FocusedRowHandle
            If IsDBNull(GridView1.GetFocusedRowCellValue("SHEETNAME")) = False Then
                selectedSheet = CStr(GridView1.GetFocusedRowCellValue("SHEETNAME"))
            Else
                selectedSheet = ""
            End If
            If IsDBNull(GridView1.GetFocusedRowCellValue("CELLADDRESS")) = False Then
                selectedRange = CStr(GridView1.GetFocusedRowCellValue("CELLADDRESS"))
            Else
                selectedRange = ""
            End If
            If selectedSheet Is Nothing Then selectedSheet = ""
            ' A sheet is required because the viewer is opened on that named sheet.
            If selectedSheet.Trim = "" Then
                NorteVo.Globals.bsMessageBox("You must enter a worksheet name first", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Validation")
            Else
                ' SingleCell limits the pick to one cell, and its address replaces the row's
                ' CELLADDRESS only if the viewer reports success.
                range_form = New ExcelSheetViewer(wb, m_WorkbookPath, selectedSheet, selectedRange, ExcelSheetViewer.SelectionTypes.SingleCell)
                range_form.ShowDialog()
                If range_form.Status = True Then
                    selectedRange = range_form.RangeAddress
                    GridView1.SetRowCellValue(dataRow, "CELLADDRESS", selectedRange)
                End If
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Error, "Error")
        End Try

    End Sub

    Private Sub btnShowCalendar_Click(sender As Object, e As EventArgs) Handles btnShowCalendar.Click
        Try
            ' An empty grid has no focused row to read or write, so the handler returns early.
            If GridView1.RowCount = 0 Then Exit Sub
            Dim calendar As CalendarViewer, existingDate As String, dateValue As Date
            Dim focusedRow As Integer = GridView1.FocusedRowHandle
            If IsDBNull(GridView1.GetRowCellValue(focusedRow, "DEFAULTVALUE")) = False Then
                existingDate = CStr(GridView1.GetRowCellValue(focusedRow, "DEFAULTVALUE"))
            Else
                existingDate = ""
            End If
            calendar = New CalendarViewer
            ' An existing value seeds the calendar if it is in the stored MM/dd/yyyy form, or else
            ' if IsDate can parse it under the current culture.
            If Date.TryParseExact(existingDate, "MM/dd/yyyy", System.Globalization.CultureInfo.CurrentCulture, System.Globalization.DateTimeStyles.None, dateValue) Then
                calendar.SetDate(dateValue)
            ElseIf IsDate(existingDate) = True Then
                dateValue = CDate(existingDate)
                calendar.SetDate(dateValue)
            End If
            calendar.ShowDialog()
            If calendar.Status = True Then
                ' The date is stored as MM/dd/yyyy text, the same form the parse above tries
                ' first. DATATYPE is set to "Date" so that SaveGrid maps the row to DateValue.
                GridView1.SetRowCellValue(focusedRow, "DEFAULTVALUE", Format(calendar.SelectedDate, "MM/dd/yyyy"))
                GridView1.SetRowCellValue(focusedRow, "DATATYPE", "Date")
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnDeleteRow_Click(sender As Object, e As EventArgs) Handles btnDeleteRow.Click
        Dim retval As bsMsgBox.ReturnValues
        Try
            ' The confirmation prompt matches the one used by the Delete key in GridView1_KeyDown.
            retval = NorteVo.Globals.bsMessageBox("Delete Row?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Delete")
            If retval = bsMsgBox.ReturnValues.Yes Then
                Me.GridView1.DeleteRow(GridView1.FocusedRowHandle)
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Error, "Error")
        End Try
    End Sub

    Private Sub GridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles GridView1.KeyDown
        Dim retval As bsMsgBox.ReturnValues
        If e.KeyCode = Keys.Delete Then
            retval = NorteVo.Globals.bsMessageBox("Delete Row?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Delete")
            If retval = bsMsgBox.ReturnValues.Yes Then
                ' Uses the view that raised the event rather than GridView1 by name, and deletes
                ' its focused row only after a Yes answer.
                Dim View As DevExpress.XtraGrid.Views.Grid.GridView = DirectCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
                View.DeleteRow(View.FocusedRowHandle)
            End If
        End If
    End Sub

End Class
