' A dialog for the alert e-mails: it edits the SMTP settings and the header, body and footer HTML,
' previews the assembled e-mail for one user, sends a test copy, and manages the server schedule
' that runs SelsaLia.exe. Load sizes the form and starts Timer1, whose single tick loads the alert
' data and then the saved schedule once the form is on screen. The alert table fetched by
' LoadAlerts is kept in m_AlertsTable and reused for every preview. Each preview is written to
' MassHTML.htm in the application folder, and that file is what the source viewer and the test
' e-mail read back. Saving, loading and clearing the schedule all address one job by the name
' AlertEmailBlaster, type JOB and owner administrator, stored in CRScheduler.xml under the
' server's working path.
Imports System.IO
Imports DevExpress.XtraWizard
Imports DevExpress.LookAndFeel
Imports DevExpress.Skins
Imports NorteVo
Imports NorteVo.LanreVex

''' <summary>
''' Settings form for the alert e-mails. All server work goes through a new LanreVexWebServices
''' proxy per operation, pointed at m_WebServiceURL, and disposed in a Finally.
''' </summary>
Public Class AlertsConfiguration

    ''' <summary>
    ''' Application base folder, always ending in a backslash after Load; MassHTML.htm is written to
    ''' and read from here.
    ''' </summary>
    Private ThePath As String
    ''' <summary>
    ''' ControlDark translated through the current skin and set in Load; every gradient painter
    ''' blends between it and white, and until Load assigns it the field holds Color.Empty.
    ''' </summary>
    Private SkinControlColor As Color
    Private SampleHTML As String

    Private m_WebServiceURL As String
    Private m_AppSeparator As String
    Private m_LastUserName As String
    ''' <summary>
    ''' Alert rows fetched by LoadAlerts. It stays Nothing unless the service returns a single
    ''' ALERTUSERDETAILFOREMAILSUMMARY table, and while it is Nothing BuildAlertForSelectedUser
    ''' builds no preview.
    ''' </summary>
    Private m_AlertsTable As DataTable
    ''' <summary>
    ''' Address last typed into the test-mail prompt, offered again as the default on the next test.
    ''' </summary>
    Private m_LastEmailToTest As String
    Private m_CurrentUserName As String

    ''' <summary>
    ''' A Nothing user name is normalised to "" so the case-insensitive comparison below cannot
    ''' throw; only the user administrator, in any letter case, keeps the link that reveals the
    ''' password.
    ''' </summary>
    Public Sub New(ByVal WebServiceURL As String, ByVal AppSeparator As String, ByVal CurrentUserName As String)
        Call InitializeComponent()
        m_WebServiceURL = WebServiceURL
        m_AppSeparator = AppSeparator
        m_LastUserName = ""
        m_LastEmailToTest = ""
        m_CurrentUserName = CurrentUserName
        If m_CurrentUserName Is Nothing Then m_CurrentUserName = ""
        If m_CurrentUserName.ToUpper <> "ADMINISTRATOR" Then
            Me.llUnhidePassword.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Sizes the form to 80% of the primary screen, centred horizontally and placed a quarter of
    ''' the spare height from the top: on 1920x1080 that gives 1536x864 at Left 192, Top 54. Data
    ''' loading is left to Timer1 so the form can appear first.
    ''' </summary>
    Private Sub AlertsConfiguration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ScreenWidth As Integer
        Dim ScreenHeight As Integer

        ThePath = AppDomain.CurrentDomain.BaseDirectory
        ' The trailing backslash lets later code append "MassHTML.htm" directly, whether or not
        ' BaseDirectory already ends in one.
        If ThePath.Chars(ThePath.Length - 1) <> "\" Then
            ThePath = ThePath & "\"
        End If

        ScreenWidth = Screen.PrimaryScreen.Bounds.Width
        ScreenHeight = Screen.PrimaryScreen.Bounds.Height
        Me.Width = ScreenWidth * 0.8
        Me.Height = ScreenHeight * 0.8
        Me.Left = (ScreenWidth - Me.Width) / 2
        Me.Top = (ScreenHeight - Me.Height) / 4

        'try to figure out a color
        SkinControlColor = CommonSkins.GetSkin(LookAndFeel).TranslateColor(SystemColors.ControlDark)

        ' Timer1 is enabled only here and its handler disables it first, so the loading sequence
        ' runs once per form instance.
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Writes sOutput to sFile in one go. FileMode.Create replaces any existing file, and
    ''' FileShare.None holds the file unshared until it is closed. The writer is closed before the
    ''' stream it wraps, and an IO error is rethrown to the caller after both are released.
    ''' </summary>
    Private Sub DumpToTextFile(ByVal sFile As String, _
                               ByVal sOutput As String)

        'Dumps an output to a self contained text file
        'inputs: sFile is full path and file name 
        '        sOutput is string to be written.
        Dim sw As StreamWriter = Nothing
        Dim fs As FileStream = Nothing

        Try

            fs = New FileStream(sFile, FileMode.Create, _
            FileAccess.Write, FileShare.None)
            sw = New StreamWriter(fs)

            sw.Write(sOutput)
            sw.Flush()

        Catch ex As Exception
            Throw ex
        Finally
            If Not sw Is Nothing Then
                sw.Close()
                sw = Nothing
            End If
            If Not fs Is Nothing Then
                fs.Close()
                fs = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns the whole text of FilePath, decoded with the named encoding. Nothing or blank
    ''' selects ISO-8859-1, and a numeric value is taken as a code page, so "1252" calls
    ''' GetEncoding(1252) while "utf-8" goes by name. A missing file returns the literal text "No
    ''' output found" instead of throwing, and read errors are rethrown after the streams are
    ''' closed.
    ''' </summary>
    Private Function ReadFromTextFile(ByVal FilePath As String, ByVal EncodingString As String) As String
        'reads a text file and returns the text
        Dim fs As FileStream = Nothing
        Dim sr As StreamReader = Nothing
        Dim encoding As Text.Encoding
        Dim sOutput As String = ""

        If EncodingString Is Nothing Then EncodingString = "ISO-8859-1"
        If EncodingString.Trim = "" Then EncodingString = "ISO-8859-1"
        If IsNumeric(EncodingString) Then
            encoding = System.Text.Encoding.GetEncoding(CType(EncodingString, Integer))
        Else
            encoding = System.Text.Encoding.GetEncoding(EncodingString)
        End If
        sOutput = ""

        ' The encoding is resolved before this check, so an unknown encoding name throws even when
        ' the file is absent.
        If File.Exists(FilePath) = False Then
            Return "No output found"
        End If

        Try

            fs = New FileStream(FilePath, FileMode.Open, FileAccess.Read, FileShare.Read)
            sr = New StreamReader(fs, encoding)
            sOutput = sr.ReadToEnd

        Catch ex As Exception
            Throw ex
        Finally
            If Not sr Is Nothing Then
                sr.Close()
                sr = Nothing
            End If
            If Not fs Is Nothing Then
                fs.Close()
                fs = Nothing
            End If
        End Try

        Return sOutput

    End Function

    Private Sub llUnhidePassword_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llUnhidePassword.LinkClicked
        'do this to unhide the password.  (set txtPassword.passwordchar = nothing
        If Me.txtPassword.PasswordChar = Nothing Then Me.txtPassword.PasswordChar = Nothing
        ' Each click toggles between the '*' mask (Chr 42) and no mask; any other mask character,
        ' including none, becomes '*'.
        If Me.txtPassword.PasswordChar = Chr(42) Then Me.txtPassword.PasswordChar = Nothing Else Me.txtPassword.PasswordChar = Chr(42)
    End Sub

    ''' <summary>
    ''' Fills the whole panel with a diagonal gradient that runs from the skin colour at top-left to
    ''' white at bottom-right, then draws a raised outer 3D border. The rectangle is rebuilt from
    ''' the current size on every paint, which is why ResizeEnd invalidates this panel.
    ''' </summary>
    Private Sub ToolPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ToolPanel.Paint
        Dim theGraphics As Graphics
        Dim theRectangle As Rectangle
        Dim theBrush As Drawing2D.LinearGradientBrush
        Dim theFont As System.Drawing.Font
        Dim theSolidBrush As System.Drawing.Brush

        theGraphics = e.Graphics
        theRectangle = New Rectangle(0, 0, ToolPanel.Width, ToolPanel.Height)
        theFont = New Font(ToolPanel.Font, FontStyle.Bold)
        theSolidBrush = New SolidBrush(Color.Black)

        theBrush = New Drawing2D.LinearGradientBrush(theRectangle, SkinControlColor, Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)
        theGraphics.FillRectangle(theBrush, theRectangle)

        Call ControlPaint.DrawBorder3D(theGraphics, theRectangle, Windows.Forms.Border3DStyle.RaisedOuter)

    End Sub

    ''' <summary>
    ''' Repaints the gradient panels once the user finishes resizing, so their gradients are
    ''' recomputed for the new size.
    ''' </summary>
    Private Sub AlertsConfiguration_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Me.ToolPanel.Invalidate()
        Me.PanelSampleTop.Invalidate()
        Me.pnlEmailAlertsLog.Invalidate()
    End Sub

    ''' <summary>
    ''' Same treatment as ToolPanel but with the gradient reversed, white at top-left fading to the
    ''' skin colour.
    ''' </summary>
    Private Sub PanelSampleTop_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelSampleTop.Paint
        Dim theGraphics As Graphics
        Dim theRectangle As Rectangle
        Dim theBrush As Drawing2D.LinearGradientBrush
        Dim theFont As System.Drawing.Font
        Dim theSolidBrush As System.Drawing.Brush

        theGraphics = e.Graphics
        theRectangle = New Rectangle(0, 0, PanelSampleTop.Width, PanelSampleTop.Height)
        theFont = New Font(PanelSampleTop.Font, FontStyle.Bold)
        theSolidBrush = New SolidBrush(Color.Black)

        theBrush = New Drawing2D.LinearGradientBrush(theRectangle, Color.White, SkinControlColor, Drawing2D.LinearGradientMode.ForwardDiagonal)
        theGraphics.FillRectangle(theBrush, theRectangle)

        Call ControlPaint.DrawBorder3D(theGraphics, theRectangle, Windows.Forms.Border3DStyle.RaisedOuter)
    End Sub

    ''' <summary>
    ''' Paints the label as a vertical gradient from white to the skin colour with a sunken border,
    ''' then draws the caption "Header" in bold at 5,5; the drawn text comes from this literal, not
    ''' from the label's Text.
    ''' </summary>
    Private Sub lblHeader_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblHeader.Paint
        Dim theGraphics As Graphics
        Dim theRectangle As Rectangle
        Dim theBrush As Drawing2D.LinearGradientBrush
        Dim theFont As System.Drawing.Font
        Dim theSolidBrush As System.Drawing.Brush

        theGraphics = e.Graphics
        theRectangle = New Rectangle(0, 0, lblHeader.Width, lblHeader.Height)
        theFont = New Font(lblHeader.Font, FontStyle.Bold)
        theSolidBrush = New SolidBrush(Color.Black)

        theBrush = New Drawing2D.LinearGradientBrush(theRectangle, Color.White, SkinControlColor, Drawing2D.LinearGradientMode.Vertical)
        theGraphics.FillRectangle(theBrush, theRectangle)

        Call ControlPaint.DrawBorder3D(theGraphics, theRectangle, Windows.Forms.Border3DStyle.Sunken)

        theGraphics.DrawString("Header", theFont, theSolidBrush, 5, 5)
    End Sub

    ''' <summary>
    ''' Same painting as lblHeader, with the literal caption "Footer".
    ''' </summary>
    Private Sub lblFooter_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblFooter.Paint
        Dim theGraphics As Graphics
        Dim theRectangle As Rectangle
        Dim theBrush As Drawing2D.LinearGradientBrush
        Dim theFont As System.Drawing.Font
        Dim theSolidBrush As System.Drawing.Brush

        theGraphics = e.Graphics
        theRectangle = New Rectangle(0, 0, lblFooter.Width, lblFooter.Height)
        theFont = New Font(lblFooter.Font, FontStyle.Bold)
        theSolidBrush = New SolidBrush(Color.Black)

        theBrush = New Drawing2D.LinearGradientBrush(theRectangle, Color.White, SkinControlColor, Drawing2D.LinearGradientMode.Vertical)
        theGraphics.FillRectangle(theBrush, theRectangle)

        Call ControlPaint.DrawBorder3D(theGraphics, theRectangle, Windows.Forms.Border3DStyle.Sunken)

        theGraphics.DrawString("Footer", theFont, theSolidBrush, 5, 5)
    End Sub

    ''' <summary>
    ''' Same painting as lblHeader, with the literal caption "Body".
    ''' </summary>
    Private Sub lblBody_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblBody.Paint
        Dim theGraphics As Graphics
        Dim theRectangle As Rectangle
        Dim theBrush As Drawing2D.LinearGradientBrush
        Dim theFont As System.Drawing.Font
        Dim theSolidBrush As System.Drawing.Brush

        theGraphics = e.Graphics
        theRectangle = New Rectangle(0, 0, lblBody.Width, lblBody.Height)
        theFont = New Font(lblBody.Font, FontStyle.Bold)
        theSolidBrush = New SolidBrush(Color.Black)

        theBrush = New Drawing2D.LinearGradientBrush(theRectangle, Color.White, SkinControlColor, Drawing2D.LinearGradientMode.Vertical)
        theGraphics.FillRectangle(theBrush, theRectangle)

        Call ControlPaint.DrawBorder3D(theGraphics, theRectangle, Windows.Forms.Border3DStyle.Sunken)

        theGraphics.DrawString("Body", theFont, theSolidBrush, 5, 5)
    End Sub

    ''' <summary>
    ''' Busy overlay shown by LoadAlerts and btnOK_Click, painted with a diagonal gradient from
    ''' white to the skin colour.
    ''' </summary>
    Private Sub pnlLoading_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlLoading.Paint
        Dim theGraphics As Graphics
        Dim theRectangle As Rectangle
        Dim theBrush As Drawing2D.LinearGradientBrush
        Dim theFont As System.Drawing.Font
        Dim theSolidBrush As System.Drawing.Brush

        theGraphics = e.Graphics
        theRectangle = New Rectangle(0, 0, pnlLoading.Width, pnlLoading.Height)
        theFont = New Font(pnlLoading.Font, FontStyle.Bold)
        theSolidBrush = New SolidBrush(Color.Black)

        theBrush = New Drawing2D.LinearGradientBrush(theRectangle, Color.White, SkinControlColor, Drawing2D.LinearGradientMode.ForwardDiagonal)
        theGraphics.FillRectangle(theBrush, theRectangle)

        Call ControlPaint.DrawBorder3D(theGraphics, theRectangle, Windows.Forms.Border3DStyle.RaisedOuter)

    End Sub

    ''' <summary>
    ''' Busy overlay shown while btnEmailThisTo_Click sends a test mail; painted like pnlLoading.
    ''' </summary>
    Private Sub pnlLoading2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlLoading2.Paint
        Dim theGraphics As Graphics
        Dim theRectangle As Rectangle
        Dim theBrush As Drawing2D.LinearGradientBrush
        Dim theFont As System.Drawing.Font
        Dim theSolidBrush As System.Drawing.Brush

        theGraphics = e.Graphics
        theRectangle = New Rectangle(0, 0, pnlLoading2.Width, pnlLoading2.Height)
        theFont = New Font(pnlLoading2.Font, FontStyle.Bold)
        theSolidBrush = New SolidBrush(Color.Black)

        theBrush = New Drawing2D.LinearGradientBrush(theRectangle, Color.White, SkinControlColor, Drawing2D.LinearGradientMode.ForwardDiagonal)
        theGraphics.FillRectangle(theBrush, theRectangle)

        Call ControlPaint.DrawBorder3D(theGraphics, theRectangle, Windows.Forms.Border3DStyle.RaisedOuter)

    End Sub

    ''' <summary>
    ''' Background of the e-mail log area, painted like the loading panels.
    ''' </summary>
    Private Sub pnlEmailAlertsLog_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlEmailAlertsLog.Paint
        Dim theGraphics As Graphics
        Dim theRectangle As Rectangle
        Dim theBrush As Drawing2D.LinearGradientBrush
        Dim theFont As System.Drawing.Font
        Dim theSolidBrush As System.Drawing.Brush

        theGraphics = e.Graphics
        theRectangle = New Rectangle(0, 0, pnlEmailAlertsLog.Width, pnlEmailAlertsLog.Height)
        theFont = New Font(pnlEmailAlertsLog.Font, FontStyle.Bold)
        theSolidBrush = New SolidBrush(Color.Black)

        theBrush = New Drawing2D.LinearGradientBrush(theRectangle, Color.White, SkinControlColor, Drawing2D.LinearGradientMode.ForwardDiagonal)
        theGraphics.FillRectangle(theBrush, theRectangle)

        Call ControlPaint.DrawBorder3D(theGraphics, theRectangle, Windows.Forms.Border3DStyle.RaisedOuter)

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Switching the timer off first keeps later ticks from repeating the server calls below.
        Timer1.Enabled = False
        'take a screen snapshop of the backgrounds.  Then set the labels to Transparent
        Me.lblStatus.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Transparent)
        Me.lblStatus2.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Transparent)
        Me.lblShowMe.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Transparent)
        Me.lblEmailAlertsLogMessage.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Transparent)
        ' DoEvents lets the labels repaint as transparent over the gradient panels before the
        ' server calls block the UI thread. LoadAlerts runs before LoadCurrentSchedule; each
        ' catches its own exceptions, so a failure in the first does not stop the second.
        Application.DoEvents()

        'load the alerts
        Call LoadAlerts()

        'load the schedule information
        Call LoadCurrentSchedule()


    End Sub

    ''' <summary>
    ''' Fetches the alert detail table and the e-mail settings in two calls on one proxy. A valid
    ''' table fills the user list through AlertEmailBuilder.GetUniqueListOfUsers and is kept for
    ''' previews. The settings fill the SMTP fields, and the three HTML templates come back through
    ''' the Err_Number, Err_Msg and Err_Desc arguments. An exception in the first call skips the
    ''' second and leaves the settings fields as they were.
    ''' </summary>
    Private Sub LoadAlerts()
        'load the Alerts
        Dim ds As DataSet = Nothing
        Dim ws As LanreVexWebServices = Nothing
        Dim ABuilder As AlertEmailBuilder = Nothing
        Dim Configuration As LanreVex.AlertEmailConfiguration

        Dim TheUsers As ArrayList
        Dim UserName As String = ""
        Dim Err_Number As String = ""
        Dim Err_Msg As String = ""
        Dim Err_Desc As String = ""
        Dim Status As String = ""

        Try
            ' The overlay is shown and pumped with DoEvents before the blocking call; otherwise it
            ' would not paint until the call returned.
            pnlLoading.Visible = True
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ws = New LanreVex.LanreVexWebServices
            ws.Url = m_WebServiceURL
            ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds
            ds = ws.GetAlertUserDetailForEmailSummary("*", NorteVo.Globals.GenCert("GetAlertUserDetailForEmailSummary"))
            ' Only a result holding exactly one table named ALERTUSERDETAILFOREMAILSUMMARY is
            ' accepted; anything else leaves m_AlertsTable Nothing and leads to the no-alerts note
            ' at the end.
            If (Not ds Is Nothing) AndAlso ds.Tables.Count = 1 AndAlso ds.Tables(0).TableName = "ALERTUSERDETAILFOREMAILSUMMARY" Then
                m_AlertsTable = ds.Tables(0)
                If Not m_AlertsTable Is Nothing Then
                    ABuilder = New AlertEmailBuilder(m_AlertsTable)
                    TheUsers = ABuilder.GetUniqueListOfUsers
                    If Not TheUsers Is Nothing Then
                        ' Items are appended to whatever the list already holds; LoadAlerts is
                        ' called only from the one-shot timer tick.
                        For Each UserName In TheUsers
                            cboUsers.Properties.Items.Add(UserName)
                        Next UserName
                        ' Preselects administrator by text, whether or not that name is among the
                        ' listed users.
                        cboUsers.Text = "administrator"
                    End If
                End If
            End If
            ' This call fills Err_Number, Err_Msg and Err_Desc, which carry the header, body and
            ' footer HTML rather than error details; btnOK_Click sends the templates back in the
            ' same positions.
            Configuration = ws.zentavioGetBlueSkyEmailAlertConfigData(Err_Number, Err_Msg, Err_Desc, Status, NorteVo.Globals.GenCert("zentavioGetBlueSkyEmailAlertConfigData"))
            If Status Is Nothing Then Status = ""
            ' A non-blank Status is shown as an error, but a returned configuration is still
            ' applied below.
            If Status.Trim <> "" Then
                Call NorteVo.Globals.bsMessageBox(Status, , , "Error")
            End If
            If Not Configuration Is Nothing Then
                ' The templates are defaulted to "" because CleanHTMLEndOfLines calls Replace on
                ' its argument and would throw on Nothing.
                If Err_Number Is Nothing Then Err_Number = ""
                If Err_Msg Is Nothing Then Err_Msg = ""
                If Err_Desc Is Nothing Then Err_Desc = ""
                Me.txtSMTPServer.Text = Configuration.SMTPServer
                Me.txtUserName.Text = Configuration.UserName
                Me.txtPassword.Text = Configuration.Password
                Me.txtPort.Text = Configuration.Port
                Me.txtSender.Text = Configuration.SendFrom
                Me.txtDisplayAs.Text = Configuration.DisplayAs
                Me.txtSubject.Text = Configuration.SubjectLine
                Me.txtHeaderHTML.Text = Me.CleanHTMLEndOfLines(Err_Number)
                Me.txtBodyHTML.Text = Me.CleanHTMLEndOfLines(Err_Msg)
                Me.txtFooterHTML.Text = Me.CleanHTMLEndOfLines(Err_Desc)
            End If
        Catch ex As Exception
            ' The cursor is reset and the overlay hidden before the message box appears, so the
            ' box is not shown over a busy form; Finally repeats the reset for the success path.
            Me.Cursor = Cursors.Default
            Me.pnlLoading.Visible = False
            Application.DoEvents()
            Call NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
            Me.Cursor = Cursors.Default
            Me.pnlLoading.Visible = False
            Application.DoEvents()
            If Not ws Is Nothing Then
                ws.Dispose()
                ws = Nothing
            End If
        End Try
        ' Checked after the Try, so the note also follows a failed call, appearing after the error
        ' box from the catch; a missing table and an empty one give the same note.
        If m_AlertsTable Is Nothing Then
            Call NorteVo.Globals.bsMessageBox("Note: There are currently no Alerts that have been generated in the system. Until an Alert is generated, you won't be able to view any Alert samples", , NorteVo.bsMsgBox.MsgBoxStyle.bsInformation, "Information")
        ElseIf m_AlertsTable.Rows.Count = 0 Then
            Call NorteVo.Globals.bsMessageBox("Note: There are currently no Alerts that have been generated in the system. Until an Alert is generated, you won't be able to view any Alert samples", , NorteVo.bsMsgBox.MsgBoxStyle.bsInformation, "Information")
        End If

    End Sub

    ''' <summary>
    ''' Collapses each CR LF pair to LF, then expands every LF to CR LF, so mixed endings end up
    ''' uniform: "a" CR LF "b" LF "c" becomes "a" CR LF "b" CR LF "c". A lone CR is left as it is.
    ''' Collapsing first stops existing pairs from turning into CR CR LF.
    ''' </summary>
    Private Function CleanHTMLEndOfLines(ByVal html As String) As String
        'normalizes all line endings to Chr(13) & Chr(10)
        Dim NewLine As String = ""
        Dim CRLFs As String = ""
        Dim CarriageReturn As String = Chr(13).ToString
        Dim LineFeed As String = Chr(10).ToString

        CRLFs = CarriageReturn & LineFeed
        NewLine = LineFeed

        html = html.Replace(CRLFs, NewLine)
        html = html.Replace(NewLine, CRLFs)

        Return html
    End Function

    ''' <summary>
    ''' Choosing another user rebuilds the preview for that user.
    ''' </summary>
    Private Sub cboUsers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboUsers.SelectedIndexChanged
        Call BuildAlertForSelectedUser()
    End Sub

    Private Sub XtraTabControl1_SelectedPageChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles XtraTabControl1.SelectedPageChanged
        ' Only a switch to the page at index 1 rebuilds the preview, using the current user and
        ' template text.
        If Me.XtraTabControl1.SelectedTabPageIndex = 1 Then
            Call Me.BuildAlertForSelectedUser()
        End If
    End Sub

    ''' <summary>
    ''' Merges the alert rows for the user named in cboUsers with the three template boxes via
    ''' AlertEmailBuilder.BuildHTMLEmail. It saves the result as MassHTML.htm in ThePath and points
    ''' Browser at that file. btnViewHTMLSource_Click and btnEmailThisTo_Click read this saved file,
    ''' so they show and send the last preview built, not the current template text.
    ''' </summary>
    Private Sub BuildAlertForSelectedUser()
        Dim ABuilder As AlertEmailBuilder = Nothing
        Dim html As String = ""

        ' A blank user stops here with a prompt; the combo text is used as given, so a typed name
        ' that is not in the list is passed on unchanged.
        If Me.cboUsers.Text = "" Then
            Call NorteVo.Globals.bsMessageBox("Please enter or select a user", , NorteVo.bsMsgBox.MsgBoxStyle.bsInformation, "Validation")
            Exit Sub
        End If

        ' With no alert table nothing is built, and the browser keeps its previous page.
        If Not Me.m_AlertsTable Is Nothing Then
            ABuilder = New AlertEmailBuilder(Me.m_AlertsTable)
            html = ABuilder.BuildHTMLEmail(Me.cboUsers.Text, Me.txtHeaderHTML.Text, Me.txtBodyHTML.Text, Me.txtFooterHTML.Text)
            Call DumpToTextFile(ThePath & "MassHTML.htm", html)
            Browser.Url = New System.Uri("file:///" & ThePath.Replace("\", "/") & "MassHTML.htm", System.UriKind.Absolute)
            ' The file is overwritten at the same URL on every build, so Refresh is what makes the
            ' browser show the new content.
            Browser.Refresh()
            Application.DoEvents()
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the SMTP settings and the three HTML templates in one call; as in LoadAlerts, the
    ''' templates travel in the Err_Number, Err_Msg and Err_Desc positions. Only an exception keeps
    ''' the form open: a returned status beginning "[ERROR]" is shown, and the form then closes.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim emailalertconfiguration As NorteVo.LanreVex.AlertEmailConfiguration
        Dim ShowStatus As Boolean = True
        Dim Err_Number As String = ""
        Dim Err_Msg As String = ""
        Dim Err_Desc As String = ""
        Dim Status As String = ""
        Dim ShowError As Boolean = False
        Dim ws As NorteVo.LanreVex.LanreVexWebServices

        Try
            lblStatus.Text = "Saving..."
            pnlLoading.Visible = True
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            ws = New NorteVo.LanreVex.LanreVexWebServices
            ws.Url = m_WebServiceURL
            ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds
            emailalertconfiguration = New NorteVo.LanreVex.AlertEmailConfiguration
            emailalertconfiguration.SMTPServer = Me.txtSMTPServer.Text
            emailalertconfiguration.UserName = Me.txtUserName.Text
            emailalertconfiguration.Password = Me.txtPassword.Text
            emailalertconfiguration.Port = Me.txtPort.Text
            emailalertconfiguration.SendFrom = Me.txtSender.Text
            emailalertconfiguration.DisplayAs = Me.txtDisplayAs.Text
            emailalertconfiguration.SubjectLine = Me.txtSubject.Text
            Err_Number = Me.txtHeaderHTML.Text
            Err_Msg = Me.txtBodyHTML.Text
            Err_Desc = Me.txtFooterHTML.Text
            Status = ws.zentavioSaveBlueSkyEmailAlertConfigData(emailalertconfiguration, Err_Number, Err_Msg, Err_Desc, NorteVo.Globals.GenCert("zentavioSaveBlueSkyEmailAlertConfigData"))
            If Status.StartsWith("[ERROR]") Then
                Call NorteVo.Globals.bsMessageBox(Status, , , "Error")
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ShowError = True
            Call NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
            Me.Cursor = Cursors.Default
            Me.pnlLoading.Visible = False
            Application.DoEvents()
        End Try

        If ShowError = False Then
            Call Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Shows the saved preview file in a ViewText dialog in 10-point Courier New, with SizeWindow
    ''' given 0.7. Without the file the dialog opens with empty text, because the existence check
    ''' keeps ReadFromTextFile from returning "No output found".
    ''' </summary>
    Private Sub btnViewHTMLSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewHTMLSource.Click
        'View the generated alerts HTML
        Dim HTML As String = ""
        Dim vt As ViewText

        'First, read the alert html
        If File.Exists(ThePath & "MassHTML.htm") Then
            ' Passing Nothing selects the ISO-8859-1 default in ReadFromTextFile.
            HTML = ReadFromTextFile(ThePath & "MassHTML.htm", Nothing)
        End If
        vt = New ViewText(HTML)
        vt.SetFont("Courier New", 10)
        vt.SizeWindow(0.7D)
        vt.ShowDialog()
        vt = Nothing

    End Sub

    ''' <summary>
    ''' Asks for an address, then has the server send the saved preview file as the mail body. It
    ''' uses the settings currently typed in the form, not the saved ones. The address entered is
    ''' remembered in m_LastEmailToTest even when it is blank.
    ''' </summary>
    Private Sub btnEmailThisTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmailThisTo.Click
        Dim AlertEmailConfiguration As LanreVex.AlertEmailConfiguration
        Dim ResultLabel As String = ""
        Dim HTML As String = ""
        Dim Status As String = ""
        Dim Subject As String = ""
        Dim ws As LanreVexWebServices = Nothing

        Try
            Dim gnf As New GetNameForm
            gnf.Setup("Email address:", "Email")
            gnf.Value = Me.m_LastEmailToTest
            gnf.ShowDialog()
            ' When the dialog's Status is False nothing is sent; the Else branch below resets the
            ' overlay and shows its message.
            If gnf.Status = True Then
                ResultLabel = gnf.Value
                m_LastEmailToTest = gnf.Value
                If ResultLabel Is Nothing Then ResultLabel = ""
                If ResultLabel.Trim = "" Then
                    Call NorteVo.Globals.bsMessageBox("No email address was entered", , , "Error")
                    ' Exit Sub inside the Try still runs Finally, which resets the cursor and
                    ' overlay and disposes a proxy if one was created.
                    Exit Sub
                Else
                    lblStatus2.Text = "Sending Email..."
                    pnlLoading2.Visible = True
                    Me.Cursor = Cursors.WaitCursor
                    Application.DoEvents()
                    ws = New LanreVex.LanreVexWebServices
                    ws.Url = m_WebServiceURL
                    ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds
                    AlertEmailConfiguration = New LanreVex.AlertEmailConfiguration
                    AlertEmailConfiguration.SMTPServer = Me.txtSMTPServer.Text
                    AlertEmailConfiguration.UserName = Me.txtUserName.Text
                    AlertEmailConfiguration.Password = Me.txtPassword.Text
                    AlertEmailConfiguration.Port = Me.txtPort.Text
                    AlertEmailConfiguration.SendFrom = Me.txtSender.Text
                    AlertEmailConfiguration.DisplayAs = Me.txtDisplayAs.Text
                    AlertEmailConfiguration.SubjectLine = Me.txtSubject.Text
                    'First, read the alert html
                    If File.Exists(ThePath & "MassHTML.htm") Then
                        ' Without MassHTML.htm, HTML stays "" and the mail goes out with an empty
                        ' body.
                        HTML = ReadFromTextFile(ThePath & "MassHTML.htm", Nothing)
                    End If
                    'Now take the subject and replace the date with the current date. 
                    Subject = Me.txtSubject.Text.Replace("<CRP>SYSTEMDATE</CRP>", Now.ToShortDateString)
                    ' Subject is the subject text with each <CRP>SYSTEMDATE</CRP> token replaced
                    ' by today's short date in the current culture, while
                    ' AlertEmailConfiguration.SubjectLine still carries the raw token.
                    Status = ws.zentavioSendAlertEmail(AlertEmailConfiguration, ResultLabel, Subject, HTML, NorteVo.Globals.GenCert("zentavioSendAlertEmail"))
                    If Status Is Nothing Then Status = ""
                    ' Any status containing ERROR in any letter case counts as failure; InStr
                    ' returns 0 when the text is absent, and 0 converts to False.
                    If InStr(Status.ToUpper, "ERROR") Then
                        Me.Cursor = Cursors.Default
                        pnlLoading2.Visible = False
                        Application.DoEvents()
                        Call NorteVo.Globals.bsMessageBox(Status, , , "Error")
                        Exit Sub
                    End If
                End If
            Else
                Me.Cursor = Cursors.Default
                pnlLoading2.Visible = False
                Application.DoEvents()
                Call NorteVo.Globals.bsMessageBox("Unable to connect to the BlueSky Integration Studio Server", , , "Error")
                Exit Sub
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            pnlLoading2.Visible = False
            Application.DoEvents()
            Call NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
            Me.Cursor = Cursors.Default
            pnlLoading2.Visible = False
            Application.DoEvents()
            If Not ws Is Nothing Then
                ws.Dispose()
                ws = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Reads the server program folder, the last e-mail log and the stored AlertEmailBlaster
    ''' schedule, each in its own Try so a failure in one leaves the others to run. Failures finding
    ''' the folder or reading the log are swallowed silently, while a schedule failure is shown in a
    ''' message box. The schedule is copied into a CRScheduler.CRServerObjects object and handed to
    ''' SchedulerInterface1.LoadSchedule.
    ''' </summary>
    Private Sub LoadCurrentSchedule()
        Dim CRScheduler As NorteVo.LanreVex.SchedulerObject
        Dim SchedulerObject As CRScheduler.CRServerObjects.CRSchedulerObject = Nothing
        Dim ShowStatus As Boolean = True
        Dim Status As String = ""
        Dim Bin As String = ""
        Dim SchedulerPath As String
        Dim ws As NorteVo.LanreVex.LanreVexWebServices = Nothing
        Dim ErrMsg As String = ""

        CRScheduler = Nothing
        Status = ""
        Bin = ""

        Try
            Me.Cursor = Cursors.WaitCursor
            ws = New NorteVo.LanreVex.LanreVexWebServices
            ws.Url = m_WebServiceURL
            ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

            'first get the bin
            Try
                Bin = ""
                ' Bin ends up either "" or a path ending in a backslash; when the lookup fails or
                ' returns nothing, the log and program names below become bare relative names.
                Bin = ws.zentavioGetZENTAVIOServerPath(NorteVo.Globals.GenCert("zentavioGetZENTAVIOServerPath"))
                If Bin Is Nothing Then Bin = ""
                If Bin.Length > 0 Then
                    If Bin.Chars(Bin.Length - 1) <> "\" Then
                        Bin = Bin & "\"
                    End If
                End If
            Catch ex As Exception
            End Try


            'get the last email log
            Try
                ' The log is read on the server through the service; a result starting with ERROR
                ' in any letter case is treated as no log, and the box is cleared.
                Status = ws.zentavioReadTextFile(Bin & "SelsaLia.log", NorteVo.Globals.GenCert("zentavioReadTextFile"))
                If Status Is Nothing Then Status = ""
                If Status.ToUpper.StartsWith("ERROR") = True Then Status = ""
                Me.txtLastEmailLog.Text = Status
            Catch ex As Exception
            End Try

            'now load up the schedule
            Try
                SchedulerPath = ws.zentavioGetScheduledOlapWorkingPath(NorteVo.Globals.GenCert("zentavioGetScheduledOlapWorkingPath"))
                ' An empty or Nothing path makes this line throw; the catch below reports the
                ' error and no schedule is loaded.
                If SchedulerPath.Chars(SchedulerPath.Length - 1) <> "\" Then
                    SchedulerPath = SchedulerPath & "\"
                End If
                SchedulerPath = SchedulerPath & "CRScheduler.xml"
                ' Job name, type and owner match those written by SaveCurrentSchedule and removed
                ' by ClearCurrentSchedule; a different triple would address a different job.
                CRScheduler = ws.zentavioGetSchedule("AlertEmailBlaster", "JOB", "administrator", SchedulerPath, ErrMsg, NorteVo.Globals.GenCert("zentavioGetSchedule"))
                If ErrMsg Is Nothing Then ErrMsg = ""
                ' The error is shown, but any schedule that came back is still loaded below.
                If ErrMsg.Trim <> "" Then
                    Call NorteVo.Globals.bsMessageBox(ErrMsg, , , "Error")
                End If

                SchedulerObject = Nothing
                If Not CRScheduler Is Nothing Then
                    If Not CRScheduler.SchedulerObj Is Nothing Then
                        ' The proxy type and the NorteVo type are distinct, so the schedule is
                        ' copied field by field. A new schedule field needs a line here and in
                        ' SaveCurrentSchedule.
                        SchedulerObject = New CRScheduler.CRServerObjects.CRSchedulerObject
                        SchedulerObject.JobName = CRScheduler.JobName
                        SchedulerObject.SchedulerPath = SchedulerPath
                        SchedulerObject.SchedulerObj = New CRScheduler.CRServerObjects.CRScheduler
                        SchedulerObject.SchedulerObj.JobName = CRScheduler.SchedulerObj.JobName
                        SchedulerObject.SchedulerObj.JobPath = CRScheduler.SchedulerObj.JobPath
                        SchedulerObject.SchedulerObj.JobParameters = CRScheduler.SchedulerObj.JobParameters
                        SchedulerObject.SchedulerObj.JobType = CRScheduler.SchedulerObj.JobType
                        SchedulerObject.SchedulerObj.ScheduledBy = CRScheduler.SchedulerObj.ScheduledBy
                        SchedulerObject.SchedulerObj.ScheduleId = CRScheduler.SchedulerObj.ScheduleId
                        SchedulerObject.SchedulerObj.cboOnDate = CRScheduler.SchedulerObj.cboOnDate
                        SchedulerObject.SchedulerObj.LastRan = CRScheduler.SchedulerObj.LastRan
                        SchedulerObject.SchedulerObj.lstDays = CRScheduler.SchedulerObj.lstDays
                        SchedulerObject.SchedulerObj.NextRun = CRScheduler.SchedulerObj.NextRun
                        SchedulerObject.SchedulerObj.rdoBetween = CRScheduler.SchedulerObj.rdoBetween
                        SchedulerObject.SchedulerObj.rdoEvery = CRScheduler.SchedulerObj.rdoEvery
                        SchedulerObject.SchedulerObj.rdoExpireOn = CRScheduler.SchedulerObj.rdoExpireOn
                        SchedulerObject.SchedulerObj.rdoExpireOnDate = CRScheduler.SchedulerObj.rdoExpireOnDate
                        SchedulerObject.SchedulerObj.rdoExpireOnTime = CRScheduler.SchedulerObj.rdoExpireOnTime
                        SchedulerObject.SchedulerObj.rdoFrequency = CRScheduler.SchedulerObj.rdoFrequency
                        SchedulerObject.SchedulerObj.rdoHoldFlag = CRScheduler.SchedulerObj.rdoHoldFlag
                        SchedulerObject.SchedulerObj.rdoLastDayOfEachMonth = CRScheduler.SchedulerObj.rdoLastDayOfEachMonth
                        SchedulerObject.SchedulerObj.rdoOn = CRScheduler.SchedulerObj.rdoOn
                        SchedulerObject.SchedulerObj.rdoPublishToZENTAVIO = CRScheduler.SchedulerObj.rdoPublishToZENTAVIO
                        SchedulerObject.SchedulerObj.txtBetweenFrom = CRScheduler.SchedulerObj.txtBetweenFrom
                        SchedulerObject.SchedulerObj.txtBetweenTo = CRScheduler.SchedulerObj.txtBetweenTo
                        SchedulerObject.SchedulerObj.txtMinutes = CRScheduler.SchedulerObj.txtMinutes
                        SchedulerObject.SchedulerObj.txtRunAt = CRScheduler.SchedulerObj.txtRunAt
                        ' The service type holds IsAlert as text ("True" when saved by
                        ' SaveCurrentSchedule), so CBool turns it back into a Boolean; text that
                        ' is not a Boolean form throws and is reported by the catch.
                        SchedulerObject.SchedulerObj.IsAlert = CBool(CRScheduler.SchedulerObj.IsAlert)
                        ' LoadSchedule runs only when both the schedule and its inner object came
                        ' back; otherwise the scheduler controls keep their current values.
                        SchedulerInterface1.LoadSchedule(SchedulerObject.SchedulerObj)
                    End If
                End If
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                Call NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
            End Try
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Call NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
            Me.Cursor = Cursors.Default
            If Not ws Is Nothing Then
                ws.Dispose()
                ws = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Takes the timing fields from SchedulerInterface1.BuildSchedulerObject and fixes the job
    ''' identity: AlertEmailBlaster, JOB, administrator, ScheduleId 1, and a JobPath pointing at
    ''' SelsaLia.exe in the server program folder. It then saves the job through the service. Only
    ''' the exact status "OK" counts as success; any other text is shown as an error.
    ''' </summary>
    Private Sub SaveCurrentSchedule()
        Dim CRScheduler As NorteVo.LanreVex.SchedulerObject
        Dim SchedulerObject As CRScheduler.CRServerObjects.CRSchedulerObject = Nothing
        Dim ShowStatus As Boolean = True
        Dim Status As String = ""
        Dim Bin As String = ""
        Dim SchedulerPath As String
        Dim ws As NorteVo.LanreVex.LanreVexWebServices = Nothing

        CRScheduler = Nothing
        Status = ""
        Bin = ""

        Try
            Me.Cursor = Cursors.WaitCursor
            ws = New NorteVo.LanreVex.LanreVexWebServices
            ws.Url = m_WebServiceURL
            ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds
            ' Only the SchedulerObj of this wrapper is used below, as the source of the timing
            ' fields.
            SchedulerObject = New CRScheduler.CRServerObjects.CRSchedulerObject
            SchedulerObject.SchedulerObj = SchedulerInterface1.BuildSchedulerObject

            'save the schedule
            SchedulerPath = ws.zentavioGetScheduledOlapWorkingPath(NorteVo.Globals.GenCert("zentavioGetScheduledOlapWorkingPath"))
            ' The working path is fetched before the program folder: a failure here aborts the
            ' save through the outer catch, while a folder failure only leaves Bin empty.
            If SchedulerPath.Chars(SchedulerPath.Length - 1) <> "\" Then
                SchedulerPath = SchedulerPath & "\"
            End If
            SchedulerPath = SchedulerPath & "CRScheduler.xml"

            'first get the bin
            Try
                Bin = ""
                Bin = ws.zentavioGetZENTAVIOServerPath(NorteVo.Globals.GenCert("zentavioGetZENTAVIOServerPath"))
                If Bin Is Nothing Then Bin = ""
                If Bin.Length > 0 Then
                    If Bin.Chars(Bin.Length - 1) <> "\" Then
                        Bin = Bin & "\"
                    End If
                End If
            Catch ex As Exception
            End Try

            CRScheduler = Nothing
            CRScheduler = New NorteVo.LanreVex.SchedulerObject
            CRScheduler.JobName = "AlertEmailBlaster"
            CRScheduler.SchedulerPath = SchedulerPath
            CRScheduler.SchedulerObj = New NorteVo.LanreVex.Schedule()

            CRScheduler.SchedulerObj.JobName = "AlertEmailBlaster"
            ' With Bin empty after a failed lookup, JobPath becomes the bare name SelsaLia.exe.
            CRScheduler.SchedulerObj.JobPath = Bin & "SelsaLia.exe"
            CRScheduler.SchedulerObj.JobParameters = ""
            CRScheduler.SchedulerObj.JobType = "JOB"
            CRScheduler.SchedulerObj.ScheduledBy = "administrator"
            CRScheduler.SchedulerObj.ScheduleId = 1
            CRScheduler.SchedulerObj.cboOnDate = SchedulerObject.SchedulerObj.cboOnDate
            CRScheduler.SchedulerObj.LastRan = SchedulerObject.SchedulerObj.LastRan
            CRScheduler.SchedulerObj.lstDays = SchedulerObject.SchedulerObj.lstDays
            CRScheduler.SchedulerObj.NextRun = SchedulerObject.SchedulerObj.NextRun
            CRScheduler.SchedulerObj.rdoBetween = SchedulerObject.SchedulerObj.rdoBetween
            CRScheduler.SchedulerObj.rdoEvery = SchedulerObject.SchedulerObj.rdoEvery
            CRScheduler.SchedulerObj.rdoExpireOn = SchedulerObject.SchedulerObj.rdoExpireOn
            CRScheduler.SchedulerObj.rdoExpireOnDate = SchedulerObject.SchedulerObj.rdoExpireOnDate
            CRScheduler.SchedulerObj.rdoExpireOnTime = SchedulerObject.SchedulerObj.rdoExpireOnTime
            CRScheduler.SchedulerObj.rdoFrequency = SchedulerObject.SchedulerObj.rdoFrequency
            CRScheduler.SchedulerObj.rdoHoldFlag = SchedulerObject.SchedulerObj.rdoHoldFlag
            CRScheduler.SchedulerObj.rdoLastDayOfEachMonth = SchedulerObject.SchedulerObj.rdoLastDayOfEachMonth
            CRScheduler.SchedulerObj.rdoOn = SchedulerObject.SchedulerObj.rdoOn
            CRScheduler.SchedulerObj.rdoPublishToZENTAVIO = SchedulerObject.SchedulerObj.rdoPublishToZENTAVIO
            CRScheduler.SchedulerObj.txtBetweenFrom = SchedulerObject.SchedulerObj.txtBetweenFrom
            CRScheduler.SchedulerObj.txtBetweenTo = SchedulerObject.SchedulerObj.txtBetweenTo
            CRScheduler.SchedulerObj.txtMinutes = SchedulerObject.SchedulerObj.txtMinutes
            CRScheduler.SchedulerObj.txtRunAt = SchedulerObject.SchedulerObj.txtRunAt
            ' The service type holds IsAlert as text, and CStr(True) yields "True", which
            ' LoadCurrentSchedule converts back with CBool.
            CRScheduler.SchedulerObj.IsAlert = CStr(True)

            Status = ""
            Status = ws.zentavioSaveSchedule(CRScheduler, NorteVo.Globals.GenCert("zentavioSaveSchedule"))
            ' Exit Sub after success still runs Finally, so the proxy is disposed on both paths.
            If Status = "OK" Then
                Me.Cursor = Cursors.Default
                Call NorteVo.Globals.bsMessageBox("Schedule saved successfully", , NorteVo.bsMsgBox.MsgBoxStyle.bsInformation, "Information")
                Exit Sub
            Else
                Me.Cursor = Cursors.Default
                Call NorteVo.Globals.bsMessageBox(Status, , , "Error")
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Call NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
            Me.Cursor = Cursors.Default
            If Not ws Is Nothing Then
                ws.Dispose()
                ws = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Removes the AlertEmailBlaster job from CRScheduler.xml under the server's working path and
    ''' reports the outcome; only the exact status "OK" counts as success, and any other text is
    ''' shown as the error.
    ''' </summary>
    Private Sub ClearCurrentSchedule()
        Dim CRScheduler As NorteVo.LanreVex.SchedulerObject
        Dim SchedulerObject As CRScheduler.CRServerObjects.CRSchedulerObject = Nothing
        Dim ShowStatus As Boolean = True
        Dim Status As String = ""
        Dim Bin As String = ""
        Dim SchedulerPath As String
        Dim ws As NorteVo.LanreVex.LanreVexWebServices = Nothing

        CRScheduler = Nothing
        Status = ""
        Bin = ""

        Try
            Me.Cursor = Cursors.WaitCursor
            ws = New NorteVo.LanreVex.LanreVexWebServices
            ws.Url = m_WebServiceURL
            ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

            'get the path
            SchedulerPath = ws.zentavioGetScheduledOlapWorkingPath(NorteVo.Globals.GenCert("zentavioGetScheduledOlapWorkingPath"))
            If SchedulerPath.Chars(SchedulerPath.Length - 1) <> "\" Then
                SchedulerPath = SchedulerPath & "\"
            End If
            SchedulerPath = SchedulerPath & "CRScheduler.xml"

            Status = ""
            Status = ws.zentavioClearSchedule("AlertEmailBlaster", "JOB", "administrator", SchedulerPath, NorteVo.Globals.GenCert("zentavioClearSchedule"))
            If Not Status = "OK" Then
                Me.Cursor = Cursors.Default
                Call NorteVo.Globals.bsMessageBox(Status, , , "Error")
            Else
                Me.Cursor = Cursors.Default
                Call NorteVo.Globals.bsMessageBox("The email router has been removed from the scheduler", , NorteVo.bsMsgBox.MsgBoxStyle.bsInformation, "Information")
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Call NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
            Me.Cursor = Cursors.Default
            If Not ws Is Nothing Then
                ws.Dispose()
                ws = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Asks for confirmation, blanks the scheduler controls, then removes the job on the server.
    ''' Errors from blanking the controls are ignored so the server call still runs, and the
    ''' controls are already blank even if that call then fails.
    ''' </summary>
    Private Sub btnClearSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearSchedule.Click
        Dim Message As String = ""
        Dim RN As String = Chr(13).ToString
        Dim LF As String = Chr(10).ToString

        Message = RN & LF
        ' Only an explicit No stops here; any other return value goes on to clear the schedule.
        If NorteVo.Globals.bsMessageBox("This will remove the Alerts email router from the schedule completely." & Message & Message & "Do you want to unschedule the email router?", NorteVo.bsMsgBox.Buttons.bsYesNo, NorteVo.bsMsgBox.MsgBoxStyle.bsQuestion, "Run") = NorteVo.bsMsgBox.ReturnValues.bsNO Then
            Exit Sub
        End If

        Try
            SchedulerInterface1.ClearSchedulerInterface()
            Application.DoEvents()
        Catch ex As Exception
        End Try

        Call ClearCurrentSchedule()

    End Sub

    Private Sub btnSaveSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveSchedule.Click
        SaveCurrentSchedule()
    End Sub

    ''' <summary>
    ''' After confirmation, starts SelsaLia.exe from the server program folder through
    ''' zentavioRunProgramAndNoWait and returns without waiting for the run to finish. The submitted
    ''' message follows whenever the call returns without an exception.
    ''' </summary>
    Private Sub RunEmailBlasterNow()
        Dim CRScheduler As NorteVo.LanreVex.SchedulerObject
        Dim SchedulerObject As CRScheduler.CRServerObjects.CRSchedulerObject = Nothing
        Dim ShowStatus As Boolean = True
        Dim Status As String = ""
        Dim RN As String = Chr(13).ToString
        Dim LF As String = Chr(10).ToString
        Dim Bin As String = ""
        Dim Message As String = ""
        Dim ws As NorteVo.LanreVex.LanreVexWebServices = Nothing

        CRScheduler = Nothing
        Status = ""
        Bin = ""

        ' Message is a CR LF pair; using it twice puts a blank line between the two sentences of
        ' the prompt.
        Message = RN & LF

        If NorteVo.Globals.bsMessageBox("This will run the automated email router on the BlueSky Server and re-send all of the Alert e-mails" & Message & Message & "Run the email router?", NorteVo.bsMsgBox.Buttons.bsYesNo, NorteVo.bsMsgBox.MsgBoxStyle.bsQuestion, "Run") = NorteVo.bsMsgBox.ReturnValues.bsNO Then
            Exit Sub
        End If

        Try
            Me.Cursor = Cursors.WaitCursor
            ws = New NorteVo.LanreVex.LanreVexWebServices
            ws.Url = m_WebServiceURL
            ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

            'first get the bin
            Try
                Bin = ""
                Bin = ws.zentavioGetZENTAVIOServerPath(NorteVo.Globals.GenCert("zentavioGetZENTAVIOServerPath"))
                If Bin Is Nothing Then Bin = ""
                If Bin.Length > 0 Then
                    If Bin.Chars(Bin.Length - 1) <> "\" Then
                        Bin = Bin & "\"
                    End If
                End If
            Catch ex As Exception
            End Try

            ' Bin & "SelsaLia.exe" is the same program path that SaveCurrentSchedule stores as
            ' JobPath, so a manual run starts the program the schedule would start.
            Call ws.zentavioRunProgramAndNoWait(Bin & "SelsaLia.exe", "", NorteVo.Globals.GenCert("zentavioRunProgramAndNoWait"))
            Call NorteVo.Globals.bsMessageBox("Email Router has been submitted to the BlueSky Server", , NorteVo.bsMsgBox.MsgBoxStyle.bsInformation, "Information")
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Call NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
            Me.Cursor = Cursors.Default
            If Not ws Is Nothing Then
                ws.Dispose()
                ws = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Repeats the folder lookup and log read of LoadCurrentSchedule on its own proxy, so the log
    ''' box can be refreshed without reloading the schedule. Both steps swallow their errors, which
    ''' leaves the box unchanged when the read throws, while a returned log starting with ERROR
    ''' clears it.
    ''' </summary>
    Private Sub LoadLastEmailLog()
        Dim CRScheduler As NorteVo.LanreVex.SchedulerObject
        Dim SchedulerObject As CRScheduler.CRServerObjects.CRSchedulerObject = Nothing
        Dim ShowStatus As Boolean = True
        Dim Status As String = ""
        Dim Bin As String = ""
        Dim ws As NorteVo.LanreVex.LanreVexWebServices = Nothing

        CRScheduler = Nothing
        Status = ""
        Bin = ""

        Try
            Me.Cursor = Cursors.WaitCursor
            ws = New NorteVo.LanreVex.LanreVexWebServices
            ws.Url = m_WebServiceURL
            ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

            'first get the bin
            Try
                Bin = ""
                Bin = ws.zentavioGetZENTAVIOServerPath(NorteVo.Globals.GenCert("zentavioGetZENTAVIOServerPath"))
                If Bin Is Nothing Then Bin = ""
                If Bin.Length > 0 Then
                    If Bin.Chars(Bin.Length - 1) <> "\" Then
                        Bin = Bin & "\"
                    End If
                End If
            Catch ex As Exception
            End Try

            'now read the last email log
            Try
                Status = ws.zentavioReadTextFile(Bin & "SelsaLia.log", NorteVo.Globals.GenCert("zentavioReadTextFile"))
                If Status Is Nothing Then Status = ""
                If Status.ToUpper.StartsWith("ERROR") = True Then Status = ""
                Me.txtLastEmailLog.Text = Status
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Call NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
            Me.Cursor = Cursors.Default
            If Not ws Is Nothing Then
                ws.Dispose()
                ws = Nothing
            End If
        End Try

    End Sub

    Private Sub btnRunNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunNow.Click
        Call RunEmailBlasterNow()
    End Sub

    Private Sub btnRefreshEmailLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshEmailLog.Click
        Call LoadLastEmailLog()
    End Sub
End Class
