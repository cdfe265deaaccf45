<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportPropertiesForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportPropertiesForm))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem3 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Me.txtFilterDesc = New DevExpress.XtraEditors.TextEdit
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.RsiLabel18 = New System.Windows.Forms.Label
        Me.RsiLabel19 = New System.Windows.Forms.Label
        Me.RsiLabel4 = New System.Windows.Forms.Label
        Me.RsiLabel20 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblCaption = New System.Windows.Forms.Label
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.txtReportTitle = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.SplitPanel = New System.Windows.Forms.Panel
        Me.txtFilterName = New DevExpress.XtraEditors.TextEdit
        Me.TextEdit1 = New DevExpress.XtraEditors.TextEdit
        Me.luReports = New DevExpress.XtraEditors.LookUpEdit
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        CType(Me.txtFilterDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReportTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFilterName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.luReports.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtFilterDesc
        '
        Me.txtFilterDesc.Location = New System.Drawing.Point(118, 146)
        Me.txtFilterDesc.Name = "txtFilterDesc"
        Me.txtFilterDesc.Size = New System.Drawing.Size(303, 150)
        Me.txtFilterDesc.TabIndex = 18
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.RsiLabel18)
        Me.Panel3.Controls.Add(Me.RsiLabel19)
        Me.Panel3.Controls.Add(Me.RsiLabel4)
        Me.Panel3.Controls.Add(Me.RsiLabel20)
        Me.Panel3.Controls.Add(Me.PictureBox1)
        Me.Panel3.Controls.Add(Me.lblCaption)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(428, 47)
        Me.Panel3.TabIndex = 21
        '
        'RsiLabel18
        '
        Me.RsiLabel18.AutoSize = True
        Me.RsiLabel18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RsiLabel18.Location = New System.Drawing.Point(51, 30)
        Me.RsiLabel18.Name = "RsiLabel18"
        Me.RsiLabel18.Size = New System.Drawing.Size(188, 13)
        Me.RsiLabel18.TabIndex = 22
        Me.RsiLabel18.Text = "Define the report filter and some other properties..."
        '
        'RsiLabel19
        '
        Me.RsiLabel19.AutoSize = True
        Me.RsiLabel19.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RsiLabel19.Location = New System.Drawing.Point(48, 7)
        Me.RsiLabel19.Name = "RsiLabel19"
        Me.RsiLabel19.Size = New System.Drawing.Size(149, 19)
        Me.RsiLabel19.TabIndex = 20
        Me.RsiLabel19.Text = "Report Properties"
        '
        'RsiLabel4
        '
        Me.RsiLabel4.BackgroundImage = CType(resources.GetObject("RsiLabel4.BackgroundImage"), System.Drawing.Image)
        Me.RsiLabel4.Location = New System.Drawing.Point(8, 8)
        Me.RsiLabel4.Name = "RsiLabel4"
        Me.RsiLabel4.Size = New System.Drawing.Size(32, 32)
        Me.RsiLabel4.TabIndex = 1
        '
        'RsiLabel20
        '
        Me.RsiLabel20.Image = CType(resources.GetObject("RsiLabel20.Image"), System.Drawing.Image)
        Me.RsiLabel20.Location = New System.Drawing.Point(389, 11)
        Me.RsiLabel20.Name = "RsiLabel20"
        Me.RsiLabel20.Size = New System.Drawing.Size(30, 30)
        ToolTipTitleItem1.Text = "Filter Description"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "To add a new Filter to any field, use the toolbox to drag the field of choice to " & _
            "the design surface.  Once selected you can right click the field name and select " & _
            "Filter."
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "Help"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.ToolTipController1.SetSuperTip(Me.RsiLabel20, SuperToolTip1)
        Me.RsiLabel20.TabIndex = 5
        '
        'lblCaption
        '
        Me.lblCaption.BackColor = System.Drawing.Color.White
        Me.lblCaption.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCaption.ForeColor = System.Drawing.Color.Black
        Me.lblCaption.Location = New System.Drawing.Point(360, 13)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(24, 24)
        Me.lblCaption.TabIndex = 4
        Me.lblCaption.Text = "?"
        Me.lblCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtReportTitle
        '
        Me.txtReportTitle.Location = New System.Drawing.Point(118, 120)
        Me.txtReportTitle.Name = "txtReportTitle"
        Me.txtReportTitle.Size = New System.Drawing.Size(130, 20)
        Me.txtReportTitle.TabIndex = 22
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(25, 146)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(87, 13)
        Me.LabelControl2.TabIndex = 24
        Me.LabelControl2.Text = "Filter Description:"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(25, 120)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(59, 13)
        Me.LabelControl1.TabIndex = 25
        Me.LabelControl1.Text = "Report Title:"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(346, 304)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 109
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(265, 304)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 108
        Me.btnOK.Text = "OK"
        '
        'SplitPanel
        '
        Me.SplitPanel.Location = New System.Drawing.Point(0, 71)
        Me.SplitPanel.Name = "SplitPanel"
        Me.SplitPanel.Size = New System.Drawing.Size(425, 14)
        Me.SplitPanel.TabIndex = 110
        '
        'txtFilterName
        '
        Me.txtFilterName.Location = New System.Drawing.Point(118, 94)
        Me.txtFilterName.Name = "txtFilterName"
        Me.txtFilterName.Size = New System.Drawing.Size(303, 20)
        Me.txtFilterName.TabIndex = 111
        Me.txtFilterName.Visible = False
        '
        'TextEdit1
        '
        Me.TextEdit1.Location = New System.Drawing.Point(83, 177)
        Me.TextEdit1.Name = "TextEdit1"
        Me.TextEdit1.Size = New System.Drawing.Size(303, 20)
        Me.TextEdit1.TabIndex = 116
        Me.TextEdit1.Visible = False
        '
        'luReports
        '
        Me.luReports.Location = New System.Drawing.Point(91, 214)
        Me.luReports.Name = "luReports"
        Me.luReports.Properties.AutoHeight = False
        Me.luReports.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.luReports.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Name")})
        Me.luReports.Properties.ShowFooter = False
        Me.luReports.Properties.ShowHeader = False
        Me.luReports.Size = New System.Drawing.Size(262, 20)
        Me.luReports.TabIndex = 118
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(7, 217)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(77, 13)
        Me.LabelControl3.TabIndex = 119
        Me.LabelControl3.Text = "Query Template:"
        '
        'ReportPropertiesForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(428, 335)
        Me.Controls.Add(Me.luReports)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.TextEdit1)
        Me.Controls.Add(Me.txtFilterName)
        Me.Controls.Add(Me.SplitPanel)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.txtReportTitle)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.txtFilterDesc)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(434, 362)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(434, 362)
        Me.Name = "ReportPropertiesForm"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Report Properties"
        CType(Me.txtFilterDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReportTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFilterName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.luReports.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Private WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents txtReportTitle As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SplitPanel As System.Windows.Forms.Panel
    Private WithEvents RsiLabel18 As System.Windows.Forms.Label
    Private WithEvents RsiLabel19 As System.Windows.Forms.Label
    Private WithEvents RsiLabel4 As System.Windows.Forms.Label
    Private WithEvents RsiLabel20 As System.Windows.Forms.Label
    Private WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtFilterName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtFilterDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEdit1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents luReports As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
End Class
