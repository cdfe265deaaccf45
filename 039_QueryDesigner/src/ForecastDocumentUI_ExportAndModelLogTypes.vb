' Writes the forecast pivot grid to an .xls file and the trend chart to a JPEG, both in a Temp
' folder under the application base directory. The file paths come back through ByRef arguments
' and a success flag is returned. The file also defines plain data holders: a trended chart point
' that derives a margin ratio, and a model log record whose collection supports case-insensitive
' key lookup, removal and copying.
Imports System.IO

Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPrinting
Imports NorteVo

Partial Public Class ForecastDocumentUI
    Inherits DevExpress.XtraEditors.XtraForm

    Public Enum AllocationMethods
        LineAllocation
        SpreadEvenly
        BaseOnForecast
        None
    End Enum
    Public Enum AdjustByTypes
        Percent
        Value
    End Enum

    Public Delegate Sub UpdateMainProgressEventHandler(ByVal msg As String, ByVal perc As Integer)

    Public Delegate Sub UpdateMainInterfaceMenuOptionsEventHandler(ByVal sender As Object, ByVal IsOwner As Boolean)

    Public Delegate Sub RunWizardEventHandler(ByVal sender As Object)

    Public Delegate Sub DoExcelerationEventHandler(ByVal sender As Object)

    ''' <summary>
    ''' Returns True unless an exception is raised; on failure it shows an error box and returns
    ''' False. XlsFile is assigned before the grid export runs, so it can hold a path even when the
    ''' call fails, while imgFile is set only after the chart image is written.
    ''' </summary>
    Public Function ExportFilesForExceleration(ByVal UseNativeFormat As Boolean, _
                                ByVal UseWhiteCellSkin As Boolean, _
                          ByRef XlsFile As String, _
                          ByRef imgFile As String) As Boolean
        Dim ApplicationPath As String = ""
        Dim sheetName As String = ""
        Dim Res As Boolean = True

        Try
            SetCursor(Cursors.WaitCursor)

            'set up temp directory
            ApplicationPath = AppDomain.CurrentDomain.BaseDirectory
            ' Adds the trailing backslash only when it is missing, so both "C:\App" and "C:\App\"
            ' become "C:\App\Temp\".
            If CStr(ApplicationPath.Chars(ApplicationPath.Length - 1)) <> "\" Then
                ApplicationPath += "\"
            End If
            ApplicationPath += "Temp\"

            'save pivot to xls, trend chart to image -> file locations
            'xls file name is same as query
            'image file name is same always

            'need to supply xls export options (for sheet name)

            Dim xlsOpt As New DevExpress.XtraPrinting.XlsExportOptions
            ' Value mode exports the underlying cell values so Excel keeps numeric types, and Text
            ' mode exports the displayed strings.
            If UseNativeFormat Then
                xlsOpt.TextExportMode = DevExpress.XtraPrinting.TextExportMode.Value
            Else
                xlsOpt.TextExportMode = DevExpress.XtraPrinting.TextExportMode.Text
            End If

            'place formats on fields
            SetupFieldLevelNativeFormats()

            ' GetFileNameWithoutExtension returns Nothing for a Nothing path, so a missing or
            ' blank file name falls back to "Sheet1".
            sheetName = System.IO.Path.GetFileNameWithoutExtension(Def.CurrentFileName)
            If sheetName Is Nothing Then
                sheetName = "Sheet1"
            End If
            If sheetName.Trim = "" Then
                sheetName = "Sheet1"
            End If

            'sheet name is limited to 30 characters
            sheetName = StripSpecialChars(sheetName)
            ' Truncation runs after StripSpecialChars, so the limit applies to the cleaned name; a
            ' 35-character name keeps its first 30.
            If sheetName.Length > 30 Then
                sheetName = sheetName.Substring(0, 30)
            End If

            xlsOpt.SheetName = sheetName

            ' The workbook is named after the sheet, so exporting the same query again overwrites
            ' the earlier file.
            XlsFile = ApplicationPath & sheetName & ".xls"

            ' These print settings stay on grd after the call, so later printing or exporting
            ' keeps whichever appearance was chosen last.
            If UseWhiteCellSkin Then
                grd.OptionsPrint.UsePrintAppearance = True
                grd.AppearancePrint.FieldHeader.BackColor = Color.White
                grd.AppearancePrint.FieldValue.BackColor = Color.White
                grd.AppearancePrint.FieldValueGrandTotal.BackColor = Color.White
                grd.AppearancePrint.FieldValueTotal.BackColor = Color.White
                grd.AppearancePrint.GrandTotalCell.BackColor = Color.White
                grd.AppearancePrint.TotalCell.BackColor = Color.White
                grd.AppearancePrint.Cell.BackColor = Color.White
                grd.AppearancePrint.CustomTotalCell.BackColor = Color.White
            Else
                grd.OptionsPrint.UsePrintAppearance = False
            End If
            ' Filter and data header areas are left out of the exported sheet.
            grd.OptionsPrint.PrintFilterHeaders = DefaultBoolean.False
            grd.OptionsPrint.PrintDataHeaders = DefaultBoolean.False
            grd.ExportToXls(XlsFile, xlsOpt)

            'chart exports with its background, not a problem too much since report will be graphics
            Chart.ExportToImage(ApplicationPath & "chart.jpg", System.Drawing.Imaging.ImageFormat.Jpeg)
            ' The image name is fixed, so every export replaces the previous chart.jpg.
            imgFile = ApplicationPath & "chart.jpg"


        Catch ex As Exception
            Res = False
            ' The cursor is reset before the modal message box so the wait cursor is not shown
            ' while it is open; Finally resets it again in every case.
            SetCursor(Cursors.Default)
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            SetCursor(Cursors.Default)
        End Try
        Return Res
    End Function

End Class

Public Class TrendedChartDataElement
    Public DateBucket As DateTime
    Public DataType As String
    Public GenericValue As Decimal
    Public Dollars As Decimal
    Public Cost As Decimal
    ''' <summary>
    ''' Returns (Dollars - Cost) / Dollars as a fraction rounded to two places, for example 200 and
    ''' 150 give 0.25. Decimal Math.Round uses banker's rounding, so 0.125 becomes 0.12. Zero
    ''' Dollars returns 0 rather than dividing.
    ''' </summary>
    Public Function GetMarginPercent() As Decimal
        If Me.Dollars <> 0 Then
            Dim t As Decimal = (Me.Dollars - Me.Cost) / Me.Dollars
            Return Math.Round(t, 2)
        Else
            Return 0
        End If
    End Function
