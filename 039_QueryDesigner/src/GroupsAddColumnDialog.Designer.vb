<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GroupsAddColumnDialog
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
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GroupsAddColumnDialog))
      Me.pnlTop = New System.Windows.Forms.Panel
      Me.lblHeaderText = New DevExpress.XtraEditors.LabelControl
      Me.Label1 = New System.Windows.Forms.Label
      Me.lblHeaderDescription = New DevExpress.XtraEditors.LabelControl
      Me.txtColumnName = New DevExpress.XtraEditors.TextEdit
      Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
      Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
      Me.cboDataTypes = New DevExpress.XtraEditors.ComboBoxEdit
      Me.btnOK = New DevExpress.XtraEditors.SimpleButton
      Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
      Me.pnlTop.SuspendLayout()
      CType(Me.txtColumnName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.cboDataTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SuspendLayout()
      '
      'pnlTop
      '
      Me.pnlTop.BackColor = System.Drawing.Color.White
      Me.pnlTop.Controls.Add(Me.lblHeaderDescription)
      Me.pnlTop.Controls.Add(Me.Label1)
      Me.pnlTop.Controls.Add(Me.lblHeaderText)
      Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
      Me.pnlTop.Location = New System.Drawing.Point(0, 0)
      Me.pnlTop.Name = "pnlTop"
      Me.pnlTop.Size = New System.Drawing.Size(328, 52)
      Me.pnlTop.TabIndex = 1
      '
      'lblHeaderText
      '
      Me.lblHeaderText.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
      Me.lblHeaderText.Appearance.Options.UseFont = True
      Me.lblHeaderText.Location = New System.Drawing.Point(45, 8)
      Me.lblHeaderText.Name = "lblHeaderText"
      Me.lblHeaderText.Size = New System.Drawing.Size(79, 13)
      Me.lblHeaderText.TabIndex = 0
      Me.lblHeaderText.Text = "Group Column"
      '
      'Label1
      '
      Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
      Me.Label1.Location = New System.Drawing.Point(6, 8)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(30, 30)
      Me.Label1.TabIndex = 4
      '
      'lblHeaderDescription
      '
      Me.lblHeaderDescription.Location = New System.Drawing.Point(45, 26)
      Me.lblHeaderDescription.Name = "lblHeaderDescription"
      Me.lblHeaderDescription.Size = New System.Drawing.Size(212, 13)
      Me.lblHeaderDescription.TabIndex = 5
      Me.lblHeaderDescription.Text = "Enter the group column name and data type"
      '
      'txtColumnName
      '
      Me.txtColumnName.Location = New System.Drawing.Point(87, 75)
      Me.txtColumnName.Name = "txtColumnName"
      Me.txtColumnName.Size = New System.Drawing.Size(229, 20)
      Me.txtColumnName.TabIndex = 0
      '
      'LabelControl2
      '
      Me.LabelControl2.Location = New System.Drawing.Point(9, 78)
      Me.LabelControl2.Name = "LabelControl2"
      Me.LabelControl2.Size = New System.Drawing.Size(69, 13)
      Me.LabelControl2.TabIndex = 3
      Me.LabelControl2.Text = "Column Name:"
      '
      'LabelControl3
      '
      Me.LabelControl3.Location = New System.Drawing.Point(9, 114)
      Me.LabelControl3.Name = "LabelControl3"
      Me.LabelControl3.Size = New System.Drawing.Size(54, 13)
      Me.LabelControl3.TabIndex = 4
      Me.LabelControl3.Text = "Data Type:"
      '
      'cboDataTypes
      '
      Me.cboDataTypes.EditValue = "String"
      Me.cboDataTypes.Location = New System.Drawing.Point(87, 111)
      Me.cboDataTypes.Name = "cboDataTypes"
      Me.cboDataTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
      Me.cboDataTypes.Properties.ImmediatePopup = True
      Me.cboDataTypes.Properties.Items.AddRange(New Object() {"String", "Integer", "Decimal", "Date"})
      Me.cboDataTypes.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
      Me.cboDataTypes.Size = New System.Drawing.Size(229, 20)
      Me.cboDataTypes.TabIndex = 1
      '
      'btnOK
      '
      Me.btnOK.Location = New System.Drawing.Point(160, 158)
      Me.btnOK.Name = "btnOK"
      Me.btnOK.Size = New System.Drawing.Size(75, 23)
      Me.btnOK.TabIndex = 2
      Me.btnOK.Text = "OK"
      '
      'btnCancel
      '
      Me.btnCancel.Location = New System.Drawing.Point(241, 158)
      Me.btnCancel.Name = "btnCancel"
      Me.btnCancel.Size = New System.Drawing.Size(75, 23)
      Me.btnCancel.TabIndex = 3
      Me.btnCancel.Text = "Cancel"
      '
      'GroupsAddColumnDialog
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(328, 194)
      Me.Controls.Add(Me.btnCancel)
      Me.Controls.Add(Me.btnOK)
      Me.Controls.Add(Me.cboDataTypes)
      Me.Controls.Add(Me.LabelControl3)
      Me.Controls.Add(Me.LabelControl2)
      Me.Controls.Add(Me.txtColumnName)
      Me.Controls.Add(Me.pnlTop)
      Me.Name = "GroupsAddColumnDialog"
      Me.Text = "Group Column Editor"
      Me.pnlTop.ResumeLayout(False)
      Me.pnlTop.PerformLayout()
      CType(Me.txtColumnName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.cboDataTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
   Friend WithEvents pnlTop As System.Windows.Forms.Panel
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents lblHeaderText As DevExpress.XtraEditors.LabelControl
   Friend WithEvents lblHeaderDescription As DevExpress.XtraEditors.LabelControl
   Friend WithEvents txtColumnName As DevExpress.XtraEditors.TextEdit
   Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
   Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
   Friend WithEvents cboDataTypes As DevExpress.XtraEditors.ComboBoxEdit
   Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
   Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
End Class
