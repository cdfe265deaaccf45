<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatabaseConnectionInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DatabaseConnectionInfo))
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Me.cboDrivers = New System.Windows.Forms.ComboBox
        Me.txtOtherParams = New DevExpress.XtraEditors.TextEdit
        Me.lblOtherParams = New DevExpress.XtraEditors.LabelControl
        Me.txtPassword = New DevExpress.XtraEditors.TextEdit
        Me.txtUserName = New DevExpress.XtraEditors.TextEdit
        Me.lblPassword = New DevExpress.XtraEditors.LabelControl
        Me.lblUsername = New DevExpress.XtraEditors.LabelControl
        Me.txtServer = New DevExpress.XtraEditors.TextEdit
        Me.lblServer = New DevExpress.XtraEditors.LabelControl
        Me.lblDriver = New DevExpress.XtraEditors.LabelControl
        Me.PictureEdit2 = New DevExpress.XtraEditors.PictureEdit
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.btnTest = New DevExpress.XtraEditors.SimpleButton
        Me.chkUseAlternateServerForRunDirect = New DevExpress.XtraEditors.CheckEdit
        Me.txtAlternateServerForRunDirect = New DevExpress.XtraEditors.TextEdit
        Me.txtCatalog = New DevExpress.XtraEditors.TextEdit
        Me.lblCatalog = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.cboConnTypes = New DevExpress.XtraEditors.ComboBoxEdit
        Me.btnGetCatalogs = New DevExpress.XtraEditors.SimpleButton
        Me.chkShowDescName = New DevExpress.XtraEditors.CheckEdit
        CType(Me.txtOtherParams.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseAlternateServerForRunDirect.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAlternateServerForRunDirect.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCatalog.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboConnTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowDescName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboDrivers
        '
        Me.cboDrivers.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboDrivers.FormattingEnabled = True
        Me.cboDrivers.Location = New System.Drawing.Point(98, 93)
        Me.cboDrivers.MaxDropDownItems = 10
        Me.cboDrivers.Name = "cboDrivers"
        Me.cboDrivers.Size = New System.Drawing.Size(285, 21)
        Me.cboDrivers.Sorted = True
        Me.cboDrivers.TabIndex = 1
        '
        'txtOtherParams
        '
        Me.txtOtherParams.Location = New System.Drawing.Point(98, 260)
        Me.txtOtherParams.Name = "txtOtherParams"
        Me.txtOtherParams.Size = New System.Drawing.Size(285, 20)
        Me.txtOtherParams.TabIndex = 7
        '
        'lblOtherParams
        '
        Me.lblOtherParams.Location = New System.Drawing.Point(22, 261)
        Me.lblOtherParams.Name = "lblOtherParams"
        Me.lblOtherParams.Size = New System.Drawing.Size(70, 13)
        Me.lblOtherParams.TabIndex = 30
        Me.lblOtherParams.Text = "Other Params:"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(98, 234)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(285, 20)
        Me.txtPassword.TabIndex = 6
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(98, 206)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(285, 20)
        Me.txtUserName.TabIndex = 5
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(22, 234)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(50, 13)
        Me.lblPassword.TabIndex = 27
        Me.lblPassword.Text = "Password:"
        '
        'lblUsername
        '
        Me.lblUsername.Location = New System.Drawing.Point(22, 206)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(55, 13)
        Me.lblUsername.TabIndex = 26
        Me.lblUsername.Text = "User name:"
        '
        'txtServer
        '
        Me.txtServer.Location = New System.Drawing.Point(98, 124)
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(285, 20)
        Me.txtServer.TabIndex = 2
        '
        'lblServer
        '
        Me.lblServer.Location = New System.Drawing.Point(22, 124)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(36, 13)
        Me.lblServer.TabIndex = 24
        Me.lblServer.Text = "Server:"
        '
        'lblDriver
        '
        Me.lblDriver.Location = New System.Drawing.Point(22, 93)
        Me.lblDriver.Name = "lblDriver"
        Me.lblDriver.Size = New System.Drawing.Size(33, 13)
        Me.lblDriver.TabIndex = 23
        Me.lblDriver.Text = "Driver:"
        '
        'PictureEdit2
        '
        Me.PictureEdit2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureEdit2.EditValue = resources.GetObject("PictureEdit2.EditValue")
        Me.PictureEdit2.Location = New System.Drawing.Point(395, 4)
        Me.PictureEdit2.Name = "PictureEdit2"
        Me.PictureEdit2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit2.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit2.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit2.Size = New System.Drawing.Size(55, 61)
        ToolTipTitleItem5.Text = "Connection Information"
        ToolTipItem5.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem5.Appearance.Options.UseImage = True
        ToolTipItem5.Image = CType(resources.GetObject("ToolTipItem3.Image"), System.Drawing.Image)
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Enter your connection information." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If you are not sure which driver you sho" & _
            "uld use, please contact your local database administrator for assistance."
        SuperToolTip7.Items.Add(ToolTipTitleItem5)
        SuperToolTip7.Items.Add(ToolTipItem5)
        Me.PictureEdit2.SuperTip = SuperToolTip7
        Me.PictureEdit2.TabIndex = 22
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(22, 22)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(134, 13)
        Me.LabelControl1.TabIndex = 21
        Me.LabelControl1.Text = "Connection Information"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(369, 337)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(288, 337)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 11
        Me.btnOK.Text = "OK"
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(22, 337)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(112, 23)
        Me.btnTest.TabIndex = 10
        Me.btnTest.Text = "Test Connection"
        '
        'chkUseAlternateServerForRunDirect
        '
        Me.chkUseAlternateServerForRunDirect.Location = New System.Drawing.Point(98, 151)
        Me.chkUseAlternateServerForRunDirect.Name = "chkUseAlternateServerForRunDirect"
        Me.chkUseAlternateServerForRunDirect.Properties.Caption = "Use Alternate Server for ""Run Direct"" mode"
        Me.chkUseAlternateServerForRunDirect.Size = New System.Drawing.Size(285, 19)
        Me.chkUseAlternateServerForRunDirect.TabIndex = 3
        '
        'txtAlternateServerForRunDirect
        '
        Me.txtAlternateServerForRunDirect.Enabled = False
        Me.txtAlternateServerForRunDirect.Location = New System.Drawing.Point(98, 175)
        Me.txtAlternateServerForRunDirect.Name = "txtAlternateServerForRunDirect"
        Me.txtAlternateServerForRunDirect.Size = New System.Drawing.Size(285, 20)
        Me.txtAlternateServerForRunDirect.TabIndex = 4
        '
        'txtCatalog
        '
        Me.txtCatalog.Location = New System.Drawing.Point(98, 286)
        Me.txtCatalog.Name = "txtCatalog"
        Me.txtCatalog.Size = New System.Drawing.Size(285, 20)
        Me.txtCatalog.TabIndex = 8
        '
        'lblCatalog
        '
        Me.lblCatalog.Location = New System.Drawing.Point(22, 286)
        Me.lblCatalog.Name = "lblCatalog"
        Me.lblCatalog.Size = New System.Drawing.Size(50, 13)
        Me.lblCatalog.TabIndex = 34
        Me.lblCatalog.Text = "Database:"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(22, 61)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(56, 13)
        Me.LabelControl3.TabIndex = 36
        Me.LabelControl3.Text = "Conn Type:"
        '
        'cboConnTypes
        '
        Me.cboConnTypes.EditValue = "Oracle"
        Me.cboConnTypes.Location = New System.Drawing.Point(100, 58)
        Me.cboConnTypes.Name = "cboConnTypes"
        Me.cboConnTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboConnTypes.Properties.Items.AddRange(New Object() {"Oracle", "MS SQL Server", "MySQL", "ODBC", "OLEDB"})
        Me.cboConnTypes.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboConnTypes.Size = New System.Drawing.Size(283, 20)
        Me.cboConnTypes.TabIndex = 0
        '
        'btnGetCatalogs
        '
        Me.btnGetCatalogs.Location = New System.Drawing.Point(385, 285)
        Me.btnGetCatalogs.Name = "btnGetCatalogs"
        Me.btnGetCatalogs.Size = New System.Drawing.Size(27, 23)
        Me.btnGetCatalogs.TabIndex = 9
        Me.btnGetCatalogs.Text = " ... "
        '
        'chkShowDescName
        '
        Me.chkShowDescName.Location = New System.Drawing.Point(387, 95)
        Me.chkShowDescName.Name = "chkShowDescName"
        Me.chkShowDescName.Properties.Caption = "Desc"
        Me.chkShowDescName.Size = New System.Drawing.Size(58, 19)
        ToolTipTitleItem6.Text = "Show Descriptive"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Show's the descriptive name"
        SuperToolTip8.Items.Add(ToolTipTitleItem6)
        SuperToolTip8.Items.Add(ToolTipItem6)
        Me.chkShowDescName.SuperTip = SuperToolTip8
        Me.chkShowDescName.TabIndex = 37
        Me.chkShowDescName.Visible = False
        '
        'DatabaseConnectionInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(457, 380)
        Me.Controls.Add(Me.chkShowDescName)
        Me.Controls.Add(Me.btnGetCatalogs)
        Me.Controls.Add(Me.cboConnTypes)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.txtCatalog)
        Me.Controls.Add(Me.lblCatalog)
        Me.Controls.Add(Me.txtAlternateServerForRunDirect)
        Me.Controls.Add(Me.chkUseAlternateServerForRunDirect)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cboDrivers)
        Me.Controls.Add(Me.txtOtherParams)
        Me.Controls.Add(Me.lblOtherParams)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.lblUsername)
        Me.Controls.Add(Me.txtServer)
        Me.Controls.Add(Me.lblServer)
        Me.Controls.Add(Me.lblDriver)
        Me.Controls.Add(Me.PictureEdit2)
        Me.Controls.Add(Me.LabelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DatabaseConnectionInfo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Connection Information"
        CType(Me.txtOtherParams.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseAlternateServerForRunDirect.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAlternateServerForRunDirect.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCatalog.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboConnTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowDescName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboDrivers As System.Windows.Forms.ComboBox
    Friend WithEvents txtOtherParams As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblOtherParams As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtUserName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblPassword As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblUsername As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtServer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblServer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDriver As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PictureEdit2 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnTest As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkUseAlternateServerForRunDirect As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtAlternateServerForRunDirect As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtCatalog As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblCatalog As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboConnTypes As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnGetCatalogs As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkShowDescName As DevExpress.XtraEditors.CheckEdit
End Class
