<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExceptionHighlightForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExceptionHighlightForm))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.Label23 = New System.Windows.Forms.Label
        Me.SamplePanel = New System.Windows.Forms.Panel
        Me.txtName = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.lblDataFieldName = New DevExpress.XtraEditors.LabelControl
        Me.cboOperator = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.txtValue2 = New DevExpress.XtraEditors.TextEdit
        Me.txtValue1 = New DevExpress.XtraEditors.TextEdit
        Me.lblAnd = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl
        Me.chkCell = New DevExpress.XtraEditors.CheckEdit
        Me.chkTotalCell = New DevExpress.XtraEditors.CheckEdit
        Me.chkCustomCell = New DevExpress.XtraEditors.CheckEdit
        Me.chkGrandTotalCell = New DevExpress.XtraEditors.CheckEdit
        Me.ForegroundColor = New DevExpress.XtraEditors.ColorEdit
        Me.BackgroundColor1 = New DevExpress.XtraEditors.ColorEdit
        Me.BackgroundColor2 = New DevExpress.XtraEditors.ColorEdit
        Me.cboGradientMode = New DevExpress.XtraEditors.ComboBoxEdit
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl
        Me.BorderColor = New DevExpress.XtraEditors.ColorEdit
        Me.Panel2.SuspendLayout()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboOperator.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtValue2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtValue1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCell.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTotalCell.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCustomCell.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGrandTotalCell.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ForegroundColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BackgroundColor1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BackgroundColor2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboGradientMode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BorderColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(12, 68)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(31, 13)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Name:"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(697, 51)
        Me.Panel2.TabIndex = 31
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(59, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(225, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Define the exception highlighting parameters "
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(56, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(219, 19)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "Exception Highlight Definition"
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Location = New System.Drawing.Point(12, 9)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(32, 32)
        Me.Panel1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.Location = New System.Drawing.Point(655, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 30)
        ToolTipTitleItem1.Text = "Exception Highlight"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Exception Highlighting allows you to change the look of a data field based on its" & _
            " value. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For instance," & _
            " if Sales are less than 5000, draw the cell with a red background..." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "Help"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.ToolTipController1.SetSuperTip(Me.Label2, SuperToolTip1)
        Me.Label2.TabIndex = 5
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.White
        Me.Label23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(558, 151)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(127, 22)
        Me.Label23.TabIndex = 140
        Me.Label23.Text = "Sample"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SamplePanel
        '
        Me.SamplePanel.Location = New System.Drawing.Point(558, 180)
        Me.SamplePanel.Name = "SamplePanel"
        Me.SamplePanel.Size = New System.Drawing.Size(127, 20)
        Me.SamplePanel.TabIndex = 139
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(50, 66)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(635, 20)
        Me.txtName.TabIndex = 0
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(12, 112)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(31, 13)
        Me.LabelControl2.TabIndex = 33
        Me.LabelControl2.Text = "When "
        '
        'lblDataFieldName
        '
        Me.lblDataFieldName.Appearance.BackColor = System.Drawing.Color.White
        Me.lblDataFieldName.Appearance.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblDataFieldName.Appearance.Options.UseBackColor = True
        Me.lblDataFieldName.Appearance.Options.UseForeColor = True
        Me.lblDataFieldName.AutoEllipsis = True
        Me.lblDataFieldName.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblDataFieldName.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.lblDataFieldName.Location = New System.Drawing.Point(50, 107)
        Me.lblDataFieldName.Name = "lblDataFieldName"
        Me.lblDataFieldName.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDataFieldName.Size = New System.Drawing.Size(180, 24)
        Me.lblDataFieldName.TabIndex = 34
        Me.lblDataFieldName.Text = "{field name}"
        '
        'cboOperator
        '
        Me.cboOperator.EditValue = "Between"
        Me.cboOperator.Location = New System.Drawing.Point(249, 110)
        Me.cboOperator.Name = "cboOperator"
        Me.cboOperator.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboOperator.Properties.Items.AddRange(New Object() {"Between", "Equal To", "Greater Than", "Greater Than or Equal To", "Less Than", "Less Than Or Equal To", "Not Between", "Not Equal To"})
        Me.cboOperator.Size = New System.Drawing.Size(149, 20)
        Me.cboOperator.TabIndex = 1
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(232, 113)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(13, 13)
        Me.LabelControl3.TabIndex = 36
        Me.LabelControl3.Text = " is "
        '
        'txtValue2
        '
        Me.txtValue2.Location = New System.Drawing.Point(558, 110)
        Me.txtValue2.Name = "txtValue2"
        Me.txtValue2.Size = New System.Drawing.Size(127, 20)
        Me.txtValue2.TabIndex = 3
        '
        'txtValue1
        '
        Me.txtValue1.Location = New System.Drawing.Point(404, 110)
        Me.txtValue1.Name = "txtValue1"
        Me.txtValue1.Size = New System.Drawing.Size(127, 20)
        Me.txtValue1.TabIndex = 2
        '
        'lblAnd
        '
        Me.lblAnd.Location = New System.Drawing.Point(532, 113)
        Me.lblAnd.Name = "lblAnd"
        Me.lblAnd.Size = New System.Drawing.Size(24, 13)
        Me.lblAnd.TabIndex = 40
        Me.lblAnd.Text = " and "
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(13, 171)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(97, 13)
        Me.LabelControl4.TabIndex = 41
        Me.LabelControl4.Text = "Background Color 1:"
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(13, 191)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(97, 13)
        Me.LabelControl5.TabIndex = 42
        Me.LabelControl5.Text = "Background Color 2:"
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(13, 151)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(54, 13)
        Me.LabelControl6.TabIndex = 43
        Me.LabelControl6.Text = "Text Color:"
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(13, 212)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(74, 13)
        Me.LabelControl7.TabIndex = 44
        Me.LabelControl7.Text = "Gradient Mode:"
        '
        'LabelControl8
        '
        Me.LabelControl8.Location = New System.Drawing.Point(350, 151)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(46, 13)
        Me.LabelControl8.TabIndex = 45
        Me.LabelControl8.Text = "Apply To:"
        '
        'chkCell
        '
        Me.chkCell.Location = New System.Drawing.Point(402, 149)
        Me.chkCell.Name = "chkCell"
        Me.chkCell.Properties.Caption = "Cell"
        Me.chkCell.Size = New System.Drawing.Size(128, 19)
        Me.chkCell.TabIndex = 8
        '
        'chkTotalCell
        '
        Me.chkTotalCell.Location = New System.Drawing.Point(402, 168)
        Me.chkTotalCell.Name = "chkTotalCell"
        Me.chkTotalCell.Properties.Caption = "Total Cell"
        Me.chkTotalCell.Size = New System.Drawing.Size(142, 19)
        Me.chkTotalCell.TabIndex = 9
        '
        'chkCustomCell
        '
        Me.chkCustomCell.Location = New System.Drawing.Point(402, 187)
        Me.chkCustomCell.Name = "chkCustomCell"
        Me.chkCustomCell.Properties.Caption = "Custom Cell"
        Me.chkCustomCell.Size = New System.Drawing.Size(120, 19)
        Me.chkCustomCell.TabIndex = 10
        '
        'chkGrandTotalCell
        '
        Me.chkGrandTotalCell.Location = New System.Drawing.Point(402, 206)
        Me.chkGrandTotalCell.Name = "chkGrandTotalCell"
        Me.chkGrandTotalCell.Properties.Caption = "Grand Total Cell"
        Me.chkGrandTotalCell.Size = New System.Drawing.Size(142, 19)
        Me.chkGrandTotalCell.TabIndex = 11
        '
        'ForegroundColor
        '
        Me.ForegroundColor.EditValue = System.Drawing.Color.Black
        Me.ForegroundColor.Location = New System.Drawing.Point(122, 148)
        Me.ForegroundColor.Name = "ForegroundColor"
        Me.ForegroundColor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ForegroundColor.Size = New System.Drawing.Size(153, 20)
        Me.ForegroundColor.TabIndex = 4
        '
        'BackgroundColor1
        '
        Me.BackgroundColor1.EditValue = System.Drawing.Color.Empty
        Me.BackgroundColor1.Location = New System.Drawing.Point(122, 168)
        Me.BackgroundColor1.Name = "BackgroundColor1"
        Me.BackgroundColor1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.BackgroundColor1.Size = New System.Drawing.Size(153, 20)
        Me.BackgroundColor1.TabIndex = 5
        '
        'BackgroundColor2
        '
        Me.BackgroundColor2.EditValue = System.Drawing.Color.Empty
        Me.BackgroundColor2.Location = New System.Drawing.Point(122, 188)
        Me.BackgroundColor2.Name = "BackgroundColor2"
        Me.BackgroundColor2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.BackgroundColor2.Size = New System.Drawing.Size(153, 20)
        Me.BackgroundColor2.TabIndex = 6
        '
        'cboGradientMode
        '
        Me.cboGradientMode.EditValue = "None"
        Me.cboGradientMode.Location = New System.Drawing.Point(122, 208)
        Me.cboGradientMode.Name = "cboGradientMode"
        Me.cboGradientMode.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboGradientMode.Properties.Items.AddRange(New Object() {"None", "Vertical", "Horizontal", "BackwardDiagonal", "ForwardDiagonal"})
        Me.cboGradientMode.Size = New System.Drawing.Size(153, 20)
        Me.cboGradientMode.TabIndex = 7
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(529, 232)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 12
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(610, 232)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        '
        'LabelControl9
        '
        Me.LabelControl9.Location = New System.Drawing.Point(13, 232)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(64, 13)
        Me.LabelControl9.TabIndex = 141
        Me.LabelControl9.Text = "Border Color:"
        Me.LabelControl9.Visible = False
        '
        'BorderColor
        '
        Me.BorderColor.EditValue = System.Drawing.Color.Black
        Me.BorderColor.Location = New System.Drawing.Point(122, 228)
        Me.BorderColor.Name = "BorderColor"
        Me.BorderColor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.BorderColor.Size = New System.Drawing.Size(153, 20)
        Me.BorderColor.TabIndex = 142
        Me.BorderColor.Visible = False
        '
        'ExceptionHighlightForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(697, 267)
        Me.Controls.Add(Me.BorderColor)
        Me.Controls.Add(Me.LabelControl9)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.SamplePanel)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cboGradientMode)
        Me.Controls.Add(Me.BackgroundColor2)
        Me.Controls.Add(Me.BackgroundColor1)
        Me.Controls.Add(Me.ForegroundColor)
        Me.Controls.Add(Me.chkGrandTotalCell)
        Me.Controls.Add(Me.chkCustomCell)
        Me.Controls.Add(Me.chkTotalCell)
        Me.Controls.Add(Me.chkCell)
        Me.Controls.Add(Me.LabelControl8)
        Me.Controls.Add(Me.LabelControl7)
        Me.Controls.Add(Me.LabelControl6)
        Me.Controls.Add(Me.LabelControl5)
        Me.Controls.Add(Me.LabelControl4)
        Me.Controls.Add(Me.txtValue1)
        Me.Controls.Add(Me.txtValue2)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.cboOperator)
        Me.Controls.Add(Me.lblDataFieldName)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.lblAnd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExceptionHighlightForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Exception Highlight"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboOperator.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtValue2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtValue1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCell.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTotalCell.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCustomCell.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGrandTotalCell.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ForegroundColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BackgroundColor1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BackgroundColor2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboGradientMode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BorderColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents txtName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDataFieldName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboOperator As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtValue2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtValue1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblAnd As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkCell As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkTotalCell As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCustomCell As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkGrandTotalCell As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ForegroundColor As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents BackgroundColor1 As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents BackgroundColor2 As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents cboGradientMode As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents SamplePanel As System.Windows.Forms.Panel
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BorderColor As DevExpress.XtraEditors.ColorEdit
End Class
