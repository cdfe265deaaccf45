' A picker form shows one worksheet of a SpreadsheetGear workbook and returns the cell, range or
' chart the user selects. The constructor stores a workbook, or a path to open when none is
' passed, along with the sheet name, the starting address and the selection mode. Load sizes the
' form and calls LoadSheet, which hides the other sheets, activates the requested one and
' preselects the starting address through SelectRange. Selection-change events refresh txtRange
' through GetRange. OK reads GetRange once more into RangeAddress and sets Status to True before
' closing, so callers read both after the form closes.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms

Public Class ExcelSheetViewer
    ''' <summary>
    ''' Holds the starting address on entry. After OK it holds the chosen address without dollar
    ''' signs, cut to its first cell in SingleCell mode, or a shape name in Chart mode.
    ''' </summary>
    Private m_RangeAddress As String
    Private m_Workbook As SpreadsheetGear.IWorkbook
    Private m_WorkbookPath As String
    Private m_SheetName As String
    ''' <summary>
    ''' Stays False until OK succeeds, so Cancel or closing the window any other way reports no
    ''' selection.
    ''' </summary>
    Private m_Status As Boolean
    ''' <summary>
    ''' Decides which selection events update the text box and what GetRange returns.
    ''' </summary>
    Private m_SelectionType As SelectionTypes

    Public Enum SelectionTypes
        SingleCell
        Range
        Chart
    End Enum

    Public Sub New(ByVal Workbook As SpreadsheetGear.IWorkbook, _
                   ByVal WorkbookPath As String, _
                   ByVal SheetName As String, _
                   ByVal CurrentRangeAddress As String, _
                   ByVal SelectionType As SelectionTypes)
        InitializeComponent()
        m_Workbook = Workbook
        m_WorkbookPath = WorkbookPath
        m_SheetName = SheetName
        m_RangeAddress = CurrentRangeAddress
        m_Status = False
        m_SelectionType = SelectionType
    End Sub

    Private Sub ExcelSheetViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim hw As Integer = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        Dim hh As Integer = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
        ' Sizes the form to 80% of the primary screen, centres it horizontally and sets Top to a
        ' quarter of the leftover height. On a 1920x1080 screen that gives 1536x864 at Left 192,
        ' Top 54.
        Me.Width = hw * 0.8
        Me.Height = hh * 0.8
        Me.Left = CInt((hw - Me.Width) / 2)
        Me.Top = CInt((hh - Me.Height) / 4)
        LoadSheet()
    End Sub
    Public ReadOnly Property RangeAddress() As String
        Get
            Return m_RangeAddress
        End Get
    End Property
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    Private Sub LoadSheet()
        Try
            Me.Cursor = Cursors.WaitCursor
            ' A workbook passed to the constructor is used as given. Only when none was passed is
            ' one opened from the path, and nothing loads if that file does not exist.
            If m_Workbook Is Nothing Then
                If System.IO.File.Exists(m_WorkbookPath) Then
                    m_Workbook = SpreadsheetGear.Factory.GetWorkbook(m_WorkbookPath)
                    Wb.ActiveWorkbook = m_Workbook
                End If
            End If

            If m_Workbook IsNot Nothing Then
                Try
                    Wb.GetLock()
                    Dim ws As SpreadsheetGear.IWorksheet
                    For Each ws In m_Workbook.Worksheets
                        ' Names are compared case-insensitively, and every sheet whose name
                        ' differs is set to VeryHidden.
                        If ws.Name.ToUpper <> m_SheetName.ToUpper Then
                            ws.Visible = SpreadsheetGear.SheetVisibility.VeryHidden
                        End If
                    Next
                    ws = m_Workbook.Worksheets(m_SheetName)
                    Wb.ActiveWorksheet = ws
                Catch ex As Exception
                    Me.Cursor = Cursors.Default
                    NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
                Finally
                    ' SelectRange runs even after a failure above. An exception it rethrows leaves
                    ' this inner block and is reported by the outer Catch.
                    Wb.ReleaseLock()
                    SelectRange()
                End Try
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    Private Sub SelectRange()
        ' A Nothing or blank address leaves the default selection as it is.
        If m_RangeAddress Is Nothing Then Return
        If m_RangeAddress.Trim = "" Then Return
        Try
            Wb.GetLock()
            Wb.ActiveWorksheet.Cells(ToSSGearRange(m_RangeAddress)).Select()
        Catch ex As Exception
            Throw ex
        Finally
            Wb.ReleaseLock()
        End Try
    End Sub
    Private Function ToSSGearRange(ByVal range As String) As String
        ToSSGearRange = range
    End Function
    Private Function ToExcelMailRange(ByVal range As String) As String
        Return range.Replace("$", "")
    End Function
    Private Function GetRange() As String
        Dim r As SpreadsheetGear.IRange
        Dim s As SpreadsheetGear.Shapes.IShape
        GetRange = ""
        Try
            Wb.GetLock()
            txtRange.Text = ""
            ' Range and SingleCell modes read the whole selection with the dollar signs removed,
            ' so $B$2:$D$5 becomes B2:D5. Chart mode returns the name of the first selected shape
            ' holding a chart, or an empty string when none does.
            If m_SelectionType = SelectionTypes.Range Or m_SelectionType = SelectionTypes.SingleCell Then
                r = Wb.RangeSelection
                GetRange = r.Address
                GetRange = GetRange.Replace("$", "")
                txtRange.Text = GetRange
            Else
                If Wb.ShapeSelection.Count > 0 Then
                    For Each s In Wb.ShapeSelection
                        If s.HasChart Then
                            GetRange = s.Name
                            txtRange.Text = GetRange
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Throw ex
        Finally
            Wb.ReleaseLock()
        End Try
    End Function

    Private Sub Wb_RangeSelectionChanged(ByVal sender As Object, ByVal e As SpreadsheetGear.Windows.Forms.RangeSelectionChangedEventArgs) Handles Wb.RangeSelectionChanged
        ' Only the text box update matters here: the returned value is discarded and errors are
        ' ignored, so a bad selection does not interrupt the user.
        If m_SelectionType = SelectionTypes.Range Or m_SelectionType = SelectionTypes.SingleCell Then
            Try
                Dim s As String = GetRange()
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim tokens() As String = {":"}
        Dim ary() As String
        Try
            'Parse range for range start (Y:Y becomes just Y)
            m_RangeAddress = GetRange()
            If m_SelectionType = SelectionTypes.SingleCell Then
                ' In SingleCell mode a multi-cell address is cut to the part before the first
                ' colon, so B2:D5 becomes B2.
                If InStr(m_RangeAddress, ":") > 0 Then
                    ary = m_RangeAddress.Split(tokens, StringSplitOptions.RemoveEmptyEntries)
                    If ary.GetUpperBound(0) >= 0 Then
                        m_RangeAddress = ary(0)
                    End If
                End If
            End If

            ' Status is set only after the address is read, so an exception from GetRange leaves
            ' Status False and the form open.
            m_Status = True
            Me.Close()
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

    Private Sub Wb_ShapeSelectionChanged(ByVal sender As Object, ByVal e As SpreadsheetGear.Windows.Forms.ShapeSelectionChangedEventArgs) Handles Wb.ShapeSelectionChanged
        ' Does the same as the range handler, but only in Chart mode.
        If m_SelectionType = SelectionTypes.Chart Then
            Try
                Dim s As String = GetRange()
            Catch ex As Exception
            End Try
        End If
    End Sub
End Class
