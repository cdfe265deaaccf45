' Downloads a package of KPI spreadsheets from a web service, unpacks it into a KPIs folder under
' the user's documents path, and shows each workbook read-only in its own tab. The click handler
' pings the service and starts the background worker only when the ping is OK. The worker fetches
' and decodes the base64 package, checks every zip entry, then extracts the package. The
' completion handler reports any error, or else loads every XLS/XLSX file in the folder into a
' tab. The worker and the completion handler share the service proxy, the folder path and the
' result flags, so the ping must come first.
Imports System.IO
Imports SpreadsheetGear
Imports SpreadsheetGear.Windows
Imports SpreadsheetGear.Windows.Forms
Imports ICSharpCode.SharpZipLib.Zip
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab


Public Class KPISpreadsheetView

    ''' <summary>
    ''' Created in the click handler and reused by the worker thread, so the worker depends on a
    ''' successful click having run first.
    ''' </summary>
    Private ws As LanreVex.LanreVexWebServices

    Private m_WebServiceURL As String
    Private m_UserId As Integer
    Private m_UserName As String
    ''' <summary>
    ''' Separator returned by the ping; DoWork strips it along with the "[ERROR]" prefix from error
    ''' replies.
    ''' </summary>
    Private m_AppSeparator As String

    Private m_FilesList As ArrayList

    ''' <summary>
    ''' These three are reset by each DoWork run and read by RunWorkerCompleted to choose which
    ''' message, if any, to show.
    ''' </summary>
    Private m_ErrorFlag As Boolean
    Private m_NoFilesFlag As Boolean
    Private m_ErrorMessage As String

    ''' <summary>
    ''' Set by DoWork to the documents path plus "KPIs\"; RunWorkerCompleted lists files from this
    ''' same folder.
    ''' </summary>
    Private MyDocumentsPath As String = ""

    Public Sub New(ByVal WebServiceURL As String, ByVal UserId As String, ByVal UserName As String)

        Me.InitializeComponent()
        Me.m_WebServiceURL = WebServiceURL
        ' CInt throws if UserId is not numeric, so construction fails before the form is usable.
        Me.m_UserId = CInt(UserId)
        Me.m_UserName = UserName

    End Sub

    Private Sub KPISpreadsheetView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click

        Dim response As String = ""
        Dim appResponse As NorteVo.Parsers.Ping

        ' Ignores clicks while a download is running, so two workers never write the same zip.
        If bw.IsBusy Then Exit Sub

        Try
            ProgressBar.Enabled = True
            ProgressBar.Visible = True
            lblStatus.Visible = True
            lblStatus.Text = "Initializing the process..."
            ' Lets the status label repaint before the blocking Ping call on the UI thread.
            System.Windows.Forms.Application.DoEvents()

            ws = New LanreVex.LanreVexWebServices
            ws.Url = m_WebServiceURL
            response = ws.Ping(Globals.GenCert("Ping"))

            appResponse = New Parsers.Ping(response)
            If appResponse.ReturnType = Parsers.ReturnTypes.OK Then
                m_AppSeparator = appResponse.AppSeparator
                bw.RunWorkerAsync()
            Else
                ' Thrown so the Catch below shows the message and hides the progress controls the
                ' same way as for any other failure.
                Throw New System.Exception("The service is not available at this time.")
            End If

        Catch ex As System.Exception

            Call Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            ProgressBar.Enabled = False
            ProgressBar.Visible = False
            lblStatus.Visible = False
            lblStatus.Text = ""
            System.Windows.Forms.Application.DoEvents()

        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Runs on a worker thread; any exception here reaches RunWorkerCompleted as e.Error instead of
    ''' being caught locally.
    ''' </summary>
    Private Sub bw_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bw.DoWork

        Dim strResponse As String = ""
        Dim compressedData() As Byte
        Dim fz As FastZip
        Dim fs As FileStream
        Dim zipFilename As String = ""

        compressedData = Nothing
        fs = Nothing

        bw.ReportProgress(0, "Initializing...")
        MyDocumentsPath = Globals.ValidateMyDocumentsPath("BlueSkyAnalytics")

        MyDocumentsPath &= "KPIs\"
        If Not Directory.Exists(MyDocumentsPath) Then
            Try
                Directory.CreateDirectory(MyDocumentsPath)
            Catch ex As Exception
            End Try

        End If

        ' For example, user name " sales " gives "...KPIs\SALES.ZIP".
        zipFilename = MyDocumentsPath & Me.m_UserName.ToUpper.Trim() & ".ZIP"
        If File.Exists(zipFilename) Then
            Try
                File.Delete(zipFilename)
            Catch ex As Exception
            End Try

        End If


        bw.ReportProgress(0, "Downloading in the background...")
        strResponse = ws.GetKPISpreadsheetPackage(Me.m_UserId, Me.m_UserName, Globals.GenCert("GetKPISpreadsheetPackage"))

        m_ErrorFlag = False
        m_NoFilesFlag = False
        m_ErrorMessage = ""
        ' "[NONE]" means nothing to download. A reply of "[ERROR]" & separator & "Denied" leaves
        ' m_ErrorMessage as "Denied". Any other reply is taken as base64 zip data.
        If strResponse = "[NONE]" Or strResponse.StartsWith("[ERROR]") Then
            If strResponse = "[NONE]" Then
                m_NoFilesFlag = True
                m_ErrorMessage = "No are currently no files available for download"
            End If
            If strResponse.StartsWith("[ERROR]") Then
                m_ErrorFlag = True
                m_ErrorMessage = strResponse.Replace("[ERROR]" & m_AppSeparator, "")
            End If
        Else
            bw.ReportProgress(0, "Decoding...")
            ' Invalid base64 throws FormatException, which ends the worker with e.Error set.
            compressedData = Me.DecodeToByte(strResponse)

            bw.ReportProgress(0, "Writing...")
            fs = New FileStream(zipFilename, FileMode.CreateNew)
            fs.Write(compressedData, 0, compressedData.Length)

            If fs IsNot Nothing Then
                fs.Close()
                fs.Dispose()
            End If
            fs = Nothing

            bw.ReportProgress(0, "Uncompressing...")
            fz = New FastZip()
            fz.RestoreDateTimeOnExtract = False
            fz.CreateEmptyDirectories = False

            ' Runs before extraction, so a rejected package throws before any file is written to
            ' the folder.
            Me.CheckZipEntries(zipFilename, MyDocumentsPath)
            ' Always overwriting lets a new download replace spreadsheets left by an earlier one.
            fz.ExtractZip(zipFilename, MyDocumentsPath, FastZip.Overwrite.Always, Nothing, "", "", False)

            fz = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Resolves each entry name against the full target path and throws if the result falls outside
    ''' it. For example, "..\x.xls" resolves to the parent folder and fails the StartsWith test.
    ''' </summary>
    Private Sub CheckZipEntries(ByVal zipFilename As String, ByVal targetPath As String)

        Dim basePath As String = Path.GetFullPath(targetPath)
        ' The trailing separator keeps a sibling such as "...\KPIsOld\x.xls" from passing the
        ' prefix test for "...\KPIs".
        If Not basePath.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            basePath &= Path.DirectorySeparatorChar
        End If

        Dim zf As ZipFile = New ZipFile(zipFilename)
        Try
            For Each entry As ZipEntry In zf
                Dim entryPath As String = Path.GetFullPath(Path.Combine(basePath, entry.Name))
                If Not entryPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase) Then
                    Throw New InvalidDataException("The package contains an entry outside the KPI folder: " & entry.Name)
                End If
            Next
        Finally
            ' Closing here releases the zip file before ExtractZip opens it again.
            zf.Close()
        End Try

    End Sub

    Public Function DecodeToByte(ByVal enc As String) As Byte()

        Return System.Convert.FromBase64String(enc)

    End Function

    ''' <summary>
    ''' Raised on the UI thread; only string UserState values are shown, and the percentage is
    ''' ignored.
    ''' </summary>
    Private Sub bw_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bw.ProgressChanged

        If (Not e Is Nothing) Then
            If ((Not e.UserState Is Nothing) AndAlso (TypeOf (e.UserState) Is String)) Then
                Me.lblStatus.Text = CStr(e.UserState)
                System.Windows.Forms.Application.DoEvents()

            End If
        End If

    End Sub

    Private Sub bw_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bw.RunWorkerCompleted

        Dim Files() As String
        Dim fileName As String = ""
        Dim isFirst As Boolean
        Dim isFirstTab As Boolean
        Dim xtp00 As XtraTabPage
        Dim xtp As XtraTabPage = Nothing
        Dim sheetIndex As Integer
        Dim item As Integer = 0
        Dim wsCurrent As IWorksheet = Nothing
        Dim wbCurrent As IWorkbook = Nothing
        Dim xtpSelect As XtraTabPage
        Dim isPublic As Boolean

        xtp00 = Nothing
        sheetIndex = 0
        isFirst = True
        isFirstTab = True
        xtpSelect = Nothing
        isPublic = False

        Me.lblStatus.Text = "Download Complete... Initializing screen."

        If e.Cancelled Then
            '-- We may have to add code for when that
            '-- Is possible
        ElseIf Not (e.Error Is Nothing) Then
            ' Shows exceptions thrown in DoWork, such as a base64 decode failure or a rejected zip
            ' entry.
            Call Globals.bsMessageBox(e.Error.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Information, "Error")
        ElseIf (m_NoFilesFlag Or m_ErrorFlag) Then
            Call Globals.bsMessageBox(m_ErrorMessage, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Information, "Error")
        Else

            ' Lists everything in the folder, so workbooks from earlier downloads are loaded too;
            ' only the zip is deleted before each run.
            Files = Directory.GetFiles(Me.MyDocumentsPath)
            For item = 0 To Files.GetUpperBound(0)

                isFirst = True
                If (Not Files(item).ToUpper.EndsWith(".ZIP") AndAlso (Files(item).ToUpper.EndsWith(".XLS") Or Files(item).ToUpper.EndsWith(".XLSX"))) Then

                    fileName = Path.GetFileNameWithoutExtension(Files(item))

                    ' A workbook named PUBLIC goes into the fixed tpPublic tab and hides
                    ' InfoPanel; it never becomes xtpSelect.
                    If fileName.ToUpper = "PUBLIC" Then
                        isPublic = True
                        Me.InfoPanel.Visible = False
                        xtp00 = tpPublic
                    Else
                        '-- Let's see if the Tab Page already exist
                        xtp00 = Nothing
                        ' Reuses a tab whose caption matches case-insensitively, so repeat
                        ' downloads refresh tabs instead of duplicating them.
                        For Each xtp In tabs.TabPages
                            If xtp.Text.ToUpper = fileName.ToUpper Then
                                xtp00 = xtp
                                Exit For
                            End If
                        Next

                        '-- Creates a new tab page for each file being downloaded
                        If xtp00 Is Nothing Then
                            xtp00 = New DevExpress.XtraTab.XtraTabPage
                            xtp00.Text = fileName
                            xtp00.Name = "tp" & fileName
                            Me.tabs.TabPages.Add(xtp00)
                        End If
                        ' Remembers the first non-public workbook's tab for selection after the
                        ' loop.
                        If (isFirstTab = True) Then
                            isFirstTab = False
                            xtpSelect = xtp00
                        End If
                    End If

                    wbCurrent = Factory.GetWorkbook(Files(item))
                    Dim wsView1 As New WorkbookView(wbCurrent)
                    wsView1.Dock = System.Windows.Forms.DockStyle.Fill
                    'Set View Properties here
                    wsView1.AllowChartExplorer = False
                    wsView1.AllowEditCommands = False
                    wsView1.AllowRangeExplorer = False
                    wsView1.AllowShapeExplorer = False
                    wsView1.AllowWorkbookDesigner = False
                    wsView1.AllowWorkbookExplorer = False

                    Try
                        ' Holds the view's workbook lock while sheets are changed; Finally
                        ' releases it even when an error is shown.
                        wsView1.GetLock()

                        '-- Loop thru each worsheet
                        For Each wsCurrent In wbCurrent.Worksheets
                            wsCurrent.WindowInfo.DisplayHeadings = False
                            If wsCurrent.Name.ToUpper.StartsWith("ZENTAVIO_") Then
                                ' VeryHidden sheets with the reserved prefix cannot be unhidden
                                ' from the view.
                                wsCurrent.Visible = SpreadsheetGear.SheetVisibility.VeryHidden
                            Else
                                ' sheetIndex is the first sheet whose name does not start with
                                ' "ZENTAVIO_". If every sheet starts with it, the value from the
                                ' previous file stays (0 for the first file).
                                If isFirst Then
                                    isFirst = False
                                    sheetIndex = wsCurrent.Index
                                End If
                            End If
                        Next

                        ' With sheets [prefixed data, Summary], sheetIndex is 1, so Summary opens
                        ' as the active sheet.
                        wsCurrent = wbCurrent.Worksheets(sheetIndex)
                        wsView1.ActiveWorksheet = wsCurrent


                    Catch ex As System.Exception
                        Me.Cursor = Cursors.Default
                        Call Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")

                    Finally
                        wsView1.ReleaseLock()

                    End Try

                    ' Walks backwards because Dispose removes the control from the collection,
                    ' which would shift forward indexes.
                    For i As Integer = xtp00.Controls.Count - 1 To 0 Step -1
                        If TypeOf xtp00.Controls(i) Is WorkbookView Then xtp00.Controls(i).Dispose()
                    Next
                    xtp00.Controls.Add(wsView1)
                    System.Windows.Forms.Application.DoEvents()

                End If

            Next

            ' The public tab takes precedence over the first workbook tab when both exist.
            If isPublic Then
                Me.tabs.SelectedTabPage = tpPublic
            ElseIf Not (xtpSelect Is Nothing) Then
                Me.tabs.SelectedTabPage = xtpSelect
            End If

        End If

        ' Runs after every branch, so the progress controls are hidden even after an error or
        ' cancellation.
        Me.lblStatus.Text = ""
        Me.lblStatus.Visible = False
        ProgressBar.Enabled = False
        ProgressBar.Visible = False

    End Sub

End Class
