<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AlertsConfiguration
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AlertsConfiguration))
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.pnlLoading2 = New System.Windows.Forms.Panel
        Me.lblStatus2 = New System.Windows.Forms.Label
        Me.btnRunNow = New DevExpress.XtraEditors.SimpleButton
        Me.btnClearSchedule = New DevExpress.XtraEditors.SimpleButton
        Me.SchedulerInterface1 = New NorteVo.BlueSkyScheduler.SchedulerInterface
        Me.btnSaveSchedule = New DevExpress.XtraEditors.SimpleButton
        Me.ToolPanel = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtSubject = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtDisplayAs = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtSender = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtPort = New System.Windows.Forms.TextBox
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.txtSMTPServer = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl
        Me.tpAlertEmailHTML = New DevExpress.XtraTab.XtraTabPage
        Me.PanelMiddle = New System.Windows.Forms.Panel
        Me.txtBodyHTML = New System.Windows.Forms.TextBox
        Me.lblBody = New System.Windows.Forms.Label
        Me.Splitter3 = New System.Windows.Forms.Splitter
        Me.PanelBottom = New System.Windows.Forms.Panel
        Me.txtFooterHTML = New System.Windows.Forms.TextBox
        Me.lblFooter = New System.Windows.Forms.Label
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.PanelTop = New System.Windows.Forms.Panel
        Me.pnlLoading = New System.Windows.Forms.Panel
        Me.lblStatus = New System.Windows.Forms.Label
        Me.txtHeaderHTML = New System.Windows.Forms.TextBox
        Me.lblHeader = New System.Windows.Forms.Label
        Me.tpViewAlertEmails = New DevExpress.XtraTab.XtraTabPage
        Me.Browser = New System.Windows.Forms.WebBrowser
        Me.PanelSampleTop = New System.Windows.Forms.Panel
        Me.btnEmailThisTo = New DevExpress.XtraEditors.SimpleButton
        Me.btnViewHTMLSource = New DevExpress.XtraEditors.SimpleButton
        Me.cboUsers = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblShowMe = New System.Windows.Forms.Label
        Me.tpScheduleEmailAlerts = New DevExpress.XtraTab.XtraTabPage
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblSchedulerHeader = New System.Windows.Forms.Label
        Me.tpEmailAlertsLog = New DevExpress.XtraTab.XtraTabPage
        Me.txtLastEmailLog = New DevExpress.XtraEditors.MemoEdit
        Me.pnlEmailAlertsLog = New System.Windows.Forms.Panel
        Me.btnRefreshEmailLog = New DevExpress.XtraEditors.SimpleButton
        Me.lblEmailAlertsLogMessage = New System.Windows.Forms.Label
        Me.llUnhidePassword = New System.Windows.Forms.LinkLabel
        Me.pnlLoading2.SuspendLayout()
        Me.ToolPanel.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.tpAlertEmailHTML.SuspendLayout()
        Me.PanelMiddle.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        Me.pnlLoading.SuspendLayout()
        Me.tpViewAlertEmails.SuspendLayout()
        Me.PanelSampleTop.SuspendLayout()
        CType(Me.cboUsers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpScheduleEmailAlerts.SuspendLayout()
        Me.tpEmailAlertsLog.SuspendLayout()
        CType(Me.txtLastEmailLog.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlEmailAlertsLog.SuspendLayout()
        Me.SuspendLayout()
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(286, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(10, 662)
        Me.Splitter1.TabIndex = 5
        Me.Splitter1.TabStop = False
        '
        'pnlLoading2
        '
        Me.pnlLoading2.Controls.Add(Me.lblStatus2)
        Me.pnlLoading2.Location = New System.Drawing.Point(110, 219)
        Me.pnlLoading2.Name = "pnlLoading2"
        Me.pnlLoading2.Size = New System.Drawing.Size(364, 48)
        Me.pnlLoading2.TabIndex = 3
        Me.pnlLoading2.Visible = False
        '
        'lblStatus2
        '
        Me.lblStatus2.AutoSize = True
        Me.lblStatus2.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus2.Location = New System.Drawing.Point(19, 17)
        Me.lblStatus2.Name = "lblStatus2"
        Me.lblStatus2.Size = New System.Drawing.Size(223, 13)
        Me.lblStatus2.TabIndex = 0
        Me.lblStatus2.Text = "Loading alert data... this may take a moment"
        '
        'btnRunNow
        '
        Me.btnRunNow.Location = New System.Drawing.Point(8, 460)
        Me.btnRunNow.Name = "btnRunNow"
        Me.btnRunNow.Size = New System.Drawing.Size(107, 23)
        Me.btnRunNow.TabIndex = 3
        Me.btnRunNow.Text = "Run now"
        Me.btnRunNow.ToolTip = "Force run the Email Alerts automation program now on the BlueSky Server. "
        '
        'btnClearSchedule
        '
        Me.btnClearSchedule.Location = New System.Drawing.Point(412, 67)
        Me.btnClearSchedule.Name = "btnClearSchedule"
        Me.btnClearSchedule.Size = New System.Drawing.Size(75, 23)
        Me.btnClearSchedule.TabIndex = 2
        Me.btnClearSchedule.Text = "Unschedule"
        Me.btnClearSchedule.ToolTip = "Remove the Email Alerts automation program from the schedule completely"
        '
        'SchedulerInterface1
        '
        Me.SchedulerInterface1.JobName = Nothing
        Me.SchedulerInterface1.JobPath = Nothing
        Me.SchedulerInterface1.Location = New System.Drawing.Point(8, 53)
        Me.SchedulerInterface1.Name = "SchedulerInterface1"
        Me.SchedulerInterface1.ScheduledBy = Nothing
        Me.SchedulerInterface1.SchedulerObject = Nothing
        Me.SchedulerInterface1.Size = New System.Drawing.Size(492, 367)
        Me.SchedulerInterface1.TabIndex = 0
        '
        'btnSaveSchedule
        '
        Me.btnSaveSchedule.Location = New System.Drawing.Point(8, 426)
        Me.btnSaveSchedule.Name = "btnSaveSchedule"
        Me.btnSaveSchedule.Size = New System.Drawing.Size(107, 23)
        Me.btnSaveSchedule.TabIndex = 1
        Me.btnSaveSchedule.Text = "Save Schedule"
        Me.btnSaveSchedule.ToolTip = "Save the current schedule information"
        '
        'ToolPanel
        '
        Me.ToolPanel.BackColor = System.Drawing.Color.Silver
        Me.ToolPanel.Controls.Add(Me.llUnhidePassword)
        Me.ToolPanel.Controls.Add(Me.Panel2)
        Me.ToolPanel.Controls.Add(Me.Panel1)
        Me.ToolPanel.Controls.Add(Me.Label9)
        Me.ToolPanel.Controls.Add(Me.Label5)
        Me.ToolPanel.Controls.Add(Me.txtSubject)
        Me.ToolPanel.Controls.Add(Me.Label8)
        Me.ToolPanel.Controls.Add(Me.txtDisplayAs)
        Me.ToolPanel.Controls.Add(Me.Label7)
        Me.ToolPanel.Controls.Add(Me.txtSender)
        Me.ToolPanel.Controls.Add(Me.Label6)
        Me.ToolPanel.Controls.Add(Me.txtPort)
        Me.ToolPanel.Controls.Add(Me.txtPassword)
        Me.ToolPanel.Controls.Add(Me.txtUserName)
        Me.ToolPanel.Controls.Add(Me.txtSMTPServer)
        Me.ToolPanel.Controls.Add(Me.Label4)
        Me.ToolPanel.Controls.Add(Me.Label3)
        Me.ToolPanel.Controls.Add(Me.Label2)
        Me.ToolPanel.Controls.Add(Me.Label1)
        Me.ToolPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.ToolPanel.Location = New System.Drawing.Point(0, 0)
        Me.ToolPanel.Name = "ToolPanel"
        Me.ToolPanel.Size = New System.Drawing.Size(286, 662)
        Me.ToolPanel.TabIndex = 4
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 614)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(286, 48)
        Me.Panel2.TabIndex = 29
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnCancel)
        Me.Panel3.Controls.Add(Me.btnOK)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(106, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(180, 48)
        Me.Panel3.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(90, 14)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 28
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(9, 14)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 27
        Me.btnOK.Text = "OK"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Info
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.LabelControl9)
        Me.Panel1.Controls.Add(Me.LabelControl1)
        Me.Panel1.Controls.Add(Me.LabelControl8)
        Me.Panel1.Controls.Add(Me.LabelControl2)
        Me.Panel1.Controls.Add(Me.LabelControl7)
        Me.Panel1.Controls.Add(Me.LabelControl3)
        Me.Panel1.Controls.Add(Me.LabelControl6)
        Me.Panel1.Controls.Add(Me.LabelControl4)
        Me.Panel1.Controls.Add(Me.LabelControl5)
        Me.Panel1.Location = New System.Drawing.Point(13, 361)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(255, 197)
        Me.Panel1.TabIndex = 26
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl9.Appearance.Options.UseBackColor = True
        Me.LabelControl9.Location = New System.Drawing.Point(3, 157)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(193, 13)
        Me.LabelControl9.TabIndex = 26
        Me.LabelControl9.Text = "<CRP>ALTERNATEROWCOLOR</CRP>"
        Me.LabelControl9.ToolTip = "Alternates the row color in the grid. "
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl1.Appearance.Options.UseBackColor = True
        Me.LabelControl1.Location = New System.Drawing.Point(3, 5)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(140, 13)
        Me.LabelControl1.TabIndex = 17
        Me.LabelControl1.Text = "<CRP>SYSTEMDATE</CRP>"
        Me.LabelControl1.ToolTip = "System Date at the time when the email is generated"
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl8.Appearance.Options.UseBackColor = True
        Me.LabelControl8.Location = New System.Drawing.Point(3, 138)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(177, 13)
        Me.LabelControl8.TabIndex = 25
        Me.LabelControl8.Text = "<CRP>ALERTLASTUPDATED</CRP>"
        Me.LabelControl8.ToolTip = "The date the alert data was last refreshed"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl2.Appearance.Options.UseBackColor = True
        Me.LabelControl2.Location = New System.Drawing.Point(3, 24)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(126, 13)
        Me.LabelControl2.TabIndex = 19
        Me.LabelControl2.Text = "<CRP>ALERTURL</CRP>"
        Me.LabelControl2.ToolTip = "The alert's workbook URL"
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl7.Appearance.Options.UseBackColor = True
        Me.LabelControl7.Location = New System.Drawing.Point(3, 119)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(133, 13)
        Me.LabelControl7.TabIndex = 24
        Me.LabelControl7.Text = "<CRP>ALERTICON</CRP>"
        Me.LabelControl7.ToolTip = "The Alert Icon's, will be replaced with 1, 2, 3 or 4 stars respectively"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl3.Appearance.Options.UseBackColor = True
        Me.LabelControl3.Location = New System.Drawing.Point(3, 43)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(161, 13)
        Me.LabelControl3.TabIndex = 20
        Me.LabelControl3.Text = "<CRP>ALERTCATEGORY</CRP>"
        Me.LabelControl3.ToolTip = "The alert's category name"
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl6.Appearance.Options.UseBackColor = True
        Me.LabelControl6.Location = New System.Drawing.Point(3, 100)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(142, 13)
        Me.LabelControl6.TabIndex = 23
        Me.LabelControl6.Text = "<CRP>ALERTCOLOR</CRP>"
        Me.LabelControl6.ToolTip = "The color of the alert icon, will be replaced with Red, Orange, Yellow or Blue"
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl4.Appearance.Options.UseBackColor = True
        Me.LabelControl4.Location = New System.Drawing.Point(3, 62)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(142, 13)
        Me.LabelControl4.TabIndex = 21
        Me.LabelControl4.Text = "<CRP>ALERTCOUNT</CRP>"
        Me.LabelControl4.ToolTip = "The numeric alert count"
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl5.Appearance.Options.UseBackColor = True
        Me.LabelControl5.Location = New System.Drawing.Point(3, 81)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(175, 13)
        Me.LabelControl5.TabIndex = 22
        Me.LabelControl5.Text = "<CRP>ALERTDESCRIPTION</CRP>"
        Me.LabelControl5.ToolTip = "The textual alert description (i.e. Items out of stock)"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(8, 13)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(86, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Configuration:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(9, 343)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(107, 13)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Valid Parameters:"
        '
        'txtSubject
        '
        Me.txtSubject.Location = New System.Drawing.Point(86, 210)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(182, 21)
        Me.txtSubject.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(9, 213)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(69, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Subject Line:"
        '
        'txtDisplayAs
        '
        Me.txtDisplayAs.Location = New System.Drawing.Point(86, 183)
        Me.txtDisplayAs.Name = "txtDisplayAs"
        Me.txtDisplayAs.Size = New System.Drawing.Size(182, 21)
        Me.txtDisplayAs.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(9, 186)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Display As:"
        '
        'txtSender
        '
        Me.txtSender.Location = New System.Drawing.Point(86, 156)
        Me.txtSender.Name = "txtSender"
        Me.txtSender.Size = New System.Drawing.Size(182, 21)
        Me.txtSender.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(9, 159)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Send From:"
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(86, 117)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(182, 21)
        Me.txtPort.TabIndex = 3
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(86, 90)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(182, 21)
        Me.txtPassword.TabIndex = 2
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(86, 63)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(182, 21)
        Me.txtUserName.TabIndex = 1
        '
        'txtSMTPServer
        '
        Me.txtSMTPServer.Location = New System.Drawing.Point(86, 37)
        Me.txtSMTPServer.Name = "txtSMTPServer"
        Me.txtSMTPServer.Size = New System.Drawing.Size(182, 21)
        Me.txtSMTPServer.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(9, 119)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Port:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(9, 94)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Password:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(9, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "User Name:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(9, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "SMTP Server:"
        '
        'Timer1
        '
        Me.Timer1.Interval = 300
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabControl1.Location = New System.Drawing.Point(296, 0)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.tpAlertEmailHTML
        Me.XtraTabControl1.Size = New System.Drawing.Size(856, 662)
        Me.XtraTabControl1.TabIndex = 6
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpAlertEmailHTML, Me.tpViewAlertEmails, Me.tpScheduleEmailAlerts, Me.tpEmailAlertsLog})
        '
        'tpAlertEmailHTML
        '
        Me.tpAlertEmailHTML.Controls.Add(Me.PanelMiddle)
        Me.tpAlertEmailHTML.Controls.Add(Me.Splitter3)
        Me.tpAlertEmailHTML.Controls.Add(Me.PanelBottom)
        Me.tpAlertEmailHTML.Controls.Add(Me.Splitter2)
        Me.tpAlertEmailHTML.Controls.Add(Me.PanelTop)
        Me.tpAlertEmailHTML.Name = "tpAlertEmailHTML"
        Me.tpAlertEmailHTML.Size = New System.Drawing.Size(849, 633)
        Me.tpAlertEmailHTML.Text = "Alert Email HTML"
        '
        'PanelMiddle
        '
        Me.PanelMiddle.Controls.Add(Me.txtBodyHTML)
        Me.PanelMiddle.Controls.Add(Me.lblBody)
        Me.PanelMiddle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMiddle.Location = New System.Drawing.Point(0, 345)
        Me.PanelMiddle.Name = "PanelMiddle"
        Me.PanelMiddle.Size = New System.Drawing.Size(849, 185)
        Me.PanelMiddle.TabIndex = 6
        '
        'txtBodyHTML
        '
        Me.txtBodyHTML.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBodyHTML.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.txtBodyHTML.Location = New System.Drawing.Point(0, 24)
        Me.txtBodyHTML.MaxLength = 10240000
        Me.txtBodyHTML.Multiline = True
        Me.txtBodyHTML.Name = "txtBodyHTML"
        Me.txtBodyHTML.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtBodyHTML.Size = New System.Drawing.Size(849, 161)
        Me.txtBodyHTML.TabIndex = 1
        Me.txtBodyHTML.WordWrap = False
        '
        'lblBody
        '
        Me.lblBody.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblBody.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBody.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblBody.Location = New System.Drawing.Point(0, 0)
        Me.lblBody.Name = "lblBody"
        Me.lblBody.Size = New System.Drawing.Size(849, 24)
        Me.lblBody.TabIndex = 2
        Me.lblBody.Text = "Body"
        Me.lblBody.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter3
        '
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter3.Location = New System.Drawing.Point(0, 530)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(849, 6)
        Me.Splitter3.TabIndex = 5
        Me.Splitter3.TabStop = False
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.txtFooterHTML)
        Me.PanelBottom.Controls.Add(Me.lblFooter)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(0, 536)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(849, 97)
        Me.PanelBottom.TabIndex = 4
        '
        'txtFooterHTML
        '
        Me.txtFooterHTML.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFooterHTML.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.txtFooterHTML.Location = New System.Drawing.Point(0, 24)
        Me.txtFooterHTML.MaxLength = 10240000
        Me.txtFooterHTML.Multiline = True
        Me.txtFooterHTML.Name = "txtFooterHTML"
        Me.txtFooterHTML.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtFooterHTML.Size = New System.Drawing.Size(849, 73)
        Me.txtFooterHTML.TabIndex = 1
        Me.txtFooterHTML.WordWrap = False
        '
        'lblFooter
        '
        Me.lblFooter.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblFooter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFooter.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblFooter.Location = New System.Drawing.Point(0, 0)
        Me.lblFooter.Name = "lblFooter"
        Me.lblFooter.Size = New System.Drawing.Size(849, 24)
        Me.lblFooter.TabIndex = 2
        Me.lblFooter.Text = "Footer"
        Me.lblFooter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Location = New System.Drawing.Point(0, 339)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(849, 6)
        Me.Splitter2.TabIndex = 3
        Me.Splitter2.TabStop = False
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.pnlLoading)
        Me.PanelTop.Controls.Add(Me.txtHeaderHTML)
        Me.PanelTop.Controls.Add(Me.lblHeader)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(849, 339)
        Me.PanelTop.TabIndex = 2
        '
        'pnlLoading
        '
        Me.pnlLoading.Controls.Add(Me.lblStatus)
        Me.pnlLoading.Location = New System.Drawing.Point(164, 131)
        Me.pnlLoading.Name = "pnlLoading"
        Me.pnlLoading.Size = New System.Drawing.Size(364, 48)
        Me.pnlLoading.TabIndex = 2
        Me.pnlLoading.Visible = False
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.ForeColor = System.Drawing.Color.Black
        Me.lblStatus.Location = New System.Drawing.Point(19, 17)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(223, 13)
        Me.lblStatus.TabIndex = 0
        Me.lblStatus.Text = "Loading alert data... this may take a moment"
        '
        'txtHeaderHTML
        '
        Me.txtHeaderHTML.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtHeaderHTML.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHeaderHTML.Location = New System.Drawing.Point(0, 24)
        Me.txtHeaderHTML.MaxLength = 10240000
        Me.txtHeaderHTML.Multiline = True
        Me.txtHeaderHTML.Name = "txtHeaderHTML"
        Me.txtHeaderHTML.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtHeaderHTML.Size = New System.Drawing.Size(849, 315)
        Me.txtHeaderHTML.TabIndex = 0
        Me.txtHeaderHTML.WordWrap = False
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(849, 24)
        Me.lblHeader.TabIndex = 1
        Me.lblHeader.Text = "Header"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpViewAlertEmails
        '
        Me.tpViewAlertEmails.Controls.Add(Me.pnlLoading2)
        Me.tpViewAlertEmails.Controls.Add(Me.Browser)
        Me.tpViewAlertEmails.Controls.Add(Me.PanelSampleTop)
        Me.tpViewAlertEmails.Name = "tpViewAlertEmails"
        Me.tpViewAlertEmails.Size = New System.Drawing.Size(853, 633)
        Me.tpViewAlertEmails.Text = "View Alert Emails"
        '
        'Browser
        '
        Me.Browser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Browser.Location = New System.Drawing.Point(0, 40)
        Me.Browser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.Browser.Name = "Browser"
        Me.Browser.Size = New System.Drawing.Size(853, 593)
        Me.Browser.TabIndex = 2
        '
        'PanelSampleTop
        '
        Me.PanelSampleTop.Controls.Add(Me.btnEmailThisTo)
        Me.PanelSampleTop.Controls.Add(Me.btnViewHTMLSource)
        Me.PanelSampleTop.Controls.Add(Me.cboUsers)
        Me.PanelSampleTop.Controls.Add(Me.lblShowMe)
        Me.PanelSampleTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSampleTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelSampleTop.Name = "PanelSampleTop"
        Me.PanelSampleTop.Size = New System.Drawing.Size(853, 40)
        Me.PanelSampleTop.TabIndex = 3
        '
        'btnEmailThisTo
        '
        Me.btnEmailThisTo.Location = New System.Drawing.Point(12, 9)
        Me.btnEmailThisTo.Name = "btnEmailThisTo"
        Me.btnEmailThisTo.Size = New System.Drawing.Size(92, 23)
        Me.btnEmailThisTo.TabIndex = 4
        Me.btnEmailThisTo.Text = "Email this to..."
        Me.btnEmailThisTo.ToolTip = "Email the current Alert to a specified email address"
        '
        'btnViewHTMLSource
        '
        Me.btnViewHTMLSource.Location = New System.Drawing.Point(110, 9)
        Me.btnViewHTMLSource.Name = "btnViewHTMLSource"
        Me.btnViewHTMLSource.Size = New System.Drawing.Size(149, 23)
        Me.btnViewHTMLSource.TabIndex = 3
        Me.btnViewHTMLSource.Text = "View the generated HTML"
        '
        'cboUsers
        '
        Me.cboUsers.Location = New System.Drawing.Point(476, 12)
        Me.cboUsers.Name = "cboUsers"
        Me.cboUsers.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboUsers.Properties.ImmediatePopup = True
        Me.cboUsers.Properties.Sorted = True
        Me.cboUsers.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboUsers.Size = New System.Drawing.Size(185, 20)
        Me.cboUsers.TabIndex = 2
        '
        'lblShowMe
        '
        Me.lblShowMe.AutoSize = True
        Me.lblShowMe.BackColor = System.Drawing.Color.Transparent
        Me.lblShowMe.ForeColor = System.Drawing.Color.Black
        Me.lblShowMe.Location = New System.Drawing.Point(299, 15)
        Me.lblShowMe.Name = "lblShowMe"
        Me.lblShowMe.Size = New System.Drawing.Size(169, 13)
        Me.lblShowMe.TabIndex = 1
        Me.lblShowMe.Text = "Show me today's Alert e-mail for: "
        '
        'tpScheduleEmailAlerts
        '
        Me.tpScheduleEmailAlerts.Controls.Add(Me.Label10)
        Me.tpScheduleEmailAlerts.Controls.Add(Me.lblSchedulerHeader)
        Me.tpScheduleEmailAlerts.Controls.Add(Me.btnClearSchedule)
        Me.tpScheduleEmailAlerts.Controls.Add(Me.btnRunNow)
        Me.tpScheduleEmailAlerts.Controls.Add(Me.SchedulerInterface1)
        Me.tpScheduleEmailAlerts.Controls.Add(Me.btnSaveSchedule)
        Me.tpScheduleEmailAlerts.Name = "tpScheduleEmailAlerts"
        Me.tpScheduleEmailAlerts.Size = New System.Drawing.Size(853, 633)
        Me.tpScheduleEmailAlerts.Text = "Schedule Email Alerts"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(11, 33)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(397, 13)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "To schedule the Email Alerts program, specify the schedule below and click Save. " & _
            ""
        '
        'lblSchedulerHeader
        '
        Me.lblSchedulerHeader.AutoSize = True
        Me.lblSchedulerHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblSchedulerHeader.ForeColor = System.Drawing.Color.Black
        Me.lblSchedulerHeader.Location = New System.Drawing.Point(11, 15)
        Me.lblSchedulerHeader.Name = "lblSchedulerHeader"
        Me.lblSchedulerHeader.Size = New System.Drawing.Size(448, 13)
        Me.lblSchedulerHeader.TabIndex = 4
        Me.lblSchedulerHeader.Text = "The Email Alerts automation program runs on the BlueSky Server as a background pr" & _
            "ocess.  "
        '
        'tpEmailAlertsLog
        '
        Me.tpEmailAlertsLog.Controls.Add(Me.txtLastEmailLog)
        Me.tpEmailAlertsLog.Controls.Add(Me.pnlEmailAlertsLog)
        Me.tpEmailAlertsLog.Name = "tpEmailAlertsLog"
        Me.tpEmailAlertsLog.Size = New System.Drawing.Size(853, 633)
        Me.tpEmailAlertsLog.Text = "Email Alerts Log"
        '
        'txtLastEmailLog
        '
        Me.txtLastEmailLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLastEmailLog.Location = New System.Drawing.Point(0, 38)
        Me.txtLastEmailLog.Name = "txtLastEmailLog"
        Me.txtLastEmailLog.Properties.AppearanceReadOnly.BackColor = System.Drawing.Color.White
        Me.txtLastEmailLog.Properties.AppearanceReadOnly.BackColor2 = System.Drawing.Color.White
        Me.txtLastEmailLog.Properties.AppearanceReadOnly.ForeColor = System.Drawing.Color.Black
        Me.txtLastEmailLog.Properties.AppearanceReadOnly.Options.UseBackColor = True
        Me.txtLastEmailLog.Properties.AppearanceReadOnly.Options.UseForeColor = True
        Me.txtLastEmailLog.Properties.ReadOnly = True
        Me.txtLastEmailLog.Size = New System.Drawing.Size(853, 595)
        Me.txtLastEmailLog.TabIndex = 3
        '
        'pnlEmailAlertsLog
        '
        Me.pnlEmailAlertsLog.Controls.Add(Me.btnRefreshEmailLog)
        Me.pnlEmailAlertsLog.Controls.Add(Me.lblEmailAlertsLogMessage)
        Me.pnlEmailAlertsLog.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEmailAlertsLog.Location = New System.Drawing.Point(0, 0)
        Me.pnlEmailAlertsLog.Name = "pnlEmailAlertsLog"
        Me.pnlEmailAlertsLog.Size = New System.Drawing.Size(853, 38)
        Me.pnlEmailAlertsLog.TabIndex = 2
        '
        'btnRefreshEmailLog
        '
        Me.btnRefreshEmailLog.Location = New System.Drawing.Point(9, 9)
        Me.btnRefreshEmailLog.Name = "btnRefreshEmailLog"
        Me.btnRefreshEmailLog.Size = New System.Drawing.Size(75, 23)
        Me.btnRefreshEmailLog.TabIndex = 3
        Me.btnRefreshEmailLog.Text = "Refresh"
        Me.btnRefreshEmailLog.ToolTip = "Rereads the email routers log file"
        '
        'lblEmailAlertsLogMessage
        '
        Me.lblEmailAlertsLogMessage.AutoSize = True
        Me.lblEmailAlertsLogMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblEmailAlertsLogMessage.Location = New System.Drawing.Point(107, 14)
        Me.lblEmailAlertsLogMessage.Name = "lblEmailAlertsLogMessage"
        Me.lblEmailAlertsLogMessage.Size = New System.Drawing.Size(437, 13)
        Me.lblEmailAlertsLogMessage.TabIndex = 0
        Me.lblEmailAlertsLogMessage.Text = "Email Alerts Log:  Displays the log from the last run of the automated email aler" & _
            "ts program"
        '
        'llUnhidePassword
        '
        Me.llUnhidePassword.AutoSize = True
        Me.llUnhidePassword.BackColor = System.Drawing.Color.Transparent
        Me.llUnhidePassword.Location = New System.Drawing.Point(271, 94)
        Me.llUnhidePassword.Name = "llUnhidePassword"
        Me.llUnhidePassword.Size = New System.Drawing.Size(11, 13)
        Me.llUnhidePassword.TabIndex = 30
        Me.llUnhidePassword.TabStop = True
        Me.llUnhidePassword.Text = "."
        '
        'AlertsConfiguration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1152, 662)
        Me.Controls.Add(Me.XtraTabControl1)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.ToolPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AlertsConfiguration"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "E-mail Alerts Configuration"
        Me.pnlLoading2.ResumeLayout(False)
        Me.pnlLoading2.PerformLayout()
        Me.ToolPanel.ResumeLayout(False)
        Me.ToolPanel.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.tpAlertEmailHTML.ResumeLayout(False)
        Me.PanelMiddle.ResumeLayout(False)
        Me.PanelMiddle.PerformLayout()
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelBottom.PerformLayout()
        Me.PanelTop.ResumeLayout(False)
        Me.PanelTop.PerformLayout()
        Me.pnlLoading.ResumeLayout(False)
        Me.pnlLoading.PerformLayout()
        Me.tpViewAlertEmails.ResumeLayout(False)
        Me.PanelSampleTop.ResumeLayout(False)
        Me.PanelSampleTop.PerformLayout()
        CType(Me.cboUsers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpScheduleEmailAlerts.ResumeLayout(False)
        Me.tpScheduleEmailAlerts.PerformLayout()
        Me.tpEmailAlertsLog.ResumeLayout(False)
        CType(Me.txtLastEmailLog.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlEmailAlertsLog.ResumeLayout(False)
        Me.pnlEmailAlertsLog.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents ToolPanel As System.Windows.Forms.Panel
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtDisplayAs As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtSender As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents txtSMTPServer As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlLoading2 As System.Windows.Forms.Panel
    Friend WithEvents lblStatus2 As System.Windows.Forms.Label
    Friend WithEvents SchedulerInterface1 As NorteVo.BlueSkyScheduler.SchedulerInterface
    Friend WithEvents btnClearSchedule As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSaveSchedule As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnRunNow As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpAlertEmailHTML As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpViewAlertEmails As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpScheduleEmailAlerts As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpEmailAlertsLog As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents pnlLoading As System.Windows.Forms.Panel
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents txtHeaderHTML As System.Windows.Forms.TextBox
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents PanelMiddle As System.Windows.Forms.Panel
    Friend WithEvents txtBodyHTML As System.Windows.Forms.TextBox
    Friend WithEvents lblBody As System.Windows.Forms.Label
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents txtFooterHTML As System.Windows.Forms.TextBox
    Friend WithEvents lblFooter As System.Windows.Forms.Label
    Friend WithEvents Browser As System.Windows.Forms.WebBrowser
    Friend WithEvents PanelSampleTop As System.Windows.Forms.Panel
    Friend WithEvents btnEmailThisTo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnViewHTMLSource As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cboUsers As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblShowMe As System.Windows.Forms.Label
    Friend WithEvents txtLastEmailLog As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents pnlEmailAlertsLog As System.Windows.Forms.Panel
    Friend WithEvents btnRefreshEmailLog As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblEmailAlertsLogMessage As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblSchedulerHeader As System.Windows.Forms.Label
    Friend WithEvents llUnhidePassword As System.Windows.Forms.LinkLabel
End Class
