<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProxySettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProxySettings))
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.chkUseDefaultSettings = New DevExpress.XtraEditors.CheckEdit
        Me.chkConfigure = New DevExpress.XtraEditors.CheckEdit
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.txtProxyAddress = New DevExpress.XtraEditors.TextEdit
        Me.Label5 = New System.Windows.Forms.Label
        Me.cboUseSystemDefault = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label4 = New System.Windows.Forms.Label
        Me.cboBypassOnLocal = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkUseDefaultCredentials = New DevExpress.XtraEditors.CheckEdit
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkEnabled = New DevExpress.XtraEditors.CheckEdit
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboAutoDetect = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        CType(Me.chkUseDefaultSettings.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkConfigure.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.txtProxyAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboUseSystemDefault.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBypassOnLocal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseDefaultCredentials.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnabled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAutoDetect.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(322, 411)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(403, 411)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'chkUseDefaultSettings
        '
        Me.chkUseDefaultSettings.EditValue = True
        Me.chkUseDefaultSettings.Location = New System.Drawing.Point(17, 84)
        Me.chkUseDefaultSettings.Name = "chkUseDefaultSettings"
        Me.chkUseDefaultSettings.Properties.Caption = "Use Default Settings"
        Me.chkUseDefaultSettings.Size = New System.Drawing.Size(193, 19)
        Me.chkUseDefaultSettings.TabIndex = 2
        '
        'chkConfigure
        '
        Me.chkConfigure.Location = New System.Drawing.Point(17, 137)
        Me.chkConfigure.Name = "chkConfigure"
        Me.chkConfigure.Properties.Caption = "I want to configure my own proxy settings"
        Me.chkConfigure.Size = New System.Drawing.Size(335, 19)
        Me.chkConfigure.TabIndex = 3
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.txtProxyAddress)
        Me.GroupControl1.Controls.Add(Me.Label5)
        Me.GroupControl1.Controls.Add(Me.cboUseSystemDefault)
        Me.GroupControl1.Controls.Add(Me.Label4)
        Me.GroupControl1.Controls.Add(Me.cboBypassOnLocal)
        Me.GroupControl1.Controls.Add(Me.Label1)
        Me.GroupControl1.Controls.Add(Me.chkUseDefaultCredentials)
        Me.GroupControl1.Controls.Add(Me.Label3)
        Me.GroupControl1.Controls.Add(Me.chkEnabled)
        Me.GroupControl1.Controls.Add(Me.Label2)
        Me.GroupControl1.Controls.Add(Me.cboAutoDetect)
        Me.GroupControl1.Location = New System.Drawing.Point(19, 165)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(459, 225)
        Me.GroupControl1.TabIndex = 4
        Me.GroupControl1.Text = "Settings"
        '
        'txtProxyAddress
        '
        Me.txtProxyAddress.Location = New System.Drawing.Point(127, 191)
        Me.txtProxyAddress.Name = "txtProxyAddress"
        Me.txtProxyAddress.Size = New System.Drawing.Size(315, 20)
        Me.txtProxyAddress.TabIndex = 15
        Me.txtProxyAddress.ToolTip = "Enter the URL for your proxy server, if required"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 193)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Proxy Address:"
        '
        'cboUseSystemDefault
        '
        Me.cboUseSystemDefault.EditValue = "Unspecified"
        Me.cboUseSystemDefault.Location = New System.Drawing.Point(127, 98)
        Me.cboUseSystemDefault.Name = "cboUseSystemDefault"
        Me.cboUseSystemDefault.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboUseSystemDefault.Properties.Items.AddRange(New Object() {"True", "False", "Unspecified"})
        Me.cboUseSystemDefault.Size = New System.Drawing.Size(143, 20)
        Me.cboUseSystemDefault.TabIndex = 12
        Me.cboUseSystemDefault.ToolTip = "Should the proxy settings from Internet Explorer be used?"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 101)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(108, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Use System Default: "
        '
        'cboBypassOnLocal
        '
        Me.cboBypassOnLocal.EditValue = "Unspecified"
        Me.cboBypassOnLocal.Location = New System.Drawing.Point(127, 154)
        Me.cboBypassOnLocal.Name = "cboBypassOnLocal"
        Me.cboBypassOnLocal.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboBypassOnLocal.Properties.Items.AddRange(New Object() {"True", "False", "Unspecified"})
        Me.cboBypassOnLocal.Size = New System.Drawing.Size(143, 20)
        Me.cboBypassOnLocal.TabIndex = 10
        Me.cboBypassOnLocal.ToolTip = "Are local resources retrieved by using a web proxy server?"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(13, 75)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Proxy"
        '
        'chkUseDefaultCredentials
        '
        Me.chkUseDefaultCredentials.Location = New System.Drawing.Point(151, 39)
        Me.chkUseDefaultCredentials.Name = "chkUseDefaultCredentials"
        Me.chkUseDefaultCredentials.Properties.Caption = "Use Default Credentials"
        Me.chkUseDefaultCredentials.Size = New System.Drawing.Size(187, 19)
        Me.chkUseDefaultCredentials.TabIndex = 5
        Me.chkUseDefaultCredentials.ToolTip = "Whether the system default credentials should be used to access the web proxy ser" & _
            "ver"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 157)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Bypass on Local: "
        '
        'chkEnabled
        '
        Me.chkEnabled.Location = New System.Drawing.Point(14, 39)
        Me.chkEnabled.Name = "chkEnabled"
        Me.chkEnabled.Properties.Caption = "Enabled"
        Me.chkEnabled.Size = New System.Drawing.Size(81, 19)
        Me.chkEnabled.TabIndex = 4
        Me.chkEnabled.ToolTip = "Sets whether a web proxy is used or not"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 129)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Auto detect: "
        '
        'cboAutoDetect
        '
        Me.cboAutoDetect.EditValue = "Unspecified"
        Me.cboAutoDetect.Location = New System.Drawing.Point(127, 126)
        Me.cboAutoDetect.Name = "cboAutoDetect"
        Me.cboAutoDetect.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboAutoDetect.Properties.Items.AddRange(New Object() {"True", "False", "Unspecified"})
        Me.cboAutoDetect.Size = New System.Drawing.Size(143, 20)
        Me.cboAutoDetect.TabIndex = 8
        Me.cboAutoDetect.ToolTip = "Should the system attempt to auto detect the proxy server?"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(496, 67)
        Me.Panel1.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(73, 30)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(417, 27)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Some networks require proxy settings to connect to our servers. Please enter your" & _
            " proxy information below, or contact your system administrator for assistance. "
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(72, 12)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(140, 13)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Network Proxy Settings"
        '
        'Label7
        '
        Me.Label7.Image = CType(resources.GetObject("Label7.Image"), System.Drawing.Image)
        Me.Label7.Location = New System.Drawing.Point(12, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 40)
        Me.Label7.TabIndex = 8
        '
        'ProxySettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(496, 452)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.chkConfigure)
        Me.Controls.Add(Me.chkUseDefaultSettings)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ProxySettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Proxy Settings"
        CType(Me.chkUseDefaultSettings.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkConfigure.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.txtProxyAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboUseSystemDefault.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBypassOnLocal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseDefaultCredentials.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnabled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAutoDetect.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkUseDefaultSettings As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkConfigure As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkUseDefaultCredentials As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkEnabled As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboAutoDetect As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboBypassOnLocal As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboUseSystemDefault As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtProxyAddress As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
End Class
