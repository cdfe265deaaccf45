' Part of a grid report form that builds source text for shared date and string helper functions
' and tracks which functions failed. It also shows the last run's log, creates and opens workbook
' packages, exports every view tab to Excel, and checks dataset world access. Opening a package
' goes through the report manager, which returns a temp path and file names. The contents are then
' read, loaded offline through LoadDocument, and the package's configuration hides the export and
' clipboard buttons. Export selects each tab in turn, exports GridView1 and Chart for it, and adds
' one ExportRecord per tab to the caller's list. The errored-functions table is shared state, and
' it must be created before IsErroredFunction reads it.
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Math
Imports System.Data
Imports BrasaZa
Imports ELDENIALib
Imports NorteVo
Imports PBLib
Imports CyroVia
Imports System.Windows.Forms
Imports System.Drawing
Imports BrasaZa.VISDataField
Imports BrasaZa.VISDBDataField
Imports QueryDesigner.Documents.BlueSkyOlapReport
Imports QueryDesigner.Documents.Fields

Imports DevExpress.XtraPivotGrid
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraBars

Namespace QueryDesignObjects
Partial Public Class GridReportForm
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Class variables"

#End Region

#Region "Properties"

#End Region

#Region "Functions"

    ''' <summary>
    ''' Returns Visual Basic source text made only of Public Shared member declarations, indented
    ''' four spaces, with no enclosing type, so whatever uses it has to place it inside a class.
    ''' Each function is followed by a blank line. Most wrap one Date, String or
    ''' Microsoft.VisualBasic call.
    ''' </summary>
    Private Function GetPredefinedFunctionsCode() As String
        Dim sRet As String = ""
        ' Every emitted line ends with RT, so the text is CRLF-separated throughout.
        Dim RT As String = vbCrLf

        ' These two appends start the text with two line breaks before the first comment line.
        sRet += "" & RT
        sRet += RT
        sRet += "    ' DATE FUNCTIONS " & RT
        sRet += "    Public Shared Function AddDays(ByVal dt As Date, ByVal num As Integer) As Date" & RT
        sRet += "        Return dt.AddDays(num)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT

        sRet += "    Public Shared Function AddHours(ByVal dt As Date, ByVal num As Integer) As Date" & RT
        sRet += "        Return dt.AddHours(num)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT

        sRet += "    Public Shared Function AddMilliseconds(ByVal dt As Date, ByVal num As Integer) As Date" & RT
        sRet += "        Return dt.AddMilliseconds(num)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT

        sRet += "    Public Shared Function AddMinutes(ByVal dt As Date, ByVal num As Integer) As Date" & RT
        sRet += "        Return dt.AddMinutes(num)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function AddMonths(ByVal dt As Date, ByVal num As Integer) As Date" & RT
        sRet += "        Return dt.AddMonths(num)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function AddSeconds(ByVal dt As Date, ByVal num As Integer) As Date" & RT
        sRet += "        Return dt.AddSeconds(num)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function AddYears(ByVal dt As Date, ByVal num As Integer) As Date" & RT
        sRet += "        Return dt.AddYears(num)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        ' The interval is passed as a string to Microsoft.VisualBasic.DateDiff. For example,
        ' interval "d" with dt2 two days after dt1 gives 2, and a negative count comes back when
        ' dt2 is earlier.
        sRet += "    Public Shared Function DateDiff(ByVal format As String, ByVal dt1 As Date, ByVal dt2 As Date) As Integer" & RT
        sRet += "        Return Microsoft.VisualBasic.DateDiff(format, dt1, dt2)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function DateOnly(ByVal dt As Date) As Date" & RT
        sRet += "        Return dt.Date" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT

        ' The DayOfWeek enum is returned as its number: Sunday is 0 and Saturday is 6.
        sRet += "    Public Shared Function DayOfWeek(ByVal dt As Date) As Integer" & RT
        sRet += "        Return dt.DayOfWeek" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function DayOfYear(ByVal dt As Date) As Integer" & RT
        sRet += "        Return dt.DayOfYear" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        ' Only the year and month of dt are used, so any day in February of a leap year gives 29.
        sRet += "    Public Shared Function DaysInMonth(ByVal dt As Date) As Integer" & RT
        sRet += "        Return Date.DaysInMonth(dt.Year, dt.Month)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function GetDay(ByVal dt As Date) As Integer" & RT
        sRet += "        Return dt.Day" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function GetHour(ByVal dt As Date) As Integer" & RT
        sRet += "        Return dt.Hour" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT

        sRet += "    Public Shared Function GetLongDateString(ByVal dt As Date) As String" & RT
        sRet += "        Return dt.ToLongDateString" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function GetLongTimeString(ByVal dt As Date) As String" & RT
        sRet += "        Return dt.ToLongTimeString" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function GetMilliseconds(ByVal dt As Date) As Integer" & RT
        sRet += "        Return dt.Millisecond" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function GetMinute(ByVal dt As Date) As Integer" & RT
        sRet += "        Return dt.Minute" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function GetMonth(ByVal dt As Date) As Integer" & RT
        sRet += "        Return dt.Month" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function GetSecond(ByVal dt As Date) As Integer" & RT
        sRet += "        Return dt.Second" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function GetShortDateString(ByVal dt As Date) As String" & RT
        sRet += "        Return dt.ToShortDateString" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function GetShortTimeString(ByVal dt As Date) As String" & RT
        sRet += "        Return dt.ToShortTimeString" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function GetUniversalTime(ByVal dt As Date) As Date" & RT
        sRet += "        Return dt.ToUniversalTime()" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function GetYear(ByVal dt As Date) As Integer" & RT
        sRet += "        Return dt.Year" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        ' Unlike the other date helpers, this takes a String, so text can be tested before it is
        ' converted to a Date.
        sRet += "    Public Shared Function IsDate(ByVal dt As String) As Boolean" & RT
        sRet += "        Return Microsoft.VisualBasic.IsDate(dt)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function IsLeapYear(ByVal dt As Date) As Boolean" & RT
        sRet += "        Return Date.IsLeapYear(dt.Year)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        ' A newly constructed DateTimeFormatInfo is culture-independent, so month and day names in
        ' the input are read the same way whatever the machine's culture. Input that does not
        ' match format exactly makes Date.ParseExact throw a FormatException.
        sRet += "    Public Shared Function ParseExact(ByVal dt As String, ByVal format As String) As Date" & RT
        sRet += "        Dim formatInfo As New System.Globalization.DateTimeFormatInfo()" & RT
        sRet += "        Dim d As Date" & RT
        sRet += "        d = Date.ParseExact(dt, format, formatInfo)" & RT
        sRet += "        Return d" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        ' Returns local time, not UTC. GetUniversalTime above converts a local value when needed.
        sRet += "    Public Shared Function SystemDate() As Date" & RT
        sRet += "        Return Date.Now" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    ' STRING FUNCTIONS" & RT
        sRet += "" & RT
        ' Turns String.Compare's ordering result into equality. The third argument is ignoreCase,
        ' so "ABC" and "abc" give True when caseInsensitive is True.
        sRet += "    Public Shared Function Compare(ByVal str1 As String, ByVal str2 As String, ByVal caseInsensitive As Boolean) As Boolean" & RT
        sRet += "        If String.Compare(str1, str2, caseInsensitive) = 0 Then" & RT
        sRet += "            Return True" & RT
        sRet += "        Else" & RT
        sRet += "            Return False" & RT
        sRet += "        End If" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function Concat(ByVal str1 As String, ByVal str2 As String) As String" & RT
        sRet += "        Return String.Concat(str1, str2)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT

        sRet += "    Public Shared Function StringContains(ByVal str1 As String, ByVal str2 As String) As Boolean" & RT
        sRet += "        Return str1.Contains(str2)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function EndsWith(ByVal str1 As String, ByVal str2 As String) As Boolean" & RT
        sRet += "        Return str1.EndsWith(str2)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function Format(ByVal str1 As Object, ByVal formatStr As String) As String" & RT
        sRet += "        Return Microsoft.VisualBasic.Format(str1, formatStr)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function IndexOf(ByVal str1 As String, ByVal str2 As String) As Integer" & RT
        sRet += "        Return str1.IndexOf(str2)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        ' InStr is 1-based and returns 0 when nothing is found. IndexOf above is 0-based and
        ' returns -1. For "abc" and "c", IndexOf gives 2 and InString gives 3.
        sRet += "    Public Shared Function InString(ByVal str1 As String, ByVal str2 As String) As Integer" & RT
        sRet += "        Return Microsoft.VisualBasic.InStr(str1, str2)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT

        sRet += "    Public Shared Function Insert(ByVal str1 As String, ByVal str2 As String, ByVal pos As Integer) As String" & RT
        sRet += "        Return str1.Insert(pos, str2)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT

        ' The quadrupled quotes in this source emit a doubled quote pair, which is a string
        ' literal in the generated code.
        sRet += "    Public Shared Function IsNullOrEmpty(ByVal str As String) As Boolean" & RT
        sRet += "        If str Is Nothing Then Return True" & RT
        sRet += "        If str = """" Then Return True" & RT
        sRet += "        Return False" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT

        sRet += "    Public Shared Function LastIndexOf(ByVal str1 As String, ByVal str2 As String) As Integer" & RT
        sRet += "        Return str1.LastIndexOf(str2)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function PadLeft(ByVal str1 As String, ByVal c As String, ByVal totalLength As Integer) As String" & RT
        sRet += "        Return str1.PadLeft(totalLength, c)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function PadRight(ByVal str1 As String, ByVal c As String, ByVal totalLength As Integer) As String" & RT
        sRet += "        Return str1.PadRight(totalLength, c)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT

        sRet += "    Public Shared Function Remove(ByVal str1 As String, ByVal StartPos As Integer, ByVal NumChars As Integer) As String" & RT
        sRet += "        Return str1.Remove(StartPos, NumChars)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        ' This is the only string helper here that checks for Nothing: a Nothing input returns
        ' Nothing instead of failing on the member call.
        sRet += "    Public Shared Function Replace(ByVal str1 As String, ByVal valueToSearchFor As String, ByVal replaceWithValue As String) As String" & RT
        sRet += "        If Not(str1 Is Nothing) Then " & RT
        sRet += "             Return str1.Replace(valueToSearchFor, replaceWithValue)" & RT
        sRet += "        Else" & RT
        sRet += "             Return Nothing" & RT
        sRet += "        End If" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function StartsWith(ByVal str1 As String, ByVal valueToSearchFor As String) As Boolean" & RT
        sRet += "        Return str1.StartsWith(valueToSearchFor)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT

        ' Only the start position is checked. "abc" with StartPos 5 gives an empty string, while
        ' the length argument is passed on to String.Substring unchanged.
        sRet += "    Public Shared Function Substring(ByVal str1 As String, ByVal StartPos As Integer, ByVal numChars As Integer) As String" & RT
        sRet += "        If StartPos > str1.Length Then Return """"" & RT
        sRet += "        Return str1.Substring(StartPos, numChars)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function ToUpper(ByVal str As String) As String" & RT
        sRet += "        Return str.ToUpper()" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function ToLower(ByVal str As String) As String" & RT
        sRet += "        Return str.ToLower()" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT

        ' The one-character string is placed into a one-element Char array, because String.Trim
        ' takes an array of characters. The character is removed from both ends, and TrimEnd and
        ' TrimStart below do the same for one end.
        sRet += "    Public Shared Function TrimChars(ByVal str As String, ByVal CharToTrim As String) As String" & RT
        sRet += "        Dim c() As Char" & RT
        sRet += "        ReDim c(0)" & RT
        sRet += "        c(0) = CharToTrim" & RT
        sRet += "        Return str.Trim(c)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function Trim(ByVal str As String) As String" & RT
        sRet += "        Return str.Trim" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function TrimEnd(ByVal str As String, ByVal CharToTrim As String) As String" & RT
        sRet += "        Dim c() As Char" & RT
        sRet += "        ReDim c(0)" & RT
        sRet += "        c(0) = CharToTrim" & RT
        sRet += "        Return str.TrimEnd(c)" & RT
        sRet += "    End Function" & RT
        sRet += "" & RT


        sRet += "    Public Shared Function TrimStart(ByVal str As String, ByVal CharToTrim As String) As String" & RT
        sRet += "        Dim c() As Char" & RT
        sRet += "        ReDim c(0)" & RT
        sRet += "        c(0) = CharToTrim" & RT
        sRet += "        Return str.TrimStart(c)" & RT
        sRet += "    End Function" & RT
        ' The last function ends with two line breaks instead of one.
        sRet += "" & RT & RT
        Return sRet
    End Function

    Private Sub SetDateInterval(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub DuplicateField(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub EditFunctionMenuItem(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>
    ''' Opens a viewer on the last run's log only when the report, its dataset manager and the log
    ''' events all exist. Otherwise it tells the user to run the dataset first.
    ''' </summary>
    Public Sub ShowZENTAVIOLog()
        Dim bFound As Boolean = False
        Dim blf As ZENTAVIOLogViewer
        Try
            If (Not m_Report Is Nothing) AndAlso (Not m_Report.DatasetManager Is Nothing) AndAlso (Not m_Report.DatasetManager.LastRunZENTAVIOLogEvents Is Nothing) Then
                bFound = True
                ' bFound is set before the viewer is built. A failure while building or showing it
                ' is reported as an error, and the "no log" message is not shown either.
                blf = New ZENTAVIOLogViewer(m_Report.DatasetManager.LastRunZENTAVIOLogEvents.GetDataTable(9999999))
                blf.ShowDialog()
            End If
        Catch ex As Exception
            ' Errors raised while building or showing the viewer are reported here and do not
            ' reach the caller.
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            blf = Nothing
        End Try
        ' bFound stays False only when one of the three objects checked above was Nothing.
        If Not bFound Then
            bsMessageBox("There is no log available at this time. Please execute this Dataset first, then you can view the resulting log", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Validation")
        End If
    End Sub


    ''' <summary>
    ''' Replaces the table with a new empty one, so IsErroredFunction can be called safely
    ''' afterwards.
    ''' </summary>
    Private Sub ClearErroredFunctionsList()
        m_ErroredFunctions = Nothing
        m_ErroredFunctions = New Hashtable
    End Sub

    ''' <summary>
    ''' Records a function name once: key and value are both the name, and a name already present is
    ''' skipped, so Add never sees a duplicate key. Hashtable keys are case-sensitive by default, so
    ''' "Sum" and "sum" would be two entries.
    ''' </summary>
    Private Sub AddToErroredFunctionsList(ByVal FunctionName As String)
        If m_ErroredFunctions Is Nothing Then m_ErroredFunctions = New Hashtable
        If m_ErroredFunctions.Item(FunctionName) Is Nothing Then
            m_ErroredFunctions.Add(FunctionName, FunctionName)
        End If
    End Sub

    ''' <summary>
    ''' Unlike AddToErroredFunctionsList, this reads m_ErroredFunctions without creating it.
    ''' ClearErroredFunctionsList or AddToErroredFunctionsList must have run first, or the Item
    ''' lookup throws.
    ''' </summary>
    Private Function IsErroredFunction(ByVal FunctionName As String) As Boolean
        Dim bRet As New Boolean
        bRet = False
        If Not m_ErroredFunctions.Item(FunctionName) Is Nothing Then bRet = True
        Return bRet
    End Function

    ''' <summary>
    ''' Does nothing when no report is loaded. The selected tab's layout is saved before the report
    ''' is handed to the manager, so the document it packages carries the layout currently on
    ''' screen. Any failure, including from Cleanup, is shown in a message box.
    ''' </summary>
    Public Sub CreateWorkbookPackage(ByVal CurrentUserName As String)
        If Not m_Report Is Nothing Then
            Try
                Dim bopm As New Documents.ValtaTecOlapReportManager

                If Not ViewTabs.SelectedTabPage Is Nothing Then SaveViewLayout(ViewTabs.SelectedTabPage)
                bopm.ReportDocument = m_Report
                Try
                    bopm.CreateWorkbookPackage(CurrentUserName)
                Finally
                    ' Cleanup is in a Finally block, so it also runs when package creation throws.
                    bopm.Cleanup()
                End Try
            Catch ex As Exception
                bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Lets the report manager open a package, and treats EncryptedFilename as filled by that call.
    ''' Returns False only when the user cancelled. A later failure while reading or loading is
    ''' shown to the user, but the function still returns True.
    ''' </summary>
    Public Function OpenWorkbookPackage() As Boolean
        Dim TempPath As String = ""
        Dim EncryptedFilename As String = ""
        Dim DecryptedFilename As String = ""
        Dim BSOContents As String = ""
        Dim bRet As Boolean = True 'default to true
        Dim DSSConfig As New DSSConfiguration()
        Dim bNoDatasetWorldAccess As Boolean = False
        Try
            Dim bopm As New Documents.ValtaTecOlapReportManager

            TempPath = bopm.OpenWorkbookPackage(EncryptedFilename, DecryptedFilename, DSSConfig)
            ' Mapping Nothing to "CLOSE" lets the single comparison below handle both cancel
            ' signals.
            If EncryptedFilename Is Nothing Then EncryptedFilename = "CLOSE"

            If EncryptedFilename = "CLOSE" Then
                'user cancelled operation
                bRet = False
                ' Exit Function skips Return bRet, so the caller receives the function's own
                ' default result, which is False.
                Exit Function
            Else
                bRet = True
            End If

            BSOContents = bopm.ReadFromTextFile(EncryptedFilename, Nothing)

            ' The package is always loaded as an Offline document, with the temp path from the
            ' manager and the current user name.
            LoadDocument(BSOContents, "", m_CurUserName, -1, TempPath, True, Documents.BlueSkyOlapReport.ConnectivityTypes.Offline, bNoDatasetWorldAccess)

            ' The package configuration is attached after loading, and it can only hide the export
            ' and clipboard buttons. Nothing here makes them visible again.
            If Not m_Report Is Nothing Then
                m_Report.DSSConfig = DSSConfig
                If Not DSSConfig.CanExport Then btnExport.Visibility = BarItemVisibility.Never
                If Not DSSConfig.CanClipboard Then btnCopyChartToClipboard.Visibility = BarItemVisibility.Never
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Same flow as the parameterless overload, except that the package file is given by the caller
    ''' and passed to the manager together with True.
    ''' </summary>
    Public Function OpenWorkbookPackage(ByVal DSSFile As String) As Boolean
        Dim TempPath As String = ""
        Dim EncryptedFilename As String = ""
        Dim DecryptedFilename As String = ""
        Dim BSOContents As String = ""
        Dim bRet As Boolean = True 'default to true
        Dim DSSConfig As New DSSConfiguration()
        Dim bNoDatasetWorldAccess As Boolean = False
        Try
            Dim bopm As New Documents.ValtaTecOlapReportManager

            TempPath = bopm.OpenWorkbookPackage(DSSFile, EncryptedFilename, DecryptedFilename, DSSConfig, True)
            If EncryptedFilename Is Nothing Then EncryptedFilename = "CLOSE"

            If EncryptedFilename = "CLOSE" Then
                'user cancelled operation
                bRet = False
                Exit Function
            Else
                bRet = True
            End If

            BSOContents = bopm.ReadFromTextFile(EncryptedFilename, Nothing)

            LoadDocument(BSOContents, "", m_CurUserName, -1, TempPath, True, Documents.BlueSkyOlapReport.ConnectivityTypes.Offline, bNoDatasetWorldAccess)

            If Not m_Report Is Nothing Then
                m_Report.DSSConfig = DSSConfig
                If Not DSSConfig.CanExport Then btnExport.Visibility = BarItemVisibility.Never
                If Not DSSConfig.CanClipboard Then btnCopyChartToClipboard.Visibility = BarItemVisibility.Never
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try
        Return bRet
    End Function

#End Region

#Region "Events"

    ''' <summary>
    ''' Shows the properties dialog in grid layout with the layout type and chart option disabled.
    ''' It locks fields when the current user is not the report's owner. Type and description are
    ''' written back only when the dialog reports Status True. With no report loaded, the first
    ''' property read throws, and the error is shown in a message box.
    ''' </summary>
    Private Sub btnWorkbookProperties_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnWorkbookProperties.ItemClick
        Try
            Dim newRpt As New NewOlapReport
            newRpt.WorkbookDialogHeader = "Workbook Properties"
            newRpt.ReportType = m_Report.ReportType
            newRpt.LayoutType = Documents.BlueSkyOlapReport.LayoutTypes.GRID
            newRpt.HideChartCheckVisible(False)
            newRpt.LayoutTypeEnabled(False)
            newRpt.Description = m_Report.ReportDescription
            If m_Report.OwnerId <> m_Report.CurrentUserId Then
                newRpt.LockFields(True)
            End If
            newRpt.ShowDialog()
            If newRpt.Status Then
                m_Report.ReportType = newRpt.ReportType
                m_Report.ReportDescription = newRpt.Description
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

#End Region

#Region "Export"

    ''' <summary>
    ''' Writes one Excel file per view tab into a TempPackages folder under the application base
    ''' directory. Each tab gets an ExportRecord appended to FileList, which the caller reads
    ''' afterwards. When an error occurs the loop stops, and records already added stay in the list.
    ''' </summary>
    Public Sub ExportAllReports(ByRef FileList As ArrayList, ByVal UseNativeFormat As Boolean, ByVal FileExt As String)
        Dim fi As String
        Dim RecordToAdd As ExportRecord
        Dim ff As String = ""
        Dim ms As IO.MemoryStream = Nothing
        Dim TabName As String = ""
        Dim xoo As XlsExportOptions
        Dim xloo As XlsxExportOptions
        Dim usedNames As New Hashtable

        Try
            ShowLoadingPanel("Building Excel Worksheets")

            ' The base directory is given a trailing backslash if it lacks one, so the folder name
            ' can be appended directly.
            ff = System.AppDomain.CurrentDomain.BaseDirectory
            If ff.Chars(ff.Length - 1) <> "\" Then ff += "\"

            ff += "TempPackages\"
            ' The export below always reads GridView1 and Chart. Selecting the tab and pumping
            ' pending messages lets them show this tab's view before they are read.
            For Each vtp As DevExpress.XtraTab.XtraTabPage In ViewTabs.TabPages
                ViewTabs.SelectedTabPage = vtp
                System.Windows.Forms.Application.DoEvents()

                xoo = New XlsExportOptions()
                xloo = New XlsxExportOptions
                ' Value mode writes cell values with their data types, while Text mode writes the
                ' text as displayed in the grid.
                If UseNativeFormat Then
                    xoo.TextExportMode = TextExportMode.Value
                    xloo.TextExportMode = TextExportMode.Value
                Else
                    xoo.TextExportMode = TextExportMode.Text
                    xloo.TextExportMode = TextExportMode.Text
                End If

                SetupFieldLevelNativeFormats()

                ' Normalises the extension: Nothing, blank or anything other than .XLS or .XLSX
                ' becomes ".XLSX", so ".xls" becomes ".XLS" and ".csv" becomes ".XLSX". Repeating
                ' this on later passes leaves the value unchanged.
                If FileExt Is Nothing Then FileExt = ".XLSX"
                If FileExt.Trim = "" Then FileExt = ".XLSX"
                FileExt = FileExt.ToUpper
                If FileExt <> ".XLS" And FileExt <> ".XLSX" Then FileExt = ".XLSX"

                ' The sheet name keeps the raw tab caption and report name joined by " - ". Only
                ' the file name is stripped of special characters.
                TabName = vtp.Text & " - " & m_Report.ReportName

                xoo.SheetName = TabName
                xloo.SheetName = TabName

                ' The name is the stripped tab caption, "_", the stripped report name and the
                ' extension. Tab "Sales" on report "Q1" gives TempPackages\Sales_Q1.XLSX. When two
                ' tabs' stripped names match, a number is added before the extension.
                fi = ff & StripSpecialChars(vtp.Text) & "_" & StripSpecialChars(m_Report.ReportName) & FileExt
                ' The counter is incremented before its first use, so the first clash gets suffix
                ' 2. A second "Sales" tab on report "Q1" becomes Sales_Q1_2.XLSX. Names are
                ' compared in upper case, so "sales" and "Sales" clash too.
                Dim n As Integer = 1
                While usedNames.ContainsKey(fi.ToUpper)
                    n += 1
                    fi = ff & StripSpecialChars(vtp.Text) & "_" & StripSpecialChars(m_Report.ReportName) & "_" & n & FileExt
                End While
                usedNames.Add(fi.ToUpper, fi)

                ' FileExt can only be .XLS or .XLSX here, so exactly one export runs for each tab.
                Select Case FileExt
                    Case ".XLS"
                        GridView1.ExportToXls(fi, xoo)
                    Case ".XLSX"
                        GridView1.ExportToXlsx(fi, xloo)
                End Select

                ' Each record pairs the file with the data shown next to it: the sheet name, the
                ' current filters, the view titles, a chart image, the parameters and the refresh
                ' date.
                RecordToAdd = New ExportRecord
                RecordToAdd.FileName = fi
                RecordToAdd.TabName = TabName
                RecordToAdd.Filters = BuildCurrentFiltersArrayForExcelOutput()
                ' The view is looked up by the tab's caption. When no view matches, the title
                ' fields are left unset.
                Dim rv As QueryDesigner.Documents.BlueSkyOlapReportView = m_Report.Views.ItemData(vtp.Text)
                If Not rv Is Nothing Then
                    RecordToAdd.ShowViewTitles = rv.ShowViewTitles
                    RecordToAdd.ViewTitleText1 = rv.ViewTitleText1
                    RecordToAdd.ViewTitleColor1 = rv.ViewTitleColor1
                    RecordToAdd.ViewTitleFontSize1 = rv.ViewTitleFontSize1
                    RecordToAdd.ViewTitleText2 = rv.ViewTitleText2
                    RecordToAdd.ViewTitleColor2 = rv.ViewTitleColor2
                    RecordToAdd.ViewTitleFontSize2 = rv.ViewTitleFontSize2
                End If

                ' The chart is rendered as JPEG into memory and rewound to the start, so a reader
                ' of TheChart starts at the first byte. If rendering fails, TheChart is Nothing
                ' and the export goes on.
                ms = New MemoryStream
                Try
                    Chart.ExportToImage(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                    If Not ms Is Nothing Then
                        ms.Seek(0, SeekOrigin.Begin)
                        RecordToAdd.TheChart = ms
                    End If
                Catch ex As Exception
                    RecordToAdd.TheChart = Nothing
                End Try

                ' Parameters are appended to the filter list after a "Parameters:" line, and the
                ' list is created first if the filter builder returned Nothing. Errors in this
                ' block are ignored, so the record keeps whatever was set before the failure.
                Try
                    Dim a As ArrayList
                    RecordToAdd.Parameters = GetCurrentParameters()

                    If RecordToAdd.Filters Is Nothing Then RecordToAdd.Filters = New ArrayList

                    a = BuildCurrentParametersArrayForExcelOutput(RecordToAdd.Parameters)
                    If Not a Is Nothing AndAlso a.Count > 0 Then
                        RecordToAdd.Filters.Add("Parameters:")

                        For Each s As String In a
                            RecordToAdd.Filters.Add(s)
                        Next
                    End If
                Catch ex As Exception

                End Try

                ' The refresh date is copied only when the report has one, and any error reading
                ' it is ignored.
                Try
                    If Not m_Report.LastRefreshedOn Is Nothing Then
                        RecordToAdd.LastRefreshedDate = m_Report.LastRefreshedOn
                    End If
                Catch ex As Exception

                End Try
                FileList.Add(RecordToAdd)
            Next
        Catch ex As Exception
            ' The panel is hidden before the message box appears. The Finally block hides it again
            ' in every case.
            HideLoadingPanel()
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            HideLoadingPanel()
        End Try
    End Sub

    Private Sub SetupFieldLevelNativeFormats()
    End Sub

#End Region

#Region "Parameters"

    ''' <summary>
    ''' Returns False and sets BadWorld to the file name, without folder or extension, of the first
    ''' dataset world path that is missing from the table. For example, a world at Worlds\Sales.xyz
    ''' with no matching key gives BadWorld "Sales". When the table is Nothing, or the report has no
    ''' worlds, the result is True.
    ''' </summary>
    Public Function DoesUserHaveAccessToDatasetWorlds(ByVal WorldPathsUserHasAccessTo As Hashtable, ByRef BadWorld As String) As Boolean
        Dim w As ArrayList
        Dim b As Boolean = True
        Dim fp As String = ""
        Try
            w = m_Report.GetDatasetWorlds()
            If Not w Is Nothing AndAlso w.Count > 0 Then
                For Each fp In w
                    ' Lookup is by exact key, so a path is accepted only if it appears in the
                    ' table as written. Hashtable keys are case-sensitive by default.
                    If Not WorldPathsUserHasAccessTo Is Nothing AndAlso WorldPathsUserHasAccessTo.Item(fp) Is Nothing Then
                        BadWorld = IO.Path.GetFileNameWithoutExtension(fp)
                        b = False
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
        ' Exceptions are swallowed, so an error raised before a missing world is found still
        ' returns True.
        Return b
    End Function
#End Region

End Class
End Namespace
