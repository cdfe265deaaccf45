<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GetJoinTypeForm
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblJoin = New System.Windows.Forms.Label
        Me.rdoJoinType = New DevExpress.XtraEditors.RadioGroup
        Me.lblFromLevel = New System.Windows.Forms.Label
        Me.cboFromLevel = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblToLevel = New System.Windows.Forms.Label
        Me.cboToLevel = New DevExpress.XtraEditors.ComboBoxEdit
        Me.chkForceJoin = New DevExpress.XtraEditors.CheckEdit
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.rdoJoinType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFromLevel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboToLevel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkForceJoin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblJoin
        '
        Me.lblJoin.Location = New System.Drawing.Point(12, 9)
        Me.lblJoin.Name = "lblJoin"
        Me.lblJoin.Size = New System.Drawing.Size(400, 20)
        Me.lblJoin.TabIndex = 0
        '
        'rdoJoinType
        '
        Me.rdoJoinType.EditValue = 0
        Me.rdoJoinType.Location = New System.Drawing.Point(12, 32)
        Me.rdoJoinType.Name = "rdoJoinType"
        Me.rdoJoinType.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Only the rows where the joined fields are equal"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "All rows from the first table"), New DevExpress.XtraEditors.Controls.RadioGroupItem(2, "All rows from the second table"), New DevExpress.XtraEditors.Controls.RadioGroupItem(3, "Every combination of rows (cross join)"), New DevExpress.XtraEditors.Controls.RadioGroupItem(4, "The rows of both tables (union)")})
        Me.rdoJoinType.Size = New System.Drawing.Size(400, 110)
        Me.rdoJoinType.TabIndex = 1
        '
        'lblFromLevel
        '
        Me.lblFromLevel.Location = New System.Drawing.Point(12, 153)
        Me.lblFromLevel.Name = "lblFromLevel"
        Me.lblFromLevel.Size = New System.Drawing.Size(120, 20)
        Me.lblFromLevel.TabIndex = 2
        '
        'cboFromLevel
        '
        Me.cboFromLevel.Location = New System.Drawing.Point(138, 150)
        Me.cboFromLevel.Name = "cboFromLevel"
        Me.cboFromLevel.Properties.Items.AddRange(New Object() {"One", "Many"})
        Me.cboFromLevel.Size = New System.Drawing.Size(80, 20)
        Me.cboFromLevel.TabIndex = 3
        '
        'lblToLevel
        '
        Me.lblToLevel.Location = New System.Drawing.Point(12, 179)
        Me.lblToLevel.Name = "lblToLevel"
        Me.lblToLevel.Size = New System.Drawing.Size(120, 20)
        Me.lblToLevel.TabIndex = 4
        '
        'cboToLevel
        '
        Me.cboToLevel.Location = New System.Drawing.Point(138, 176)
        Me.cboToLevel.Name = "cboToLevel"
        Me.cboToLevel.Properties.Items.AddRange(New Object() {"One", "Many"})
        Me.cboToLevel.Size = New System.Drawing.Size(80, 20)
        Me.cboToLevel.TabIndex = 5
        '
        'chkForceJoin
        '
        Me.chkForceJoin.Location = New System.Drawing.Point(12, 205)
        Me.chkForceJoin.Name = "chkForceJoin"
        Me.chkForceJoin.Properties.Caption = "Always use this join"
        Me.chkForceJoin.Size = New System.Drawing.Size(200, 19)
        Me.chkForceJoin.TabIndex = 6
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(256, 235)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(337, 235)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        '
        'GetJoinTypeForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(424, 270)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.chkForceJoin)
        Me.Controls.Add(Me.cboToLevel)
        Me.Controls.Add(Me.lblToLevel)
        Me.Controls.Add(Me.cboFromLevel)
        Me.Controls.Add(Me.lblFromLevel)
        Me.Controls.Add(Me.rdoJoinType)
        Me.Controls.Add(Me.lblJoin)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GetJoinTypeForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Join Properties"
        CType(Me.rdoJoinType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFromLevel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboToLevel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkForceJoin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblJoin As System.Windows.Forms.Label
    Friend WithEvents rdoJoinType As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lblFromLevel As System.Windows.Forms.Label
    Friend WithEvents cboFromLevel As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblToLevel As System.Windows.Forms.Label
    Friend WithEvents cboToLevel As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents chkForceJoin As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
