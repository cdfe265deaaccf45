<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportProperties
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportProperties))
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblCreatedDate = New DevExpress.XtraEditors.LabelControl
        Me.lblCreatedBy = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.lblLocation = New DevExpress.XtraEditors.LabelControl
        Me.lblInternalID = New DevExpress.XtraEditors.LabelControl
        Me.lblLocationText = New DevExpress.XtraEditors.LabelControl
        Me.lblInternalIdText = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl
        Me.txtReportLabel = New System.Windows.Forms.TextBox
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.LabelControl3)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(438, 54)
        Me.ToolTipController1.SetSuperTip(Me.Panel1, Nothing)
        Me.Panel1.TabIndex = 37
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(68, 12)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(85, 13)
        Me.LabelControl3.TabIndex = 15
        Me.LabelControl3.Text = "Report Properties"
        '
        'Label1
        '
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(386, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 32)
        ToolTipTitleItem3.Text = "New Performance Book"
        ToolTipItem3.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem3.Appearance.Options.UseImage = True
        ToolTipItem3.Image = CType(resources.GetObject("ToolTipItem1.Image"), System.Drawing.Image)
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = resources.GetString("ToolTipItem1.Text")
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem3)
        Me.ToolTipController1.SetSuperTip(Me.Label1, SuperToolTip2)
        Me.Label1.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.Location = New System.Drawing.Point(12, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 32)
        ToolTipTitleItem4.Text = "New Performance Book"
        ToolTipItem4.Appearance.Image = CType(resources.GetObject("resource.Image1"), System.Drawing.Image)
        ToolTipItem4.Appearance.Options.UseImage = True
        ToolTipItem4.Image = CType(resources.GetObject("ToolTipItem2.Image"), System.Drawing.Image)
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = resources.GetString("ToolTipItem2.Text")
        SuperToolTip3.Items.Add(ToolTipTitleItem4)
        SuperToolTip3.Items.Add(ToolTipItem4)
        Me.ToolTipController1.SetSuperTip(Me.Label2, SuperToolTip3)
        Me.Label2.TabIndex = 14
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(17, 172)
        Me.txtDescription.MaxLength = 60
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDescription.Size = New System.Drawing.Size(411, 103)
        Me.ToolTipController1.SetSuperTip(Me.txtDescription, Nothing)
        Me.txtDescription.TabIndex = 32
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(17, 84)
        Me.txtName.MaxLength = 60
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(411, 20)
        Me.ToolTipController1.SetSuperTip(Me.txtName, Nothing)
        Me.txtName.TabIndex = 31
        '
        'lblCreatedDate
        '
        Me.lblCreatedDate.Location = New System.Drawing.Point(98, 350)
        Me.lblCreatedDate.Name = "lblCreatedDate"
        Me.lblCreatedDate.Size = New System.Drawing.Size(39, 13)
        Me.lblCreatedDate.TabIndex = 45
        Me.lblCreatedDate.Text = "<Date>"
        '
        'lblCreatedBy
        '
        Me.lblCreatedBy.Location = New System.Drawing.Point(98, 331)
        Me.lblCreatedBy.Name = "lblCreatedBy"
        Me.lblCreatedBy.Size = New System.Drawing.Size(38, 13)
        Me.lblCreatedBy.TabIndex = 44
        Me.lblCreatedBy.Text = "<User>"
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(17, 350)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(68, 13)
        Me.LabelControl5.TabIndex = 43
        Me.LabelControl5.Text = "Created date:"
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(17, 331)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(58, 13)
        Me.LabelControl4.TabIndex = 42
        Me.LabelControl4.Text = "Created by:"
        '
        'lblLocation
        '
        Me.lblLocation.Location = New System.Drawing.Point(98, 312)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(56, 13)
        Me.lblLocation.TabIndex = 41
        Me.lblLocation.Text = "<Location>"
        '
        'lblInternalID
        '
        Me.lblInternalID.Location = New System.Drawing.Point(98, 293)
        Me.lblInternalID.Name = "lblInternalID"
        Me.lblInternalID.Size = New System.Drawing.Size(6, 13)
        Me.lblInternalID.TabIndex = 40
        Me.lblInternalID.Text = "0"
        '
        'lblLocationText
        '
        Me.lblLocationText.Location = New System.Drawing.Point(17, 312)
        Me.lblLocationText.Name = "lblLocationText"
        Me.lblLocationText.Size = New System.Drawing.Size(44, 13)
        Me.lblLocationText.TabIndex = 39
        Me.lblLocationText.Text = "Location:"
        '
        'lblInternalIdText
        '
        Me.lblInternalIdText.Location = New System.Drawing.Point(17, 293)
        Me.lblInternalIdText.Name = "lblInternalIdText"
        Me.lblInternalIdText.Size = New System.Drawing.Size(55, 13)
        Me.lblInternalIdText.TabIndex = 38
        Me.lblInternalIdText.Text = "Internal Id:"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(17, 155)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(57, 13)
        Me.LabelControl2.TabIndex = 36
        Me.LabelControl2.Text = "Description:"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(17, 67)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(67, 13)
        Me.LabelControl1.TabIndex = 35
        Me.LabelControl1.Text = "Report Name:"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(353, 384)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 34
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(272, 384)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 33
        Me.btnOK.Text = "OK"
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(17, 110)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(65, 13)
        Me.LabelControl6.TabIndex = 47
        Me.LabelControl6.Text = "Report Label:"
        '
        'txtReportLabel
        '
        Me.txtReportLabel.Location = New System.Drawing.Point(17, 127)
        Me.txtReportLabel.MaxLength = 60
        Me.txtReportLabel.Name = "txtReportLabel"
        Me.txtReportLabel.Size = New System.Drawing.Size(411, 20)
        Me.ToolTipController1.SetSuperTip(Me.txtReportLabel, Nothing)
        Me.txtReportLabel.TabIndex = 46
        '
        'ReportProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(438, 413)
        Me.Controls.Add(Me.LabelControl6)
        Me.Controls.Add(Me.txtReportLabel)
        Me.Controls.Add(Me.lblCreatedDate)
        Me.Controls.Add(Me.lblCreatedBy)
        Me.Controls.Add(Me.LabelControl5)
        Me.Controls.Add(Me.LabelControl4)
        Me.Controls.Add(Me.lblLocation)
        Me.Controls.Add(Me.lblInternalID)
        Me.Controls.Add(Me.lblLocationText)
        Me.Controls.Add(Me.lblInternalIdText)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ReportProperties"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ToolTipController1.SetSuperTip(Me, Nothing)
        Me.Text = "Report Properties"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblCreatedDate As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblCreatedBy As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblLocation As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblInternalID As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblLocationText As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblInternalIdText As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtReportLabel As System.Windows.Forms.TextBox
End Class
