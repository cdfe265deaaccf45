<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AskSQLEditorOrTextEditor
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
    'Do not modify it using the source code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AskSQLEditorOrTextEditor))
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.btnQueryBuilder = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnTextEditor = New DevExpress.XtraEditors.SimpleButton
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.LabelControl1.Location = New System.Drawing.Point(14, 15)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(65, 19)
        Me.LabelControl1.TabIndex = 4
        Me.LabelControl1.Text = "Modify in"
        '
        'btnQueryBuilder
        '
        Me.btnQueryBuilder.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.btnQueryBuilder.Appearance.Options.UseFont = True
        Me.btnQueryBuilder.Image = CType(resources.GetObject("btnQueryBuilder.Image"), System.Drawing.Image)
        Me.btnQueryBuilder.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnQueryBuilder.Location = New System.Drawing.Point(12, 48)
        Me.btnQueryBuilder.Name = "btnQueryBuilder"
        Me.btnQueryBuilder.Size = New System.Drawing.Size(264, 90)
        Me.btnQueryBuilder.TabIndex = 1
        Me.btnQueryBuilder.Text = "Full Query Builder"
        '
        'btnCancel
        '
        Me.btnCancel.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.btnCancel.Appearance.Options.UseFont = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(12, 242)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(264, 90)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        '
        'btnTextEditor
        '
        Me.btnTextEditor.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.btnTextEditor.Appearance.Options.UseFont = True
        Me.btnTextEditor.Image = CType(resources.GetObject("btnTextEditor.Image"), System.Drawing.Image)
        Me.btnTextEditor.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnTextEditor.Location = New System.Drawing.Point(12, 144)
        Me.btnTextEditor.Name = "btnTextEditor"
        Me.btnTextEditor.Size = New System.Drawing.Size(264, 90)
        Me.btnTextEditor.TabIndex = 2
        Me.btnTextEditor.Text = "Text Editor"
        '
        'AskSQLEditorOrTextEditor
        '
        Me.AcceptButton = Me.btnQueryBuilder
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(290, 347)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnTextEditor)
        Me.Controls.Add(Me.btnQueryBuilder)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AskSQLEditorOrTextEditor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Question?"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnQueryBuilder As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnTextEditor As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
End Class
