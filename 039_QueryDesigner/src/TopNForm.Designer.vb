<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TopNForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TopNForm))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem10 As DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        ToolTipItem10 = New DevExpress.Utils.ToolTipItem()
        ToolTipSeparatorItem1 = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.chkShowOthers = New DevExpress.XtraEditors.CheckEdit()
        Me.cboTopValueType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.txtTopNValue = New DevExpress.XtraEditors.TextEdit()
        Me.btnClear = New DevExpress.XtraEditors.SimpleButton()
        Me.lblPercentSign = New DevExpress.XtraEditors.LabelControl()
        Me.Panel1.SuspendLayout()
        CType(Me.chkShowOthers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTopValueType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTopNValue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(233, 57)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(233, 89)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.LabelControl1)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(320, 47)
        Me.ToolTipController1.SetSuperTip(Me.Panel1, Nothing)
        Me.Panel1.TabIndex = 29
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(55, 25)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(189, 13)
        Me.LabelControl1.TabIndex = 21
        Me.LabelControl1.Text = "Limit this field to show the Top N values"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(51, 5)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(173, 19)
        Me.ToolTipController1.SetSuperTip(Me.Label9, Nothing)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "Show the Top N values"
        '
        'Label1
        '
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(7, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 32)
        Me.ToolTipController1.SetSuperTip(Me.Label1, Nothing)
        Me.Label1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.Location = New System.Drawing.Point(278, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 30)
        ToolTipTitleItem11.Text = "Top N"
        ToolTipItem10.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem10.Appearance.Options.UseImage = True
        ToolTipItem10.Image = CType(resources.GetObject("ToolTipItem10.Image"), System.Drawing.Image)
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = resources.GetString("ToolTipItem10.Text")
        ToolTipTitleItem12.LeftIndent = 6
        ToolTipTitleItem12.Text = "ValtaTec Analytics"
        SuperToolTip1.Items.Add(ToolTipTitleItem11)
        SuperToolTip1.Items.Add(ToolTipItem10)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem12)
        Me.ToolTipController1.SetSuperTip(Me.Label2, SuperToolTip1)
        Me.Label2.TabIndex = 5
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(12, 63)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(73, 13)
        Me.LabelControl2.TabIndex = 30
        Me.LabelControl2.Text = "Show the Top: "
        '
        'chkShowOthers
        '
        Me.chkShowOthers.Location = New System.Drawing.Point(12, 117)
        Me.chkShowOthers.Name = "chkShowOthers"
        Me.chkShowOthers.Properties.Caption = "Show the ""Others"" "
        Me.chkShowOthers.Size = New System.Drawing.Size(212, 19)
        Me.chkShowOthers.TabIndex = 2
        '
        'cboTopValueType
        '
        Me.cboTopValueType.EditValue = "Absolute"
        Me.cboTopValueType.Location = New System.Drawing.Point(98, 86)
        Me.cboTopValueType.Name = "cboTopValueType"
        Me.cboTopValueType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboTopValueType.Properties.ImmediatePopup = True
        Me.cboTopValueType.Properties.Items.AddRange(New Object() {"Absolute", "Percentage"})
        Me.cboTopValueType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboTopValueType.Size = New System.Drawing.Size(100, 20)
        Me.cboTopValueType.TabIndex = 1
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(12, 89)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(81, 13)
        Me.LabelControl3.TabIndex = 33
        Me.LabelControl3.Text = "Top values type:"
        '
        'txtTopNValue
        '
        Me.txtTopNValue.EditValue = "0"
        Me.txtTopNValue.Location = New System.Drawing.Point(98, 60)
        Me.txtTopNValue.Name = "txtTopNValue"
        Me.txtTopNValue.Properties.Appearance.Options.UseTextOptions = True
        Me.txtTopNValue.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtTopNValue.Properties.EditFormat.FormatString = "######0"
        Me.txtTopNValue.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtTopNValue.Size = New System.Drawing.Size(86, 20)
        Me.txtTopNValue.TabIndex = 0
        Me.txtTopNValue.ToolTip = "Set to Zero (0) for All"
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(233, 134)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(75, 23)
        Me.btnClear.TabIndex = 5
        Me.btnClear.Text = "Clear"
        Me.btnClear.ToolTip = "Clear the Top N, all the values will be shown"
        '
        'lblPercentSign
        '
        Me.lblPercentSign.Location = New System.Drawing.Point(182, 64)
        Me.lblPercentSign.Name = "lblPercentSign"
        Me.lblPercentSign.Size = New System.Drawing.Size(17, 13)
        Me.lblPercentSign.TabIndex = 34
        Me.lblPercentSign.Text = " % "
        Me.lblPercentSign.Visible = False
        '
        'TopNForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(320, 167)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.txtTopNValue)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.cboTopValueType)
        Me.Controls.Add(Me.chkShowOthers)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblPercentSign)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TopNForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ToolTipController1.SetSuperTip(Me, Nothing)
        Me.Text = "Top N"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.chkShowOthers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTopValueType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTopNValue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkShowOthers As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboTopValueType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtTopNValue As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnClear As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblPercentSign As DevExpress.XtraEditors.LabelControl
End Class
