' Shows a KPI web page for the signed-in user in an embedded browser. The constructor fills user
' tokens into the page URL. Load disables both history buttons and starts Timer1, and the first
' tick navigates once to that URL. Browser progress and completion events drive the progress bar
' and call ResetButtons, which keeps the back and forward buttons in step with the browser
' history.
Imports System.Data.SqlClient
Public Class WebKPIBrowser
  Private ws As LanreVex.LanreVexWebServices   ' Blue Sky E+S Plus 2004 Web Services
  Private m_WebServiceURL As String
  Private m_KPIURL As String
  Private m_UserId As Integer
  Private m_UserName As String
  Private m_AppSeparator As String
  Private m_FilesList As ArrayList
  Private m_ErrorFlag As Boolean
  Private m_NoFilesFlag As Boolean
  Private m_ErrorMessage As String
  Private MyDocumentsPath As String = ""
  ''' <summary>
  ''' Image indexes into the toolbar image list, giving an enabled and a disabled arrow for each
  ''' button.
  ''' </summary>
  Const BACKENABLED As Integer = 0   'Back Button enabled arrow
  Const BACKDISABLED As Integer = 1   'Back Button disabled arrow
  Const FORWARDENABLED As Integer = 2
  Const FORWARDDISABLED As Integer = 3

#Region " Windows Form Designer generated code "

  Public Sub New(ByVal WebServiceURL As String, ByVal KPIURL As String, ByVal KPITitle As String, ByVal UserId As String, ByVal UserName As String)

    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call.
    Me.m_WebServiceURL = WebServiceURL
    ' UserId arrives as a string and is converted implicitly, so non-numeric text throws here.
    Me.m_UserId = UserId
    Me.m_UserName = UserName
    Me.m_KPIURL = KPIURL

    Me.Text = KPITitle

    ' Tokens are replaced literally. With user name "admin" and id text "042",
    ' "?u=<CRP>BSAUSER</CRP>&i=<CRP>BSAUSERID</CRP>" becomes "?u=admin&i=42", because the id
    ' passes through Integer.
    Me.m_KPIURL = Me.m_KPIURL.Replace("<CRP>BSAUSER</CRP>", Me.m_UserName)
    Me.m_KPIURL = Me.m_KPIURL.Replace("<CRP>BSAUSERID</CRP>", Me.m_UserId)


  End Sub

#End Region


  Private Sub WebKPIBrowser_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Me.btnBack.Enabled = False
    Me.btnBack.ImageIndex = BACKDISABLED
    Me.btnForward.Enabled = False
    Me.btnForward.ImageIndex = FORWARDDISABLED
    Me.Bar2.Visible = True

    ' Navigation waits for the first tick, which comes after Load has returned.
    Timer1.Enabled = True
  End Sub

  Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
    Try
      ' The timer is stopped before navigating so a bad URL raises one message rather than one per
      ' tick. Uri throws if m_KPIURL is not an absolute address.
      Timer1.Enabled = False
      Me.WebBrowser1.Navigate(New System.Uri(Me.m_KPIURL))
    Catch ex As Exception
      Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
    Finally
      Timer1.Enabled = False
    End Try

  End Sub

  Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
    ' Clears the bar once a document finishes, and refreshes the buttons because navigation
    ' changes the history.
    Me.pgBarItem.EditValue = 0
    ResetButtons()
    Application.DoEvents()
  End Sub

  Private Sub WebBrowser1_ProgressChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserProgressChangedEventArgs) Handles WebBrowser1.ProgressChanged
    ' Progress values are Long, and Convert.ToInt32 throws if they exceed Integer range.
    Me.pg.Maximum = Convert.ToInt32(e.MaximumProgress)
    Me.pgBarItem.EditValue = Convert.ToInt32(e.CurrentProgress)
    ResetButtons()
    Application.DoEvents()
  End Sub

  Private Sub btnBack_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnBack.ItemClick
    Me.WebBrowser1.GoBack()
    ResetButtons()
  End Sub

  Private Sub btnForward_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnForward.ItemClick
    Me.WebBrowser1.GoForward()
    ResetButtons()
  End Sub

  Public Sub ResetButtons()
    If WebBrowser1.CanGoBack Then
      Me.btnBack.Enabled = True
      Me.btnBack.ImageIndex = BACKENABLED
    Else
      Me.btnBack.Enabled = False
      Me.btnBack.ImageIndex = BACKDISABLED
    End If
    If WebBrowser1.CanGoForward Then
      Me.btnForward.Enabled = True
      Me.btnForward.ImageIndex = FORWARDENABLED
    Else
      Me.btnForward.Enabled = False
      Me.btnForward.ImageIndex = FORWARDDISABLED
    End If

  End Sub

  Private Sub BarButtonItem1_ItemClick_1(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
    Try
      ' Opens a fixed external address, and any Uri or Navigate failure is shown in the same kind
      ' of message box as the KPI load.
      Me.WebBrowser1.Navigate(New System.Uri("http://www.google.com"))
    Catch ex As Exception
      Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
    Finally
    End Try

  End Sub
End Class
