' Runs a license wizard form: the text of k1 through k5, trimmed and joined with hyphens, goes to
' XALATER. The code it returns ("T", "EXP", "E", "PRO", "PERS", "INVALID" or anything else) sets
' the label feedback and decides which page each CloseFromNext and CloseFromBack handler assigns
' to e.Page. Registration details are read from and saved to an RSIUserInfo record through
' ReadFile and WriteFile, with a 30-day kill date for trial keys and a 15-day kill date for keys
' awaiting activation. Activation takes one of three routes: btnActivateNow_Click sends the
' geteline text through the VelvaVia proxy and stores the reply with seteline; the e-mail route
' puts the same text into txtEmail for copying; or the user skips activation. m_IncomingState, set
' from outside through CurrentState, makes the license-writing methods refuse or skip work, and
' m_DaysLeft carries the days from the last successful save to the finish page.
Imports VIS.Gui.Wizard
Imports System.IO

Namespace VISSys
''' <summary>
''' All wizard state lives in the three fields below and the form's controls. Every handler runs on
''' the UI thread, which is why the long activation sequence calls DoEvents to repaint its labels.
''' </summary>
Public Class LicenseWizard
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Created in LicenseWizard_Load and again on demand in every method that calls XALATER, so
    ''' those methods still work if they run before Load.
    ''' </summary>
    Private sp As SmartX.VelleRio.CRxj91001001
    ''' <summary>
    ''' Defaults to NoFile and is changed only through CurrentState. CreateTrialLicense,
    ''' CreateTemporaryLicense and btnActivateNow_Click compare it with FileTrialExpired,
    ''' FileActivateExpired and ForcedActivation, so it must be assigned before the form is used for
    ''' those checks to have any effect.
    ''' </summary>
    Private m_IncomingState As VISCtrl.States = VISCtrl.States.NoFile
    ''' <summary>
    ''' Stays 0 until CreateTrialLicense (30) or CreateTemporaryLicense (15) gets past WriteFile. If
    ''' a write throws, the previous value remains and the finish page reports it.
    ''' </summary>
    Private m_DaysLeft As Integer = 0

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Only runs the designer's InitializeComponent. Key checking, list filling and file loading
    ''' wait for the Load event, when the controls already exist.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

    ''' <summary>
    ''' The order matters here. The first ValidateKey sees k1 to k5 as the designer left them, and
    ''' FillFromLicenseFile validates again after copying in a stored five-part serial. FillLists
    ''' must come before FillFromLicenseFile because the State and Country lookups search the combo
    ''' items it adds.
    ''' </summary>
    Private Sub LicenseWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strKeyType As String = ""
        Dim blnKeyValid As Boolean

        sp = New SmartX.VelleRio.CRxj91001001()
        blnKeyValid = ValidateKey(strKeyType)

        Me.FillLists()
        Me.FillFromLicenseFile()

        ' Focus is set last so the filling above cannot take it away, and k1_Enter then selects
        ' any loaded text.
        Me.k1.Focus()
    End Sub

    ''' <summary>
    ''' Nothing inside the form assigns m_IncomingState, so the value read back is always the one
    ''' last set here.
    ''' </summary>
    Public Property CurrentState() As VISCtrl.States
        Get
            Return Me.m_IncomingState
        End Get
        Set(ByVal value As VISCtrl.States)
            Me.m_IncomingState = value
        End Set
    End Property

    ''' <summary>
    ''' The wizard itself overwrites m_DaysLeft with 30 or 15 after writing a license, so a value
    ''' set from outside lasts only until a write succeeds.
    ''' </summary>
    Public Property DaysLeft() As Integer
        Get
            Return Me.m_DaysLeft
        End Get
        Set(ByVal value As Integer)
            Me.m_DaysLeft = value
        End Set
    End Property

    ''' <summary>
    ''' Copies a saved RSIUserInfo record into the form and sets lblCurrentStatus. When ReadFile
    ''' returns False nothing is copied and the status reads NOT activated.
    ''' </summary>
    Private Sub FillFromLicenseFile()
        Dim lngIdx As Integer
        Dim strItem As String
        Dim itemNumber As Integer = 0
        Dim strKeyType As String = ""

        ' Any exception ends the fill silently, leaving whichever controls were set before it.
        Try
            ' Cleared first so that a record with no Activated value leaves the label empty rather
            ' than holding older text.
            Me.lblCurrentStatus.Text = ""

            Dim aInfo As SmartX.VelleRio.RSIUserInfo
            aInfo = New SmartX.VelleRio.RSIUserInfo()
            If aInfo.ReadFile = True Then
                ' A missing serial becomes empty so Split has a string to work on. Splitting an
                ' empty string gives one element, which fails the five-part test below.
                If aInfo.SerialNumber Is Nothing Then
                    aInfo.SerialNumber = ""
                End If
                Dim aArr() As String = aInfo.SerialNumber.Split(New Char() {"-"c})
                If aArr IsNot Nothing Then
                    ' An upper bound of 4 means exactly five parts. A stored 11-22-33-44-55 fills
                    ' all five fields, while 11-22-33 (upper bound 2), or a serial with an extra
                    ' hyphen, leaves them untouched.
                    If aArr.GetUpperBound(0) = 4 Then
                        Me.k1.Text = aArr(0)
                        Me.k2.Text = aArr(1)
                        Me.k3.Text = aArr(2)
                        Me.k4.Text = aArr(3)
                        Me.k5.Text = aArr(4)
                        ' Revalidates with the loaded parts so lblKeyType and CheckPic describe
                        ' the stored serial rather than the state seen at Load.
                        Dim blnKeyValid As Boolean = ValidateKey(strKeyType)
                    End If
                End If

                Me.txtFirstName.Text = aInfo.FirstName
                Me.txtLastName.Text = aInfo.LastName
                Me.txtEmailAddress.Text = aInfo.Email
                Me.txtCompany.Text = aInfo.Company
                Me.txtAddress1.Text = aInfo.Address1
                Me.txtAddress2.Text = aInfo.Address2
                Me.txtCity.Text = aInfo.City

                ' Both counters start at -1: the first increment makes itemNumber 0, and lngIdx
                ' stays -1 unless some item equals the saved value exactly.
                itemNumber = -1
                lngIdx = -1
                ' FillLists puts an empty item first, so a blank saved State matches index 0 and
                ' selects it.
                For Each strItem In Me.cboStates.Items
                    itemNumber += 1
                    If strItem = aInfo.State Then
                        lngIdx = itemNumber
                        Exit For
                    End If
                Next
                ' With no match the current selection is left as it was rather than cleared.
                If lngIdx >= 0 Then
                    Me.cboStates.SelectedIndex = lngIdx
                End If
                Me.txtZipCode.Text = aInfo.Zip
                ' The same reset and linear search, now over cboCountries against the saved
                ' Country.
                itemNumber = -1
                lngIdx = -1
                For Each strItem In Me.cboCountries.Items
                    itemNumber += 1
                    If strItem = aInfo.Country Then
                        lngIdx = itemNumber
                        Exit For
                    End If
                Next
                If lngIdx >= 0 Then
                    Me.cboCountries.SelectedIndex = lngIdx
                End If
                ' Compares with the string True because the saving paths store Checked.ToString,
                ' which yields True or False.
                If aInfo.Newsletter = "True" Then
                    Me.chkGetNewsletter.Checked = True
                Else
                    Me.chkGetNewsletter.Checked = False
                End If

                Me.txtProvinceRegion.Text = aInfo.ProvinceRegion
                Me.txtPostalCode.Text = aInfo.PostalCodeOther
                ' A record with no Activated value skips both messages and keeps the blank label
                ' from the clear above; either way the method ends after this block.
                If aInfo.Activated IsNot Nothing Then
                    If aInfo.Activated = "True" Then
                        Me.lblCurrentStatus.Text = "Status: This software has been activated"
                    Else
                        Me.lblCurrentStatus.Text = "Status: This software has NOT been activated"
                    End If
                    Return
                End If
            Else
                ' ReadFile returning False is shown the same way as a record that is not
                ' activated.
                Me.lblCurrentStatus.Text = "Status: This software has NOT been activated"
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Joins the trimmed text of k1 to k5 with hyphens, gets a code from XALATER, shows a matching
    ''' message in lblKeyType and passes the code back through Keytype. UpdateFinishedDetail reads
    ''' the code through Keytype.
    ''' </summary>
    Private Function ValidateKey(ByRef Keytype As String) As Boolean
        If sp Is Nothing Then
            sp = New SmartX.VelleRio.CRxj91001001()
        End If

        ' With all five fields empty the joined key is four hyphens. Trimming turns padded text
        ' such as " 12 " into 12 before joining.
        Dim strK As String = Me.k1.Text.Trim & "-" & Me.k2.Text.Trim & "-" & Me.k3.Text.Trim & "-" & Me.k4.Text.Trim & "-" & Me.k5.Text.Trim
        Dim sOut As String = sp.XALATER("", strK)
        ' Shown by default and hidden only for INVALID and unrecognised codes, so every recognised
        ' code, EXP included, keeps CheckPic visible.
        Me.CheckPic.Visible = True
        ' Passed back unchanged, so a caller sees the raw code even when it matches none of the
        ' listed cases.
        Keytype = sOut
        Select Case sOut
            Case "T"
                Me.lblKeyType.Text = "You have entered a Trial Key"
            Case "EXP"
                Me.lblKeyType.Text = "You have entered an *expired* Trial key"
            Case "E"
                Me.lblKeyType.Text = "You have entered an Enterprise Key!"
            Case "PRO"
                Me.lblKeyType.Text = "You have entered a Developer Key!"
            Case "PERS"
                Me.lblKeyType.Text = "You have entered a Standard Key!"
            Case "INVALID"
                Me.lblKeyType.Text = "Incomplete or invalid key..."
                Me.CheckPic.Visible = False
            ' Any other code, empty or unexpected, gets the same message and hidden CheckPic as
            ' INVALID.
            Case Else
                Me.lblKeyType.Text = "Incomplete or invalid key..."
                Me.CheckPic.Visible = False

        End Select

    End Function

    ''' <summary>
    ''' Classifies the key again instead of trusting lblKeyType, so the decision reflects the fields
    ''' as they stand when Next is pressed.
    ''' </summary>
    Private Sub Welcome_CloseFromNext(ByVal sender As Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles Welcome.CloseFromNext
        Dim sOut As String

        Try
            If sp Is Nothing Then
                sp = New SmartX.VelleRio.CRxj91001001()
            End If

            Dim strK As String = Me.k1.Text.Trim & "-" & Me.k2.Text.Trim & "-" & Me.k3.Text.Trim & "-" & Me.k4.Text.Trim & "-" & Me.k5.Text.Trim
            sOut = sp.XALATER("", strK)
            Select Case sOut
                ' Trial keys skip UserInfo and activation: a 30-day trial record is written, the
                ' finish text is built from the saved file, and FinishedSuccess is chosen.
                ' FinishedSuccess is chosen even when CreateTrialLicense returned without writing.
                Case "T"
                    Me.CreateTrialLicense()
                    Me.UpdateFinishedDetail("")
                    e.Page = Me.FinishedSuccess
                    Return
                ' Expired and invalid keys keep Welcome so the key can be re-entered; both message
                ' boxes carry the title Expired Key.
                Case "EXP"
                    MsgBox("Your trial period has expired, please contact Brightline Data to purchase a valid key at vis@brightlinedata.example", MsgBoxStyle.Exclamation, "Expired Key")
                    e.Page = Me.Welcome
                    Return
                Case "INVALID"
                    MsgBox("You have entered an invalid key, either re-enter a valid key or contact Brightline Data at vis@brightlinedata.example if you have any issues.", MsgBoxStyle.Exclamation, "Expired Key")
                    e.Page = Me.Welcome
                    Return

            End Select

            ' E, PRO, PERS and any unlisted code fall through to UserInfo, where registration
            ' details are collected.
            e.Page = Me.UserInfo
        Catch ex As Exception
            ' A failure while classifying also leads to UserInfo rather than stopping the wizard.
            e.Page = Me.UserInfo
        End Try

    End Sub

    ''' <summary>
    ''' Keeps UserInfo while ValidateUserInfo fails; when it passes, e.Page is left as it arrived.
    ''' </summary>
    Private Sub UserInfo_CloseFromNext(ByVal sender As Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles UserInfo.CloseFromNext
        If Me.ValidateUserInfo = False Then
            e.Page = UserInfo
            Return
        End If

    End Sub

    ''' <summary>
    ''' Both options write a 15-day record through CreateTemporaryLicense, which reports its own
    ''' errors. The Finally blocks here restore the default cursor whether or not the write
    ''' succeeded.
    ''' </summary>
    Private Sub InternetConnected_CloseFromNext(ByVal sender As Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles InternetConnected.CloseFromNext
        If Me.rdoActivateEmail.Checked = True Then
            Try
                Me.Cursor = Cursors.WaitCursor
                Me.CreateTemporaryLicense()
                ' The e-mail text is built from the current form fields, not read back from the
                ' file just written.
                Me.txtEmail.Text = Me.GetRSIEmail()

            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try

            e.Page = Me.ViaEmail
        End If
        ' When neither option is checked, this handler leaves e.Page unchanged.
        If Me.rdoNoActivate.Checked = True Then
            Try
                Me.Cursor = Cursors.WaitCursor
                Me.CreateTemporaryLicense()
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
            e.Page = Me.FinishedSuccess
        End If

    End Sub

    ''' <summary>
    ''' Back from ViaEmail returns to InternetConnected, where the activation option is chosen.
    ''' </summary>
    Private Sub ViaEmail_CloseFromBack(ByVal sender As Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles ViaEmail.CloseFromBack
        e.Page = Me.InternetConnected
    End Sub

    ''' <summary>
    ''' Next from ViaEmail, and from WebService below, always ends on FinishedSuccess.
    ''' </summary>
    Private Sub ViaEmail_CloseFromNext(ByVal sender As Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles ViaEmail.CloseFromNext
        e.Page = Me.FinishedSuccess
    End Sub

    Private Sub WebService_CloseFromNext(ByVal sender As Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles WebService.CloseFromNext
        e.Page = Me.FinishedSuccess
    End Sub


    ''' <summary>
    ''' Builds the finish text for the two offline options from m_DaysLeft. When neither radio
    ''' button is checked, the header and text set earlier, for example by UpdateFinishedDetail on
    ''' the trial path, are left alone.
    ''' </summary>
    Private Sub FinishedSuccess_ShowFromNext(ByVal sender As Object, ByVal e As EventArgs) Handles FinishedSuccess.ShowFromNext
        Dim sDetail As String
        ' Holds vbCrLf, so two in a row leave a blank line between paragraphs.
        Dim sColon As String = vbCrLf
        ' Reads 15 after CreateTemporaryLicense, 30 after CreateTrialLicense, and 0 if no write
        ' has succeeded yet.
        Dim strDaysLeft As String = CStr(m_DaysLeft)

        If Me.rdoNoActivate.Checked = True Then
            sDetail = "No activation took place at this time." & sColon & sColon
            sDetail = sDetail & "You still have " & strDaysLeft & " days to activate," & sColon
            sDetail = sDetail & "but don't forget or the software will stop working!" & sColon & sColon
            sDetail = sDetail & "If you have any questions or comments, please " & sColon
            sDetail = sDetail & "contact vis@brightlinedata.example.  Thank you!"

            Me.lblFinishedHeader.Text = "No activation"
            Me.txtFinishedDetail.Text = sDetail
        End If

        If Me.rdoActivateEmail.Checked = True Then
            sDetail = "Thank you!" & sColon & sColon
            sDetail = sDetail & "Once you send us the e-mail, we will process your request" & sColon
            sDetail = sDetail & "immediately and send you back the activated license file." & sColon & sColon
            sDetail = sDetail & "If you have any questions or comments, please " & sColon
            sDetail = sDetail & "contact vis@brightlinedata.example." & sColon & sColon
            sDetail = sDetail & "You have " & strDaysLeft & " days to activate"

            Me.lblFinishedHeader.Text = "E-mail Activation"
            Me.txtFinishedDetail.Text = sDetail
        End If


    End Sub


    ''' <summary>
    ''' Mirrors Welcome_CloseFromNext. Trial, expired and invalid keys go back to Welcome, since the
    ''' trial path never visited UserInfo; every other code, or a failure while classifying, goes
    ''' back to UserInfo.
    ''' </summary>
    Private Sub FinishedSuccess_CloseFromBack(ByVal sender As Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles FinishedSuccess.CloseFromBack
        Dim sOut As String

        Try
            If sp Is Nothing Then
                sp = New SmartX.VelleRio.CRxj91001001()
            End If

            Dim strK As String = Me.k1.Text.Trim & "-" & Me.k2.Text.Trim & "-" & Me.k3.Text.Trim & "-" & Me.k4.Text.Trim & "-" & Me.k5.Text.Trim
            sOut = sp.XALATER("", strK)
            Select Case sOut
                Case "T"
                    e.Page = Me.Welcome
                    Return
                Case "EXP"
                    e.Page = Me.Welcome
                    Return
                Case "INVALID"
                    e.Page = Me.Welcome
                    Return

            End Select

            e.Page = Me.UserInfo
        Catch ex As Exception
            e.Page = Me.UserInfo
        End Try

    End Sub


    ''' <summary>
    ''' Sends a GET for sitename.html on the activation host and returns True only when a response
    ''' with a stream comes back. Any exception gives False, including timeouts and the HTTP error
    ''' statuses that HttpWebRequest raises as WebException.
    ''' </summary>
    Public Function IsWebConnection() As Boolean
        Dim request As System.Net.HttpWebRequest
        Dim response As System.Net.HttpWebResponse = Nothing

        Dim address As Uri
        Dim _iswebconnection As Boolean = False
        Dim responseStream As IO.Stream

        ' The leading slash in /sitename.html replaces the whole path of the configured service
        ' address, so only its scheme, host and port are kept.
        Try
            ' The activation site's host, as the web service's URL setting names it.
            address = New Uri(New Uri(My.MySettings.Default.GarvaBex_WebReference_VelvaVia), "/sitename.html")
            request = CType(System.Net.WebRequest.Create(address), System.Net.HttpWebRequest)

            request.AllowAutoRedirect = True
            ' Up to 10 redirects are followed before the request fails, and the request asks for
            ' HTTP 1.0.
            request.MaximumAutomaticRedirections = 10
            request.Method = "GET"
            request.ProtocolVersion = New System.Version(1, 0)
            ' Thirty seconds converted to the milliseconds Timeout expects: 30 × 1000 = 30000.
            request.Timeout = CInt(New TimeSpan(0, 0, 30).TotalMilliseconds)
            request.UserAgent = "Mozilla/3.0 (compatible; My Browser/1.0)"

            ' Get the response.
            response = CType(request.GetResponse(), System.Net.HttpWebResponse)

            ' Get the address of the responding URL.
            address = response.ResponseUri

            ' Get the response stream.
            responseStream = response.GetResponseStream()
            ' Reaching this line means GetResponse succeeded; the stream is only checked for
            ' Nothing, never read.
            If responseStream IsNot Nothing Then
                _iswebconnection = True
            End If

        Catch ex As Exception
            _iswebconnection = False
        Finally
            ' Closing the response also releases the connection and the unread stream, so it runs
            ' whether the probe passed or failed.
            If Not response Is Nothing Then
                response.Close()
            End If
            response = Nothing
            request = Nothing
        End Try
        Return _iswebconnection

    End Function

    ''' <summary>
    ''' Lets through only digits, backspace (Chr 8) and tab (Chr 9). Setting Handled drops any other
    ''' character before it reaches the text, and k2 to k5 repeat the same filter.
    ''' </summary>
    Private Sub k1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles k1.KeyPress
        If e.KeyChar = Chr(8) Or e.KeyChar = Chr(9) Then
            Return
        End If
        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub


    Private Sub k2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles k2.KeyPress
        If e.KeyChar = Chr(8) Or e.KeyChar = Chr(9) Then
            Return
        End If
        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub k3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles k3.KeyPress
        If e.KeyChar = Chr(8) Or e.KeyChar = Chr(9) Then
            Return
        End If
        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub
    Private Sub k4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles k4.KeyPress
        If e.KeyChar = Chr(8) Or e.KeyChar = Chr(9) Then
            Return
        End If
        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The same digit filter as k1_KeyPress.
    ''' </summary>
    Private Sub k5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles k5.KeyPress
        If e.KeyChar = Chr(8) Or e.KeyChar = Chr(9) Then
            Return
        End If
        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Revalidates after every key release so lblKeyType and CheckPic follow each edit; k2 to k5 do
    ''' the same.
    ''' </summary>
    Private Sub k1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles k1.KeyUp
        Dim strKeyType As String = ""
        Dim blnKeyValid As Boolean

        blnKeyValid = ValidateKey(strKeyType)
    End Sub

    Private Sub k2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles k2.KeyUp
        Dim strKeyType As String = ""
        Dim blnKeyValid As Boolean

        blnKeyValid = ValidateKey(strKeyType)
    End Sub

    Private Sub k3_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles k3.KeyUp
        Dim strKeyType As String = ""
        Dim blnKeyValid As Boolean

        blnKeyValid = ValidateKey(strKeyType)
    End Sub

    Private Sub k4_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles k4.KeyUp
        Dim strKeyType As String = ""
        Dim blnKeyValid As Boolean

        blnKeyValid = ValidateKey(strKeyType)
    End Sub

    Private Sub k5_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles k5.KeyUp
        Dim strKeyType As String = ""
        Dim blnKeyValid As Boolean

        blnKeyValid = ValidateKey(strKeyType)
    End Sub

    ''' <summary>
    ''' Marks every typed character as handled, so keystrokes that raise KeyPress cannot change the
    ''' finish text.
    ''' </summary>
    Private Sub txtFinishedDetail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFinishedDetail.KeyPress
        e.Handled = True
    End Sub


    ''' <summary>
    ''' Places txtEmail's text on the clipboard as plain text, and the True argument asks for it to
    ''' stay there after the application exits. Any failure, such as the clipboard being in use,
    ''' skips the confirmation box without a message.
    ''' </summary>
    Private Sub btnCopyEmailText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyEmailText.Click
        Dim sData As String

        Dim sColon As String = vbCrLf

        Try

            'Copy the email text to the clipboard
            Dim oData As System.Windows.Forms.DataObject
            oData = New System.Windows.Forms.DataObject(System.Windows.Forms.DataFormats.Text, _
            Me.txtEmail.Text)
            System.Windows.Forms.Clipboard.SetDataObject(oData, True)

            sData = "Message has been copied to the clipboard" & sColon & sColon
            sData = sData & "Please paste this information into a new email" & sColon
            sData = sData & "message and sent it to vis@brightlinedata.example" & sColon & sColon
            sData = sData & "Thank you!"
            MsgBox(sData, MsgBoxStyle.Information, "Information")
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Navigation, deletion and Shift keys return at once, so they do not trigger the lookup and
    ''' selection change below.
    ''' </summary>
    Private Sub cboCountries_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboCountries.KeyUp
        If e.KeyCode = Keys.Back Or _
           e.KeyCode = Keys.Left Or _
           e.KeyCode = Keys.Right Or _
           e.KeyCode = Keys.Up Or _
           e.KeyCode = Keys.Delete Or _
           e.KeyCode = Keys.Down Or _
           e.KeyCode = Keys.PageUp Or _
           e.KeyCode = Keys.PageDown Or _
           e.KeyCode = Keys.Home Or _
           e.KeyCode = Keys.ShiftKey Or _
           e.KeyCode = Keys.End Then
            Exit Sub
        End If

        Dim s As String = Me.Text

        With Me.cboCountries

            Dim i As Integer = .FindString(s)

            If i > -1 Then
                Dim theRest As String = .Items(i).ToString()
                .SelectedIndex = i
                .SelectionStart = s.Length
                .SelectionLength = theRest.Length
            End If

        End With

    End Sub

    ''' <summary>
    ''' Selects all existing text on entry so typing replaces it; with empty text nothing is
    ''' selected.
    ''' </summary>
    Private Sub cboCountries_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCountries.Enter
        With Me.cboCountries
            If .Text.Length > 0 Then
                .SelectionStart = 0
                .SelectionLength = .Text.Length
            End If
        End With
    End Sub

    ''' <summary>
    ''' The same key filter as cboCountries_KeyUp.
    ''' </summary>
    Private Sub cboStates_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboStates.KeyUp
        If e.KeyCode = Keys.Back Or _
           e.KeyCode = Keys.Left Or _
           e.KeyCode = Keys.Right Or _
           e.KeyCode = Keys.Up Or _
           e.KeyCode = Keys.Delete Or _
           e.KeyCode = Keys.Down Or _
           e.KeyCode = Keys.PageUp Or _
           e.KeyCode = Keys.PageDown Or _
           e.KeyCode = Keys.Home Or _
           e.KeyCode = Keys.ShiftKey Or _
           e.KeyCode = Keys.End Then
            Exit Sub
        End If

        Dim s As String = Me.Text

        With Me.cboStates

            Dim i As Integer = .FindString(s)

            If i > -1 Then
                Dim theRest As String = .Items(i).ToString()
                .SelectedIndex = i
                .SelectionStart = s.Length
                .SelectionLength = theRest.Length
            End If

        End With
    End Sub

    ''' <summary>
    ''' The same select-all-on-entry rule as cboCountries_Enter.
    ''' </summary>
    Private Sub cboStates_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStates.Enter
        With Me.cboStates
            If .Text.Length > 0 Then
                .SelectionStart = 0
                .SelectionLength = .Text.Length
            End If
        End With
    End Sub


    ''' <summary>
    ''' Each key part and registration field below selects all its text on entry, so a value loaded
    ''' by FillFromLicenseFile is replaced by the first keystroke.
    ''' </summary>
    Private Sub k1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles k1.Enter
        With Me.k1
            If .Text.Length > 0 Then
                .SelectionStart = 0
                .SelectionLength = .Text.Length
            End If
        End With
    End Sub

    Private Sub k2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles k2.Enter
        With Me.k2
            If .Text.Length > 0 Then
                .SelectionStart = 0
                .SelectionLength = .Text.Length
            End If
        End With
    End Sub

    Private Sub k3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles k3.Enter
        With Me.k3
            If .Text.Length > 0 Then
                .SelectionStart = 0
                .SelectionLength = .Text.Length
            End If
        End With
    End Sub

    Private Sub k4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles k4.Enter
        With Me.k4
            If .Text.Length > 0 Then
                .SelectionStart = 0
                .SelectionLength = .Text.Length
            End If
        End With
    End Sub

    Private Sub k5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles k5.Enter
        With Me.k5
            If .Text.Length > 0 Then
                .SelectionStart = 0
                .SelectionLength = .Text.Length
            End If
        End With
    End Sub

    ''' <summary>
    ''' The same select-all pattern as the key fields, repeated for each registration text box that
    ''' follows.
    ''' </summary>
    Private Sub txtFirstName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFirstName.Enter
        With Me.txtFirstName
            If .Text.Length > 0 Then
                .SelectionStart = 0
                .SelectionLength = .Text.Length
            End If
        End With
    End Sub

    Private Sub txtLastName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLastName.Enter
        With Me.txtLastName
            If .Text.Length > 0 Then
                .SelectionStart = 0
                .SelectionLength = .Text.Length
            End If
        End With
    End Sub

    Private Sub txtCompany_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCompany.Enter
        With Me.txtCompany
            If .Text.Length > 0 Then
                .SelectionStart = 0
                .SelectionLength = .Text.Length
            End If
        End With
    End Sub

    Private Sub txtAddress1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress1.Enter
        With Me.txtAddress1
            If .Text.Length > 0 Then
                .SelectionStart = 0
                .SelectionLength = .Text.Length
            End If
        End With
    End Sub

    Private Sub txtAddress2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress2.Enter
        With Me.txtAddress2
            If .Text.Length > 0 Then
                .SelectionStart = 0
                .SelectionLength = .Text.Length
            End If
        End With
    End Sub

    Private Sub txtCity_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCity.Enter
        With Me.txtCity
            If .Text.Length > 0 Then
                .SelectionStart = 0
                .SelectionLength = .Text.Length
            End If
        End With
    End Sub

    Private Sub txtZipCode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZipCode.Enter
        With Me.txtZipCode
            If .Text.Length > 0 Then
                .SelectionStart = 0
                .SelectionLength = .Text.Length
            End If
        End With
    End Sub

    Private Sub txtProvinceRegion_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProvinceRegion.Enter
        With Me.txtProvinceRegion
            If .Text.Length > 0 Then
                .SelectionStart = 0
                .SelectionLength = .Text.Length
            End If
        End With
    End Sub

    Private Sub txtPostalCode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostalCode.Enter
        With Me.txtPostalCode
            If .Text.Length > 0 Then
                .SelectionStart = 0
                .SelectionLength = .Text.Length
            End If
        End With
    End Sub

    Private Sub txtEmailAddress_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmailAddress.Enter
        With Me.txtEmailAddress
            If .Text.Length > 0 Then
                .SelectionStart = 0
                .SelectionLength = .Text.Length
            End If
        End With
    End Sub

    ''' <summary>
    ''' Writes a minimal record holding only the joined serial and a kill date 30 days ahead. Names,
    ''' address and activation fields are not set here.
    ''' </summary>
    Private Sub CreateTrialLicense()
        ' Kill 30 days after now
        Dim sMsg As String
        Dim aAInfo As SmartX.VelleRio.RSIUserInfo
        Dim strSerialNumber As String
        Dim strKillDate As String
        Dim dtKillDate As DateTime
        Dim sColon As String = vbCrLf

        ' An expired trial state shows a warning and writes nothing, so m_DaysLeft keeps its
        ' earlier value.
        If m_IncomingState = VISCtrl.States.FileTrialExpired Then
            sMsg = ""
            sMsg = sMsg & "Thank you for trying BlueSky Integration Studio!" & sColon & sColon
            sMsg = sMsg & "Your trial period has already expired." & sColon
            sMsg = sMsg & "Please contact us at vis@brightlinedata.example" & sColon
            sMsg = sMsg & "to obtain a licensed serial number.  Thank you!"
            MsgBox(sMsg, MsgBoxStyle.Information, "Warning")
            Return
        End If

        ' Forced activation returns without a message and leaves the existing file untouched.
        If m_IncomingState = VISCtrl.States.ForcedActivation Then
            Return
        End If

        strSerialNumber = Me.k1.Text.Trim & "-" & Me.k2.Text.Trim & "-" & Me.k3.Text.Trim & "-" & Me.k4.Text.Trim & "-" & Me.k5.Text.Trim

        Try
            aAInfo = New SmartX.VelleRio.RSIUserInfo()

            'Populate AAINFO
            dtKillDate = Now.AddDays(30)
            ' The kill date is assembled as month/day/year with no zero padding, so it does not
            ' depend on the machine's date format. A single-digit month or day takes one
            ' character.
            strKillDate = dtKillDate.Month.ToString.Trim() & "/" & dtKillDate.Day.ToString.Trim() & "/" & dtKillDate.Year.ToString.Trim()
            aAInfo.KillDate = strKillDate

            aAInfo.SerialNumber = strSerialNumber
            'Write the file
            aAInfo.WriteFile()
            ' Set only after WriteFile returns, so a failed write leaves the reported days
            ' unchanged.
            m_DaysLeft = 30
        Catch ex As Exception
            ' Errors from creating or writing the record are shown with their message instead of
            ' reaching the wizard handler.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Unexpected Error")
        End Try


    End Sub

    ''' <summary>
    ''' Writes a full registration record with Activated False and a 15-day kill date. It serves the
    ''' e-mail and skip options, and is also the fallback when btnActivateNow_Click finds no
    ''' internet connection.
    ''' </summary>
    Private Sub CreateTemporaryLicense()
        Dim sMsg As String
        Dim aAInfo As SmartX.VelleRio.RSIUserInfo
        Dim strSerialNumber As String
        Dim strSerialNumberType As String
        Dim strMACInfo As String = ""
        Dim sColon As String = vbCrLf

        strSerialNumber = Me.k1.Text.Trim & "-" & Me.k2.Text.Trim & "-" & Me.k3.Text.Trim & "-" & Me.k4.Text.Trim & "-" & Me.k5.Text.Trim

        Try

            ' The expiry and forced-activation checks apply only when one of these two options is
            ' checked. Called with neither checked, the record is written without them.
            If (Me.rdoActivateEmail.Checked = True Or Me.rdoNoActivate.Checked = True) Then

                ' An expired activation period stops a new 15-day record from being written, so
                ' the stored kill date is not reset.
                If m_IncomingState = VISCtrl.States.FileActivateExpired Then
                    sMsg = ""
                    sMsg = sMsg & "Your activation period has already expired." & sColon
                    sMsg = sMsg & "You will need to contact us at vis@brightlinedata.example" & sColon
                    sMsg = sMsg & "to obtain a valid activation license.  Thank you!"
                    MsgBox(sMsg, MsgBoxStyle.Information, "Warning")
                    Return
                End If

                ' Under forced activation a new record is written only when the existing file
                ' holds a trial serial. A stored non-trial serial returns without writing, and a
                ' file that ReadFile cannot read lets the write go ahead.
                If m_IncomingState = VISCtrl.States.ForcedActivation Then
                    Dim aInfo As SmartX.VelleRio.RSIUserInfo
                    aInfo = New SmartX.VelleRio.RSIUserInfo()
                    If aInfo.ReadFile Then
                        If sp Is Nothing Then
                            sp = New SmartX.VelleRio.CRxj91001001()
                        End If
                        strSerialNumberType = sp.XALATER("", aInfo.SerialNumber)
                        If strSerialNumberType <> "T" Then
                            Return
                        End If
                    End If
                End If

            End If

            aAInfo = Nothing
            ' Filled entirely from the current form values.
            aAInfo = New SmartX.VelleRio.RSIUserInfo()

            'Populate AAINFO
            aAInfo.FirstName = Me.txtFirstName.Text
            aAInfo.LastName = Me.txtLastName.Text
            aAInfo.Email = Me.txtEmailAddress.Text
            aAInfo.Company = Me.txtCompany.Text
            aAInfo.Address1 = Me.txtAddress1.Text
            aAInfo.Address2 = Me.txtAddress2.Text
            aAInfo.City = Me.txtCity.Text
            aAInfo.State = Me.cboStates.Text
            aAInfo.Zip = Me.txtZipCode.Text
            ' Country text that is blank or only whitespace is stored as empty, and text longer
            ' than 50 characters is stored as a 50-character substring.
            If Me.cboCountries.Text.Trim <> "" Then
                If Me.cboCountries.Text.Length > 50 Then
                    aAInfo.Country = Me.cboCountries.Text.Substring(1, 50)
                Else
                    aAInfo.Country = Me.cboCountries.Text
                End If
            Else : aAInfo.Country = ""
            End If
            aAInfo.Newsletter = Me.chkGetNewsletter.Checked.ToString
            aAInfo.ProvinceRegion = Me.txtProvinceRegion.Text
            aAInfo.PostalCodeOther = Me.txtPostalCode.Text
            ' MACInfo and PickedMAC both receive the upper-cased DNS host name; only PickedMAC is
            ' guarded against Nothing and capped at 50 characters.
            aAInfo.MACInfo = UCase(System.Net.Dns.GetHostName())
            strMACInfo = UCase(System.Net.Dns.GetHostName())
            If strMACInfo Is Nothing Then
                strMACInfo = ""
            End If
            If strMACInfo.Length > 50 Then
                strMACInfo = strMACInfo.Substring(1, 50)
            End If
            aAInfo.PickedMAC = strMACInfo
            aAInfo.SerialNumber = strSerialNumber
            ' Marked not activated, with an empty activation date.
            aAInfo.Activated = "False"
            aAInfo.ActivatedDate = ""

            'Populate AAINFO
            Dim dtTempExpire As DateTime
            Dim sDate As String
            ' Uses the same month/day/year assembly as the trial kill date, 15 days ahead.
            ' rdoNoActivate_CheckedChanged also states 15 days, so the two must change together.
            dtTempExpire = Now.AddDays(15)
            sDate = dtTempExpire.Month.ToString.Trim() & "/" & dtTempExpire.Day.ToString.Trim() & "/" & dtTempExpire.Year.ToString.Trim()
            aAInfo.KillDate = sDate

            'Write the file
            aAInfo.WriteFile()
            ' As in CreateTrialLicense, set only once WriteFile has returned.
            m_DaysLeft = 15
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Unexpected Error")
        End Try


    End Sub


    ''' <summary>
    ''' Sets lblWSStatus and pumps pending messages with DoEvents so the label repaints while
    ''' btnActivateNow_Click is still running. DoEvents also lets other queued clicks run in
    ''' between.
    ''' </summary>
    Private Sub UpdateWSStatus(ByVal msg As String)
        Try
            Me.lblWSStatus.Text = msg
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Does the same for lblStatus, which btnActivateNow_Click rewrites with its growing progress
    ''' log sTmp.
    ''' </summary>
    Private Sub UpdateGeneralStatus(ByVal msg As String)
        Try
            Me.lblStatus.Text = msg
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Shows the 15-day warning only while this option is selected and clears it otherwise.
    ''' </summary>
    Private Sub rdoNoActivate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoNoActivate.CheckedChanged
        If Me.rdoNoActivate.Checked = True Then
            Me.lblNoActivateMsg.Text = "You will still be able to use the software, but you MUST activate within 15 days or the software will stop working.  You should activate as soon as possible via the internet or through e-mail.  Thank you!"
        Else
            Me.lblNoActivateMsg.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Fills txtFinishedDetail either with a non-blank override, word for word, or with a summary
    ''' built from the key type and the saved file.
    ''' </summary>
    Private Sub UpdateFinishedDetail(ByVal OverrideMessage As String)
        Dim strKeyType As String = ""
        Dim strMsg As String = ""
        Dim sColon As String = vbCrLf

        ' Nothing or a blank string counts as no override. An override skips ValidateKey and
        ' ReadFile entirely, and btnActivateNow_Click passes the service's ERROR reply here.
        If OverrideMessage IsNot Nothing AndAlso OverrideMessage.Trim <> "" Then
            Me.txtFinishedDetail.Text = OverrideMessage
            System.Windows.Forms.Application.DoEvents()
            Return
        End If

        ' Called for its Keytype output; as a side effect it also refreshes lblKeyType and
        ' CheckPic.
        ValidateKey(strKeyType)

        Dim aInfo As SmartX.VelleRio.RSIUserInfo
        aInfo = New SmartX.VelleRio.RSIUserInfo()
        ' The result of ReadFile is ignored, so after a failed read the fields hold whatever a new
        ' RSIUserInfo starts with.
        aInfo.ReadFile()
        ' EXP, INVALID and unknown codes match no case and leave strMsg empty, which clears the
        ' detail box.
        Select Case strKeyType
            Case "T"
                strMsg = "You have entered a Trial license key.  " & sColon
                strMsg = strMsg & "Thank you for trying BlueSky Integration Studio!" & sColon & sColon
                strMsg = strMsg & "Please feel free to contact support anytime at vis@brightlinedata.example" & sColon & sColon
                If aInfo IsNot Nothing Then
                    ' The kill date is shown as stored, in the month/day/year text the create
                    ' methods write.
                    If aInfo.KillDate IsNot Nothing Then
                        strMsg = strMsg & "Your trial license is valid through: " & aInfo.KillDate
                    End If
                End If
            Case "E"
                strMsg = "You have entered an Enterprise license key" & sColon
                strMsg = strMsg & "Thank you for purchasing BlueSky Integration Studio!" & sColon & sColon
                If aInfo IsNot Nothing Then
                    ' For purchased keys, an absent Activated value adds nothing after the two
                    ' header lines. True adds the activation date when present, and any other
                    ' value adds the kill date as the deadline; PRO and PERS repeat this with
                    ' their own headers.
                    If aInfo.Activated IsNot Nothing Then
                        If aInfo.Activated = "True" Then
                            strMsg = strMsg & "The software has been Activated, Thank you!" & sColon
                            If aInfo.ActivatedDate IsNot Nothing AndAlso aInfo.ActivatedDate.Trim <> "" Then
                                strMsg = strMsg & "Activation date: " & aInfo.ActivatedDate & sColon
                            End If
                        Else
                            strMsg = strMsg & "The software has NOT been activated yet." & sColon
                            If aInfo.KillDate IsNot Nothing Then
                                strMsg = strMsg & "You have until " & aInfo.KillDate & " to activate this license"
                            End If
                        End If
                    End If
                End If

            Case "PRO"
                strMsg = "You have entered an Developer license key" & sColon
                strMsg = strMsg & "Thank you for purchasing BlueSky Integration Studio!" & sColon & sColon
                If aInfo IsNot Nothing Then
                    If aInfo.Activated IsNot Nothing Then
                        If aInfo.Activated = "True" Then
                            strMsg = strMsg & "The software has been Activated, Thank you!" & sColon
                            If aInfo.ActivatedDate IsNot Nothing AndAlso aInfo.ActivatedDate.Trim <> "" Then
                                strMsg = strMsg & "Activation date: " & aInfo.ActivatedDate & sColon
                            End If
                        Else
                            strMsg = strMsg & "The software has NOT been activated yet." & sColon
                            If aInfo.KillDate IsNot Nothing Then
                                strMsg = strMsg & "You have until " & aInfo.KillDate & " to activate this license"
                            End If
                        End If
                    End If
                End If

            Case "PERS"
                strMsg = "You have entered a Standard license key" & sColon
                strMsg = strMsg & "Thank you for purchasing BlueSky Integration Studio!" & sColon & sColon
                If aInfo IsNot Nothing Then
                    If aInfo.Activated IsNot Nothing Then
                        If aInfo.Activated = "True" Then
                            strMsg = strMsg & "The software has been Activated, Thank you!" & sColon
                            If aInfo.ActivatedDate IsNot Nothing AndAlso aInfo.ActivatedDate.Trim <> "" Then
                                strMsg = strMsg & "Activation date: " & aInfo.ActivatedDate & sColon
                            End If
                        Else
                            strMsg = strMsg & "The software has NOT been activated yet." & sColon
                            If aInfo.KillDate IsNot Nothing Then
                                strMsg = strMsg & "You have until " & aInfo.KillDate & " to activate this license"
                            End If
                        End If
                    End If
                End If


        End Select

        Me.txtFinishedDetail.Text = strMsg

    End Sub

    ''' <summary>
    ''' Runs online activation as one synchronous sequence, logging each step into sTmp and
    ''' lblStatus while WSProgress moves through 10, 15, 20, 30, 60, 75 and 100. Every failure sets
    ''' WSProgress to 0 and returns.
    ''' </summary>
    Private Sub btnActivateNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivateNow.Click
        Dim sData As String
        Dim sColon As String = vbCrLf
        Dim strMACInfo As String = ""
        Dim sTmp As String = ""
        Dim sRet As String
        Dim aAInfo As SmartX.VelleRio.RSIUserInfo
        Dim strSerialNumber As String
        Dim sAppDirectory As String
        Dim strSerialNumberType As String

        Try
            If sp Is Nothing Then
                sp = New SmartX.VelleRio.CRxj91001001()
            End If

            strSerialNumber = Me.k1.Text.Trim & "-" & Me.k2.Text.Trim & "-" & Me.k3.Text.Trim & "-" & Me.k4.Text.Trim & "-" & Me.k5.Text.Trim
            strSerialNumberType = sp.XALATER("", strSerialNumber)
            ' Trial, expired and invalid keys are refused before any network traffic; E, PRO, PERS
            ' and unknown codes go on.
            Select Case strSerialNumberType
                Case "T"
                    Me.UpdateWSStatus("")
                    sTmp = "Invalid serial number - you cannot activate with a Trial serial number."
                    Me.UpdateGeneralStatus(sTmp)
                    Me.WSProgress.Value = 0
                    Return
                Case "EXP"
                    Me.UpdateWSStatus("")
                    sTmp = "Invalid serial number - this is an expired serial number"
                    Me.UpdateGeneralStatus(sTmp)
                    Me.WSProgress.Value = 0
                    Return
                Case "INVALID"
                    Me.UpdateWSStatus("")
                    sTmp = "Invalid serial number"
                    Me.UpdateGeneralStatus(sTmp)
                    Me.WSProgress.Value = 0
                    Return

            End Select

            ' sData holds the common advice that is appended after every failure message below.
            sData = sColon & sColon
            sData = sData & "Please try again later, or use the activate via e-mail option " & sColon
            sData = sData & "or feel free to contact Brightline Data anytime at:" & sColon
            sData = sData & "vis@brightlinedata.example" & sColon & sColon
            sData = sData & "We apologize for the inconvenience"

            Me.UpdateWSStatus("Activation is in progress, please do not close this window")
            sTmp = "Checking for valid internet connection..."
            Me.UpdateGeneralStatus(sTmp)
            Me.WSProgress.Value = 10

            If Me.IsWebConnection = True Then
                ' The success line replaces sTmp rather than appending to it, so the log restarts
                ' from this line.
                sTmp = "Checking for valid internet connection....." _
                & "Complete!" & sColon
                Me.UpdateGeneralStatus(sTmp)
                Me.WSProgress.Value = 15
            Else
                Me.UpdateWSStatus("Activation has completed - error occurred")
                ' On failure sTmp still holds the checking line, so the log shows that line and
                ' then error 100.
                sTmp = sTmp & sColon & "Unable to connect to the Activation website [100]"
                sTmp = sTmp & sData
                Me.UpdateGeneralStatus(sTmp)
                Me.WSProgress.Value = 0
                ' With no connection, a 15-day record is written as a fallback, except under
                ' forced activation, where the existing file is kept.
                If m_IncomingState <> VISCtrl.States.ForcedActivation Then
                    Me.CreateTemporaryLicense()
                End If
                Return

            End If

            sTmp = sTmp & "Gathering Information..." & sColon
            Me.UpdateGeneralStatus(sTmp)
            Me.WSProgress.Value = 20

            ' Filled like CreateTemporaryLicense, except that PickedMAC is not capped here.
            aAInfo = New SmartX.VelleRio.RSIUserInfo()
            'Populate AAINFO
            aAInfo.FirstName = Me.txtFirstName.Text
            aAInfo.LastName = Me.txtLastName.Text
            aAInfo.Email = Me.txtEmailAddress.Text
            aAInfo.Company = Me.txtCompany.Text
            aAInfo.Address1 = Me.txtAddress1.Text
            aAInfo.Address2 = Me.txtAddress2.Text
            aAInfo.City = Me.txtCity.Text
            aAInfo.State = Me.cboStates.Text
            aAInfo.Zip = Me.txtZipCode.Text

            If Me.cboCountries.Text.Trim <> "" Then
                If Me.cboCountries.Text.Length > 50 Then
                    aAInfo.Country = Me.cboCountries.Text.Substring(1, 50)
                Else : aAInfo.Country = Me.cboCountries.Text
                End If
            Else : aAInfo.Country = ""
            End If

            aAInfo.Newsletter = Me.chkGetNewsletter.Checked.ToString
            aAInfo.ProvinceRegion = Me.txtProvinceRegion.Text
            aAInfo.PostalCodeOther = Me.txtPostalCode.Text
            aAInfo.MACInfo = UCase(System.Net.Dns.GetHostName())
            strMACInfo = UCase(System.Net.Dns.GetHostName())
            aAInfo.PickedMAC = strMACInfo
            aAInfo.SerialNumber = strSerialNumber
            aAInfo.Activated = "False"
            aAInfo.ActivatedDate = ""

            'Populate AAINFO
            Dim dtTempExpire As DateTime
            Dim sDate As String

            ' A 15-day unactivated record is written before the service is contacted, so any
            ' failure from here on leaves that record on disk.
            dtTempExpire = Now.AddDays(15)
            sDate = dtTempExpire.Month.ToString.Trim() & "/" & dtTempExpire.Day.ToString.Trim() & "/" & dtTempExpire.Year.ToString.Trim()
            aAInfo.KillDate = sDate
            'Write the file
            aAInfo.WriteFile()
            ' Checked after WriteFile, so an empty host name still leaves the written record in
            ' place, and the user is pointed to the e-mail option.
            If strMACInfo = "" Then
                MsgBox("Unable to derive the necessary information from your computer" & vbCrLf & _
                "Please use the email option to process your activation.  Thank you!", _
                MsgBoxStyle.Exclamation, "Error")
                Me.UpdateWSStatus("Activation has completed - error occurred")
                sTmp = sTmp & sColon & "Unable to obtain a unique computer signature"
                sTmp = sTmp & sData
                Me.UpdateGeneralStatus(sTmp)
                Me.WSProgress.Value = 0
                Return
            End If

            ' The geteline text is what RegisterOnline receives.
            sRet = aAInfo.geteline

            sTmp = sTmp & "Gathering Information....Complete!" & sColon
            Me.UpdateGeneralStatus(sTmp)
            Me.WSProgress.Value = 30

            'Call the web service here
            Dim MysSvc As WebReference.VelvaVia
            ' Creating the proxy is guarded on its own so a failure reports error 101 instead of
            ' reaching the outer message box.
            Try
                MysSvc = New WebReference.VelvaVia()
            Catch ex As Exception
                MysSvc = Nothing
            End Try

            If MysSvc Is Nothing Then
                Me.UpdateWSStatus("Activation has completed - error occurred")
                sTmp = sTmp & sColon & "Unable to connect to the Activation website [101]"
                sTmp = sTmp & sData
                Me.UpdateGeneralStatus(sTmp)
                Me.WSProgress.Value = 0
                Return
            End If

            ' Only a reply of exactly OK after trimming counts. Nothing, or an exception, becomes
            ' empty and produces error 102.
            Dim strOnline As String
            Try
                strOnline = ""
                strOnline = MysSvc.TestConnectivity()
                If strOnline Is Nothing Then
                    strOnline = ""
                End If
            Catch ex As Exception
                strOnline = ""
            End Try

            If strOnline.Trim <> "OK" Then
                Me.UpdateWSStatus("Activation has completed - error occurred")
                sTmp = sTmp & sColon & "Unable to connect to the Activation website [102]"
                sTmp = sTmp & sData
                Me.UpdateGeneralStatus(sTmp)
                Me.WSProgress.Value = 0
                Return
            End If

            sTmp = sTmp & "Connecting to Brightline's Website....Complete!" & sColon
            Me.UpdateGeneralStatus(sTmp)
            Me.WSProgress.Value = 60

            sTmp = sTmp & "Sending information..." & sColon
            Me.UpdateGeneralStatus(sTmp)
            Me.WSProgress.Value = 60

            Dim strRegisterOnline As String
            strRegisterOnline = ""
            ' An exception from RegisterOnline becomes an ERROR string so it follows the same path
            ' as an error reply.
            Try
                strRegisterOnline = MysSvc.RegisterOnline(sRet)
            Catch ex As Exception
                strRegisterOnline = "ERROR: Calling activation service [103]"
            End Try

            Dim strErrorNumber As String
            strErrorNumber = ""

            ' Any reply containing ERROR is a failure. With a hyphen, the text before the first
            ' hyphen is shown and the next piece kept: ERROR: key in use-7 shows ERROR: key in use
            ' and keeps 7 in strErrorNumber. The error-103 string has no hyphen and is shown
            ' whole.
            If InStr(strRegisterOnline, "ERROR") > 0 Then
                Dim arrRet() As String
                Me.UpdateWSStatus("Activation has completed - error occurred")
                If InStr(strRegisterOnline, "-") > 0 Then
                    arrRet = strRegisterOnline.Split(New Char() {"-"c})
                    If arrRet.GetUpperBound(0) > 0 Then
                        sTmp = arrRet(0)
                        strErrorNumber = arrRet(1)
                    Else
                        sTmp = strRegisterOnline
                    End If
                Else
                    sTmp = strRegisterOnline
                End If
                sTmp = sTmp & sData
                Me.UpdateGeneralStatus(sTmp)
                Me.WSProgress.Value = 0
                ' The full reply, not the shortened sTmp, becomes the finish text through the
                ' override path.
                Me.UpdateFinishedDetail(strRegisterOnline)

                Try
                    ' A reply that contains both ALREADY and ACTIVATED, in any letter case,
                    ' rewrites the record with PickedMAC set to ALREADYACTIVE. The method returns
                    ' here whether or not that rewrite succeeded.
                    If InStr(strRegisterOnline.ToUpper, "ALREADY") > 0 And InStr(strRegisterOnline.ToUpper, "ACTIVATED") > 0 Then
                        aAInfo.PickedMAC = "ALREADYACTIVE"
                        aAInfo.WriteFile()
                    End If

                    Return
                Catch ex As Exception
                End Try

                Return

            End If

            sTmp = sTmp & "Sending information....Complete!" & sColon
            Me.UpdateGeneralStatus(sTmp)
            Me.WSProgress.Value = 75

            ' The service reply is handed to seteline and the record is written again.
            aAInfo.seteline(strRegisterOnline)
            aAInfo.WriteFile()
            ' BaseDirectory gets a trailing backslash when it lacks one so the file names join
            ' correctly. An existing VIS.LIC is then copied over ORIG.VIS, and a failed copy is
            ' ignored.
            sAppDirectory = AppDomain.CurrentDomain.BaseDirectory
            If sAppDirectory.Chars(sAppDirectory.Length - 1) <> "\" Then
                sAppDirectory = sAppDirectory & "\"
            End If
            If File.Exists(sAppDirectory & "VIS.LIC") Then
                Try : File.Copy(sAppDirectory & "VIS.LIC", sAppDirectory & "ORIG.VIS", True)
                Catch ex As Exception : End Try
            End If

            Me.WSProgress.Value = 100
            ' Activated is read after seteline, so whatever that call leaves there decides which
            ' message is logged; lblCurrentStatus changes only on success.
            If aAInfo.Activated.Trim = "True" Then
                sTmp = sTmp & "Software activation complete!" & sColon
                Me.UpdateGeneralStatus(sTmp)
                Me.UpdateWSStatus("Activation has completed")
                Me.lblCurrentStatus.Text = "Status: This software has been activated"
            Else
                sTmp = sTmp & "Software has NOT been activated" & sColon
                Me.UpdateGeneralStatus(sTmp)
                Me.UpdateWSStatus("Activation has completed")
            End If

            ' Without an override the finish text is rebuilt from the key type and the file just
            ' written.
            Me.UpdateFinishedDetail("")
        Catch ex As Exception
            ' Anything the inner Try blocks miss ends the sequence in a message box, with
            ' WSProgress and the status labels left at their last values.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try


    End Sub

    ''' <summary>
    ''' Checks in order: first name, last name, e-mail present, then an @ and a dot anywhere in the
    ''' trimmed e-mail, stopping at the first failure with one message box. Positions are not
    ''' checked, so a@b fails on the missing dot while a.b@c passes.
    ''' </summary>
    Private Function ValidateUserInfo() As Boolean
        Dim sColon As String = vbCrLf
        Dim sTmp As String = "First name, Last name and e-mail address" & sColon & "are required fields. Thank you!"

        If Me.txtFirstName.Text.Trim = "" Then
            MsgBox(sTmp, MsgBoxStyle.Information, "Validation")
            Return False
        End If

        If Me.txtLastName.Text.Trim = "" Then
            MsgBox(sTmp, MsgBoxStyle.Information, "Validation")
            Return False
        End If

        If Me.txtEmailAddress.Text.Trim = "" Then
            MsgBox(sTmp, MsgBoxStyle.Information, "Validation")
            Return False
        End If

        If InStr(Me.txtEmailAddress.Text.Trim, "@") = 0 Then
            MsgBox("Please enter a valid email address", MsgBoxStyle.Information, "Validation")
            Return False
        End If

        If InStr(Me.txtEmailAddress.Text.Trim, ".") = 0 Then
            MsgBox("Please enter a valid email address", MsgBoxStyle.Information, "Validation")
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Returns the upper-cased DNS host name and also assigns it to PickedMAC; it is the same value
    ''' the record-building methods store.
    ''' </summary>
    Public Function ListMACAddresses(ByRef PickedMAC As String) As String

        PickedMAC = UCase(System.Net.Dns.GetHostName())

        Return PickedMAC

    End Function


    ''' <summary>
    ''' Builds the request text for the e-mail option from the current form without writing any
    ''' file: a header, then the geteline text placed between the INFO start and end markers.
    ''' </summary>
    Public Function GetRSIEmail() As String
        Dim sb As System.Text.StringBuilder = Nothing
        Dim sRet As String
        Dim strSerialNumber As String
        Dim sColon As String = vbCrLf
        Dim sTab As String = vbTab
        Dim strMACInfo As String = ""
        Dim aAInfo As SmartX.VelleRio.RSIUserInfo

        strSerialNumber = Me.k1.Text.Trim & "-" & Me.k2.Text.Trim & "-" & Me.k3.Text.Trim & "-" & Me.k4.Text.Trim & "-" & Me.k5.Text.Trim

        aAInfo = New SmartX.VelleRio.RSIUserInfo()

        'Populate AAINFO
        aAInfo.FirstName = Me.txtFirstName.Text
        aAInfo.LastName = Me.txtLastName.Text
        aAInfo.Email = Me.txtEmailAddress.Text
        aAInfo.Company = Me.txtCompany.Text
        aAInfo.Address1 = Me.txtAddress1.Text
        aAInfo.Address2 = Me.txtAddress2.Text
        aAInfo.City = Me.txtCity.Text
        aAInfo.State = Me.cboStates.Text
        aAInfo.Zip = Me.txtZipCode.Text
        ' Country is taken as typed, without the 50-character handling used in the record-writing
        ' paths.
        aAInfo.Country = Me.cboCountries.Text

        aAInfo.Newsletter = Me.chkGetNewsletter.Checked.ToString
        aAInfo.ProvinceRegion = Me.txtProvinceRegion.Text
        aAInfo.PostalCodeOther = Me.txtPostalCode.Text

        aAInfo.MACInfo = UCase(System.Net.Dns.GetHostName())
        strMACInfo = UCase(System.Net.Dns.GetHostName())
        aAInfo.PickedMAC = strMACInfo
        aAInfo.SerialNumber = strSerialNumber
        aAInfo.Activated = "False"
        aAInfo.ActivatedDate = ""

        sRet = aAInfo.geteline()
        ' Tabs in the geteline text become pipes, so tab-separated fields A, B and C read A|B|C in
        ' the message.
        sRet = sRet.Replace(Chr(9), "|"c)

        Try
            sb = New System.Text.StringBuilder()
            sb.Append("Send email to: vis@brightlinedata.example" & sColon & sColon)
            sb.Append("** Brightline Data License Request **" & sColon)
            sb.Append(sColon)
            sb.Append("Software: " & sTab & "BlueSky Integration Studio" & sColon & sColon)
            sb.Append("<INFO>" & sColon)
            sb.Append(sRet)
            sb.Append(sColon)
            sb.Append("</INFO>")
        Catch ex As Exception
        End Try

        ' If the StringBuilder was never created, an empty string is returned. A failure after it
        ' existed returns whatever had been appended so far.
        If sb Is Nothing = False Then
            Return sb.ToString()
        End If

        Return ""

    End Function

    ''' <summary>
    ''' Appends fixed lists to cboStates and cboCountries, each starting with an empty item so a
    ''' blank saved value can be matched and selected. Items are appended, so every call adds
    ''' another copy.
    ''' </summary>
    Public Sub FillLists()
        Me.cboStates.Items.Add("")
        Me.cboStates.Items.Add("AL")
        Me.cboStates.Items.Add("AK")
        Me.cboStates.Items.Add("AZ")
        Me.cboStates.Items.Add("AR")
        Me.cboStates.Items.Add("CA")
        Me.cboStates.Items.Add("CO")
        Me.cboStates.Items.Add("CT")
        Me.cboStates.Items.Add("DE")
        Me.cboStates.Items.Add("DC")
        Me.cboStates.Items.Add("FL")
        Me.cboStates.Items.Add("GA")
        Me.cboStates.Items.Add("GU")
        Me.cboStates.Items.Add("HI")
        Me.cboStates.Items.Add("ID")
        Me.cboStates.Items.Add("IL")
        Me.cboStates.Items.Add("IN")
        Me.cboStates.Items.Add("IA")
        Me.cboStates.Items.Add("KS")
        Me.cboStates.Items.Add("KY")
        Me.cboStates.Items.Add("LA")
        Me.cboStates.Items.Add("ME")
        Me.cboStates.Items.Add("MD")
        Me.cboStates.Items.Add("MA")
        Me.cboStates.Items.Add("MI")
        Me.cboStates.Items.Add("MN")
        Me.cboStates.Items.Add("MS")
        Me.cboStates.Items.Add("MO")
        Me.cboStates.Items.Add("MT")
        Me.cboStates.Items.Add("NE")
        Me.cboStates.Items.Add("NV")
        Me.cboStates.Items.Add("NH")
        Me.cboStates.Items.Add("NJ")
        Me.cboStates.Items.Add("NM")
        Me.cboStates.Items.Add("NY")
        Me.cboStates.Items.Add("NC")
        Me.cboStates.Items.Add("ND")
        Me.cboStates.Items.Add("OH")
        Me.cboStates.Items.Add("OK")
        Me.cboStates.Items.Add("OR")
        Me.cboStates.Items.Add("PA")
        Me.cboStates.Items.Add("PR")
        Me.cboStates.Items.Add("RI")
        Me.cboStates.Items.Add("SC")
        Me.cboStates.Items.Add("SD")
        Me.cboStates.Items.Add("TN")
        Me.cboStates.Items.Add("TX")
        Me.cboStates.Items.Add("UT")
        Me.cboStates.Items.Add("VT")
        Me.cboStates.Items.Add("VA")
        Me.cboStates.Items.Add("VI")
        Me.cboStates.Items.Add("WA")
        Me.cboStates.Items.Add("WV")
        Me.cboStates.Items.Add("WI")
        Me.cboStates.Items.Add("WY")

        ' Country entries are plain display strings, and FillFromLicenseFile selects a saved
        ' Country only when it equals one of them exactly.
        Me.cboCountries.Items.Add("")
        Me.cboCountries.Items.Add("Andorra")
        Me.cboCountries.Items.Add("United Arab Emirates")
        Me.cboCountries.Items.Add("Afghanistan")
        Me.cboCountries.Items.Add("Antigua and Barbuda")
        Me.cboCountries.Items.Add("Anguilla")
        Me.cboCountries.Items.Add("Albania")
        Me.cboCountries.Items.Add("Armenia")
        Me.cboCountries.Items.Add("Netherland Antilles")
        Me.cboCountries.Items.Add("Angola")
        Me.cboCountries.Items.Add("Antarctica")
        Me.cboCountries.Items.Add("Argentina")
        Me.cboCountries.Items.Add("American Samoa")
        Me.cboCountries.Items.Add("Austria")
        Me.cboCountries.Items.Add("Australia")
        Me.cboCountries.Items.Add("Aruba")
        Me.cboCountries.Items.Add("Azerbaidjan")
        Me.cboCountries.Items.Add("Bosnia-Herzegovina")
        Me.cboCountries.Items.Add("Barbados")
        Me.cboCountries.Items.Add("Banglades")
        Me.cboCountries.Items.Add("Belgium")
        Me.cboCountries.Items.Add("Burkina Faso")
        Me.cboCountries.Items.Add("Bulgaria")
        Me.cboCountries.Items.Add("Bahrain")
        Me.cboCountries.Items.Add("Burundi")
        Me.cboCountries.Items.Add("Benin")
        Me.cboCountries.Items.Add("Bermuda")
        Me.cboCountries.Items.Add("Brunei Darussalam")
        Me.cboCountries.Items.Add("Bolivia")
        Me.cboCountries.Items.Add("Brazil")
        Me.cboCountries.Items.Add("Bahamas")
        Me.cboCountries.Items.Add("Buthan")
        Me.cboCountries.Items.Add("Bouvet Island")
        Me.cboCountries.Items.Add("Botswana")
        Me.cboCountries.Items.Add("Belarus")
        Me.cboCountries.Items.Add("Belize")
        Me.cboCountries.Items.Add("Canada")
        Me.cboCountries.Items.Add("Cocos (Keeling) Islands")
        Me.cboCountries.Items.Add("Central African Republic")
        Me.cboCountries.Items.Add("Congo")
        Me.cboCountries.Items.Add("Switzerland")
        Me.cboCountries.Items.Add("Ivory Coast")
        Me.cboCountries.Items.Add("Cook Islands")
        Me.cboCountries.Items.Add("Chile")
        Me.cboCountries.Items.Add("Cameroon")
        Me.cboCountries.Items.Add("China")
        Me.cboCountries.Items.Add("Colombia")
        Me.cboCountries.Items.Add("Costa Rica")
        Me.cboCountries.Items.Add("Czechoslovakia")
        Me.cboCountries.Items.Add("Cuba")
        Me.cboCountries.Items.Add("Cape Verde")
        Me.cboCountries.Items.Add("Christmas Island")
        Me.cboCountries.Items.Add("Cyprus")
        Me.cboCountries.Items.Add("Czech Republic")
        Me.cboCountries.Items.Add("Germany")
        Me.cboCountries.Items.Add("Djibouti")
        Me.cboCountries.Items.Add("Denmark")
        Me.cboCountries.Items.Add("Dominica")
        Me.cboCountries.Items.Add("Dominican Republic")
        Me.cboCountries.Items.Add("Algeria")
        Me.cboCountries.Items.Add("Ecuador")
        Me.cboCountries.Items.Add("Estonia")
        Me.cboCountries.Items.Add("Egypt")
        Me.cboCountries.Items.Add("Western Sahara")
        Me.cboCountries.Items.Add("Spain")
        Me.cboCountries.Items.Add("Ethiopia")
        Me.cboCountries.Items.Add("Finland")
        Me.cboCountries.Items.Add("Fiji")
        Me.cboCountries.Items.Add("Falkland Islands (Malvinas)")
        Me.cboCountries.Items.Add("Micronesia")
        Me.cboCountries.Items.Add("Faroe Islands")
        Me.cboCountries.Items.Add("France")
        Me.cboCountries.Items.Add("France (European Territory)")
        Me.cboCountries.Items.Add("Gabon")
        Me.cboCountries.Items.Add("Great Britain (UK)")
        Me.cboCountries.Items.Add("Grenada")
        Me.cboCountries.Items.Add("Georgia")
        Me.cboCountries.Items.Add("Ghana")
        Me.cboCountries.Items.Add("Gibraltar")
        Me.cboCountries.Items.Add("Greenland")
        Me.cboCountries.Items.Add("Guadeloupe (French)")
        Me.cboCountries.Items.Add("Equatorial Guinea")
        Me.cboCountries.Items.Add("Guyana (French)")
        Me.cboCountries.Items.Add("Gambia")
        Me.cboCountries.Items.Add("Guinea")
        Me.cboCountries.Items.Add("Greece")
        Me.cboCountries.Items.Add("Guatemala")
        Me.cboCountries.Items.Add("Guam (US)")
        Me.cboCountries.Items.Add("Guinea Bissau")
        Me.cboCountries.Items.Add("Guyana")
        Me.cboCountries.Items.Add("Hong Kong")
        Me.cboCountries.Items.Add("Heard and McDonald Islands")
        Me.cboCountries.Items.Add("Honduras")
        Me.cboCountries.Items.Add("Croatia")
        Me.cboCountries.Items.Add("Haiti")
        Me.cboCountries.Items.Add("Hungary")
        Me.cboCountries.Items.Add("Indonesia")
        Me.cboCountries.Items.Add("Ireland")
        Me.cboCountries.Items.Add("Israel")
        Me.cboCountries.Items.Add("India")
        Me.cboCountries.Items.Add("British Indian Ocean Territory")
        Me.cboCountries.Items.Add("Iraq")
        Me.cboCountries.Items.Add("Iran")
        Me.cboCountries.Items.Add("Iceland")
        Me.cboCountries.Items.Add("Italy")
        Me.cboCountries.Items.Add("Jamaica")
        Me.cboCountries.Items.Add("Jordan")
        Me.cboCountries.Items.Add("Japan")
        Me.cboCountries.Items.Add("Kenya")
        Me.cboCountries.Items.Add("Kirgistan")
        Me.cboCountries.Items.Add("Cambodia")
        Me.cboCountries.Items.Add("Kiribati")
        Me.cboCountries.Items.Add("Comoros")
        Me.cboCountries.Items.Add("Saint Kitts Nevis Anguilla")
        Me.cboCountries.Items.Add("North Korea")
        Me.cboCountries.Items.Add("South Korea")
        Me.cboCountries.Items.Add("Kuwait")
        Me.cboCountries.Items.Add("Cayman Islands")
        Me.cboCountries.Items.Add("Kazachstan")
        Me.cboCountries.Items.Add("Laos")
        Me.cboCountries.Items.Add("Lebanon")
        Me.cboCountries.Items.Add("Saint Lucia")
        Me.cboCountries.Items.Add("Liechtenstein")
        Me.cboCountries.Items.Add("Sri Lanka")
        Me.cboCountries.Items.Add("Liberia")
        Me.cboCountries.Items.Add("Lesotho")
        Me.cboCountries.Items.Add("Lithuania")
        Me.cboCountries.Items.Add("Luxembourg")
        Me.cboCountries.Items.Add("Latvia")
        Me.cboCountries.Items.Add("Libya")
        Me.cboCountries.Items.Add("Morocco")
        Me.cboCountries.Items.Add("Monaco")
        Me.cboCountries.Items.Add("Moldavia")
        Me.cboCountries.Items.Add("Madagascar")
        Me.cboCountries.Items.Add("Marshall Islands")
        Me.cboCountries.Items.Add("Mali")
        Me.cboCountries.Items.Add("Myanmar")
        Me.cboCountries.Items.Add("Mongolia")
        Me.cboCountries.Items.Add("Macau")
        Me.cboCountries.Items.Add("Northern Mariana Islands")
        Me.cboCountries.Items.Add("Martinique (French)")
        Me.cboCountries.Items.Add("Mauritania")
        Me.cboCountries.Items.Add("Montserrat")
        Me.cboCountries.Items.Add("Malta")
        Me.cboCountries.Items.Add("Mauritius")
        Me.cboCountries.Items.Add("Maldives")
        Me.cboCountries.Items.Add("Malawi")
        Me.cboCountries.Items.Add("Mexico")
        Me.cboCountries.Items.Add("Malaysia")
        Me.cboCountries.Items.Add("Mozambique")
        Me.cboCountries.Items.Add("Namibia")
        Me.cboCountries.Items.Add("New Caledonia (French)")
        Me.cboCountries.Items.Add("Niger")
        Me.cboCountries.Items.Add("Norfolk Island")
        Me.cboCountries.Items.Add("Nigeria")
        Me.cboCountries.Items.Add("Nicaragua")
        Me.cboCountries.Items.Add("Netherlands")
        Me.cboCountries.Items.Add("Norway")
        Me.cboCountries.Items.Add("Nepal")
        Me.cboCountries.Items.Add("Nauru")
        Me.cboCountries.Items.Add("Neutral Zone")
        Me.cboCountries.Items.Add("Niue")
        Me.cboCountries.Items.Add("New Zealand")
        Me.cboCountries.Items.Add("Oman")
        Me.cboCountries.Items.Add("Panama")
        Me.cboCountries.Items.Add("Peru")
        Me.cboCountries.Items.Add("Polynesia (French)")
        Me.cboCountries.Items.Add("Papua New")
        Me.cboCountries.Items.Add("Philippines")
        Me.cboCountries.Items.Add("Pakistan")
        Me.cboCountries.Items.Add("Poland")
        Me.cboCountries.Items.Add("Saint Pierre and Miquelon")
        Me.cboCountries.Items.Add("Pitcairn")
        Me.cboCountries.Items.Add("Portugal")
        Me.cboCountries.Items.Add("Puerto Rico (US)")
        Me.cboCountries.Items.Add("Palau")
        Me.cboCountries.Items.Add("Paraguay")
        Me.cboCountries.Items.Add("Qatar")
        Me.cboCountries.Items.Add("Reunion (French)")
        Me.cboCountries.Items.Add("Romania")
        Me.cboCountries.Items.Add("Russian Federation")
        Me.cboCountries.Items.Add("Rwanda")
        Me.cboCountries.Items.Add("Saudi Arabia")
        Me.cboCountries.Items.Add("Solomon Islands")
        Me.cboCountries.Items.Add("Seychelles")
        Me.cboCountries.Items.Add("Sudan")
        Me.cboCountries.Items.Add("Sweden")
        Me.cboCountries.Items.Add("Singapore")
        Me.cboCountries.Items.Add("Saint Helena")
        Me.cboCountries.Items.Add("Slovenia")
        Me.cboCountries.Items.Add("Svalbard and Jan Mayen Islands")
        Me.cboCountries.Items.Add("Slovak Republic")
        Me.cboCountries.Items.Add("Sierra Leone")
        Me.cboCountries.Items.Add("San Marino")
        Me.cboCountries.Items.Add("Senegal")
        Me.cboCountries.Items.Add("Somalia")
        Me.cboCountries.Items.Add("Suriname")
        Me.cboCountries.Items.Add("Saint Tome and Principe")
        Me.cboCountries.Items.Add("Soviet Union")
        Me.cboCountries.Items.Add("El Salvador")
        Me.cboCountries.Items.Add("Syria")
        Me.cboCountries.Items.Add("Swaziland")
        Me.cboCountries.Items.Add("Turks and Caicos Islands")
        Me.cboCountries.Items.Add("Chad")
        Me.cboCountries.Items.Add("French Southern Territory")
        Me.cboCountries.Items.Add("Togo")
        Me.cboCountries.Items.Add("Thailand")
        Me.cboCountries.Items.Add("Tadjikistan")
        Me.cboCountries.Items.Add("Tokelau")
        Me.cboCountries.Items.Add("Turkmenistan")
        Me.cboCountries.Items.Add("Tunisia")
        Me.cboCountries.Items.Add("Tonga")
        Me.cboCountries.Items.Add("East Timor")
        Me.cboCountries.Items.Add("Turkey")
        Me.cboCountries.Items.Add("Trinidad and Tobago")
        Me.cboCountries.Items.Add("Tuvalu")
        Me.cboCountries.Items.Add("Taiwan")
        Me.cboCountries.Items.Add("Tanzania")
        Me.cboCountries.Items.Add("Ukraine")
        Me.cboCountries.Items.Add("Uganda")
        Me.cboCountries.Items.Add("United Kingdom")
        Me.cboCountries.Items.Add("US Minor Outlying Islands")
        Me.cboCountries.Items.Add("United States")
        Me.cboCountries.Items.Add("Uruguay")
        Me.cboCountries.Items.Add("Uzbekistan")
        Me.cboCountries.Items.Add("Vatican City State")
        Me.cboCountries.Items.Add("Saint Vincent and Grenadines")
        Me.cboCountries.Items.Add("Venezuela")
        Me.cboCountries.Items.Add("Virgin Islands (British)")
        Me.cboCountries.Items.Add("Virgin Islands (US)")
        Me.cboCountries.Items.Add("Vietnam")
        Me.cboCountries.Items.Add("Vanuatu")
        Me.cboCountries.Items.Add("Wallis and Futuna Islands")
        Me.cboCountries.Items.Add("Samoa")
        Me.cboCountries.Items.Add("Yemen")
        Me.cboCountries.Items.Add("Yugoslavia")
        Me.cboCountries.Items.Add("South Africa")
        Me.cboCountries.Items.Add("Zambia")
        Me.cboCountries.Items.Add("Zaire")
        Me.cboCountries.Items.Add("Zimbabwe")

    End Sub


End Class
End Namespace