End Class

Public Class ModelLogInfo
    Public KeyId As String
    Public GroupMessage As String
    Public ModelLog As String

    ''' <summary>
    ''' Starting every field as an empty string lets the collection's key searches call ToUpper on
    ''' KeyId; the three-argument constructor stores whatever it is given, including Nothing.
    ''' </summary>
    Public Sub New()
        KeyId = ""
        GroupMessage = ""
        ModelLog = ""
    End Sub

    Public Sub New(ByVal Key As String, ByVal Msg As String, ByVal Log As String)
        KeyId = Key
        GroupMessage = Msg
        ModelLog = Log
    End Sub

End Class

Public Class ModelLogInfoCollection
    Inherits CollectionBase

    Public Sub New()
    End Sub

    ''' <summary>
    ''' No key check is made, so several entries may share a KeyId.
    ''' </summary>
    Public Function Add(ByVal Value As ModelLogInfo) As ModelLogInfo
        Me.InnerList.Add(Value)
        Return Value
    End Function

    ''' <summary>
    ''' The same object references are added, so changes to an item show in both collections, unlike
    ''' Clone.
    ''' </summary>
    Public Sub AppendCollection(ByVal Objects As ModelLogInfoCollection)
        Me.InnerList.AddRange(Objects)
    End Sub

    ''' <summary>
    ''' Builds a new ModelLogInfo for each item and copies its three strings, so editing the clone's
    ''' items leaves this collection unchanged.
    ''' </summary>
    Public Function Clone() As ModelLogInfoCollection
        Dim NewList As New ModelLogInfoCollection

        Try
            For Each ML As ModelLogInfo In InnerList
                Dim NewML As New ModelLogInfo

                NewML.KeyId = ML.KeyId
                NewML.GroupMessage = ML.GroupMessage
                NewML.ModelLog = ML.ModelLog

                NewList.Add(NewML)

            Next
        Catch ex As Exception
            Throw ex
        Finally
            If NewList Is Nothing Then
                NewList = New ModelLogInfoCollection
            End If
        End Try

        Return NewList

    End Function

    Public Function ObjectCount() As Integer
        Return Me.InnerList.Count
    End Function

    Default Public Property Item(ByVal idx As Integer) As ModelLogInfo
        Get
            Return CType(InnerList(idx), ModelLogInfo)
        End Get
        Set(ByVal Value As ModelLogInfo)
            InnerList(idx) = Value
        End Set
    End Property

    ''' <summary>
    ''' The scan does not stop at a match, so with duplicate keys (compared case-insensitively) the
    ''' last matching entry is returned; Nothing when none match.
    ''' </summary>
    Public Function ItemData(ByVal KeyId As String) As ModelLogInfo
        Dim idx As Integer = -1
        Dim obj As ModelLogInfo
        For Each obj In Me.InnerList
            If obj.KeyId.ToUpper = KeyId.ToUpper Then
                idx = Me.InnerList.IndexOf(obj)
            End If
        Next
        If idx <> -1 Then
            obj = CType(Me.InnerList(idx), ModelLogInfo)
        Else
            obj = Nothing
        End If
        Return obj
    End Function

    Public Function IndexOf(ByVal TheObject As ModelLogInfo) As Integer
        Return Me.InnerList.IndexOf(TheObject)
    End Function

    ''' <summary>
    ''' Like ItemData, it reports the last case-insensitive match, or -1 when no key matches.
    ''' </summary>
    Public Function IndexOf(ByVal KeyId As String) As Integer
        Dim idx As Integer = -1
        Dim obj As ModelLogInfo
        For Each obj In Me.InnerList
            If obj.KeyId.ToUpper = KeyId.ToUpper Then
                idx = Me.InnerList.IndexOf(obj)
            End If
        Next
        Return idx
    End Function

    Public Sub Remove(ByVal TheObject As ModelLogInfo)
        Me.InnerList.Remove(TheObject)
    End Sub

    ''' <summary>
    ''' Only the last entry with a matching key is removed; the result is False when no key matches.
    ''' </summary>
    Public Function Remove(ByVal KeyId As String) As Boolean
        Dim RemoveOK As Boolean = True
        Dim idx As Integer = -1
        Dim obj As ModelLogInfo
        For Each obj In Me.InnerList
            If obj.KeyId.ToUpper = KeyId.ToUpper Then
                idx = Me.InnerList.IndexOf(obj)
            End If
        Next
        If idx <> -1 Then
            obj = CType(Me.InnerList.Item(idx), ModelLogInfo)
        Else
            obj = Nothing
        End If

        If Not obj Is Nothing Then
            Me.InnerList.Remove(obj)
        Else
            RemoveOK = False
        End If

        Return RemoveOK
    End Function

    ''' <summary>
    ''' An out-of-range index throws from InnerList. Removal goes by object, so if the same instance
    ''' also sits at a lower index, that earlier occurrence is the one removed.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        Dim ptr As ModelLogInfo = CType(Me.InnerList.Item(Index), ModelLogInfo)

        If Not ptr Is Nothing Then
            Me.InnerList.Remove(ptr)
        End If
    End Sub
End Class
