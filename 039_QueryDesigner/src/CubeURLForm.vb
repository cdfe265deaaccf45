' Shows a dialog for setting a URL and its bubble-help text, either typed in or chosen through a
' browse button. Browsing asks whether to use a new or an existing file, and then fetches the
' server's home directory from the web service. A new file is read from disk and uploaded under
' the home's UploadedFiles folder. An existing server file is picked through a server-side open
' dialog. In both cases the text box receives a path relative to the home. Callers pass the
' service URL and separator, set CurrentUserId before browsing, and read Status once the form
' closes.
Imports NorteVo
Imports NorteVo.Globals

Public Class CubeURLForm

    Dim m_WebServiceURL As String
    Dim m_AppSeparator As String
    Dim m_PerformanceBookHome As String
    Dim m_Status As Boolean
    Dim m_CurUserId As Integer

    Public Sub New(WebServiceURL As String, AppSeparator As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        m_WebServiceURL = WebServiceURL
        m_AppSeparator = AppSeparator

        ' Status starts False, so closing the form any way other than OK reads as a cancel.
        m_Status = False

    End Sub

    Private Sub CubeURLForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load


    End Sub

    Public Property URL() As String
        Get
            Return txtURL.Text
        End Get
        Set(ByVal Value As String)
            txtURL.Text = Value
        End Set
    End Property
    Public Property BubbleHelpText() As String
        Get
            Return txtBubbleHelp.Text
        End Get
        Set(ByVal Value As String)
            txtBubbleHelp.Text = Value
        End Set
    End Property
    Public Property CurrentUserId() As Integer
        Get
            Return m_CurUserId
        End Get

        Set(ByVal Value As Integer)
            m_CurUserId = Value
        End Set
    End Property
    Public Property Status() As Boolean
        Get
            Return m_Status
        End Get

        Set(ByVal Value As Boolean)
            m_Status = Value
        End Set
    End Property


    Private Sub btnEllipse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEllipse.Click
        Dim strfilename As String = ""
        Dim newOrExisting As New NewOrExistingReport
        Dim oResult As DialogResult
        Dim ServerSaveFileName As String
        newOrExisting.Prompt = "New or Existing File?"
        newOrExisting.ShowDialog()
        If newOrExisting.Status Then
            Dim bsgcService As New NorteVo.LanreVex.LanreVexWebServices
            Dim retStr As String
            bsgcService.Url = m_WebServiceURL
            bsgcService.Timeout = GetWebServiceTimeoutMilliSeconds()
            retStr = bsgcService.GetBlueSkyHomes(GenCert("GetBlueSkyHomes"))
            Dim gv As New NorteVo.Parsers.GetBlueSkyHomes(retStr, m_AppSeparator)
            m_PerformanceBookHome = gv.PerformanceBookHome
            ' A trailing backslash is needed so that appending "UploadedFiles\" and stripping the
            ' home prefix from server paths later both produce well-formed paths.
            If m_PerformanceBookHome.Chars(m_PerformanceBookHome.Length - 1) <> "\" Then
                m_PerformanceBookHome &= "\"
            End If
            If newOrExisting.NewOrExisting = NewOrExistingReport.NewOrExistingTypes.New Then
                Dim openFilePath As New Windows.Forms.OpenFileDialog
                openFilePath.CheckFileExists = True
                openFilePath.ShowHelp = False
                openFilePath.Title = "Select file to upload"
                openFilePath.Multiselect = False
                openFilePath.Filter = "XLS Files (*.xls)|*.xls|All files (*.*)|*.*"
                openFilePath.FilterIndex = 1
                openFilePath.RestoreDirectory = True
                oResult = openFilePath.ShowDialog()
                If oResult = System.Windows.Forms.DialogResult.OK Then
                    ' For example, home "D:\Books\" and a chosen file "C:\tmp\a.xls" give the
                    ' server path "D:\Books\UploadedFiles\a.xls" and the URL
                    ' "../UploadedFiles/a.xls".
                    ServerSaveFileName = m_PerformanceBookHome & "UploadedFiles\"
                    Dim clientFileName As String = openFilePath.FileName
                    Dim fInfo As New System.IO.FileInfo(clientFileName)
                    ServerSaveFileName &= fInfo.Name
                    Dim FileStream As System.IO.MemoryStream = ReadFileIntoMemoryStream(clientFileName)
                    ' VB array bounds are inclusive, so an upper bound of Length - 1 gives a
                    ' buffer of exactly Length bytes, which receives the whole stream.
                    Dim fileData(CInt(FileStream.Length - 1)) As Byte
                    FileStream.Read(fileData, 0, CInt(FileStream.Length))
                    ' Upload the file.
                    Try
                        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                        lblUploading.Visible = True
                        ' DoEvents lets the wait cursor and the label repaint before the blocking
                        ' upload call.
                        Application.DoEvents()
                        bsgcService.FileUpload(ServerSaveFileName, fileData, GenCert("FileUpload"))
                        ' The URL is set only when the upload returns without throwing, so a
                        ' failed upload leaves the previous text unchanged.
                        txtURL.Text = "../UploadedFiles/" & fInfo.Name
                    Catch ex As System.Exception
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        lblUploading.Visible = False
                        Application.DoEvents()
                        bsMessageBox(ex.Message, bsMsgBox.Buttons.btnOK, bsMsgBox.MsgBoxStyle.IconError, "Error")
                    Finally
                        ' The Finally block restores the cursor and hides the label on both
                        ' success and failure.
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        lblUploading.Visible = False
                        Application.DoEvents()
                    End Try
                End If
            Else
                Dim dlg As New BlueSkyOpenSaveForm(BlueSkyOpenSaveForm.DialogTypes.OpenForm, m_WebServiceURL)
                dlg.CurrentUserId = m_CurUserId
                dlg.SelectedArea = BlueSkyOpenSaveForm.ServerAreas.Files
                dlg.ShowDialog()
                If dlg.Status = True Then
                    ' Removing the home prefix makes the path relative to the home. For example,
                    ' "D:\Books\Files\r.xls" becomes "../Files\r.xls", and the next line turns it
                    ' into "../Files/r.xls".
                    txtURL.Text = dlg.FullPath.Replace(m_PerformanceBookHome, "../")
                    txtURL.Text = txtURL.Text.Replace("\", "/")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the whole file into a byte array and wraps it in a MemoryStream positioned at the
    ''' start. It returns Nothing when the file does not exist. On a read error it closes the file
    ''' and rethrows the exception to the caller.
    ''' </summary>
    Public Function ReadFileIntoMemoryStream(ByVal FilePath As String) As System.IO.MemoryStream
        Dim fs As System.IO.FileStream = Nothing
        Dim FileMS As System.IO.MemoryStream = Nothing
        Dim data() As Byte

        If Not System.IO.File.Exists(FilePath) Then
            ' Uh-oh!  The file didn't exist.  Return nothing.
            Return Nothing
        End If

        Try
            fs = New System.IO.FileStream(FilePath, IO.FileMode.Open, IO.FileAccess.Read)
            ReDim data(CInt(fs.Length - 1))
            ' The buffer is sized from the file length, so a single Read call is expected to fill
            ' it.
            fs.Read(data, 0, data.Length)
            FileMS = New System.IO.MemoryStream(data)
            fs.Close()
        Catch ex As System.Exception
            If Not fs Is Nothing Then
                fs.Close()
            End If
            FileMS = Nothing
            Throw ex
        End Try
        Return FileMS
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Status is set before Close so that the caller, reading it after ShowDialog returns, sees
        ' the confirmation.
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub
End Class
