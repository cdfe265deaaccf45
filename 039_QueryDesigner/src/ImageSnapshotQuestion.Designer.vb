<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImageSnapshotQuestion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImageSnapshotQuestion))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblIcon = New System.Windows.Forms.Label
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.btnChart = New DevExpress.XtraEditors.SimpleButton
        Me.btnGrid = New DevExpress.XtraEditors.SimpleButton
        Me.btnBoth = New DevExpress.XtraEditors.SimpleButton
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Exclamation_Icon.gif")
        Me.ImageList1.Images.SetKeyName(1, "Question_Icon.gif")
        Me.ImageList1.Images.SetKeyName(2, "Information_Icon.gif")
        '
        'lblIcon
        '
        Me.lblIcon.ImageIndex = 1
        Me.lblIcon.ImageList = Me.ImageList1
        Me.lblIcon.Location = New System.Drawing.Point(12, 9)
        Me.lblIcon.Name = "lblIcon"
        Me.lblIcon.Size = New System.Drawing.Size(48, 48)
        Me.lblIcon.TabIndex = 1
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(80, 20)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(112, 13)
        Me.LabelControl1.TabIndex = 2
        Me.LabelControl1.Text = "Would you like to copy:"
        '
        'btnChart
        '
        Me.btnChart.Image = CType(resources.GetObject("btnChart.Image"), System.Drawing.Image)
        Me.btnChart.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnChart.Location = New System.Drawing.Point(80, 55)
        Me.btnChart.Name = "btnChart"
        Me.btnChart.Size = New System.Drawing.Size(70, 70)
        Me.btnChart.TabIndex = 0
        '
        'btnGrid
        '
        Me.btnGrid.Image = CType(resources.GetObject("btnGrid.Image"), System.Drawing.Image)
        Me.btnGrid.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnGrid.Location = New System.Drawing.Point(174, 55)
        Me.btnGrid.Name = "btnGrid"
        Me.btnGrid.Size = New System.Drawing.Size(70, 70)
        Me.btnGrid.TabIndex = 1
        '
        'btnBoth
        '
        Me.btnBoth.Image = CType(resources.GetObject("btnBoth.Image"), System.Drawing.Image)
        Me.btnBoth.Location = New System.Drawing.Point(265, 55)
        Me.btnBoth.Name = "btnBoth"
        Me.btnBoth.Size = New System.Drawing.Size(70, 70)
        Me.btnBoth.TabIndex = 2
        Me.btnBoth.Text = "SimpleButton3"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(91, 131)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(48, 13)
        Me.LabelControl2.TabIndex = 6
        Me.LabelControl2.Text = "The Chart"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(187, 131)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(40, 13)
        Me.LabelControl3.TabIndex = 7
        Me.LabelControl3.Text = "The Grid"
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(288, 131)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(22, 13)
        Me.LabelControl4.TabIndex = 8
        Me.LabelControl4.Text = "Both"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(171, 163)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        '
        'ImageSnapshotQuestion
        '
        Me.AcceptButton = Me.btnChart
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(404, 198)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.LabelControl4)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.btnBoth)
        Me.Controls.Add(Me.btnGrid)
        Me.Controls.Add(Me.btnChart)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.lblIcon)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ImageSnapshotQuestion"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Question"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lblIcon As System.Windows.Forms.Label
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnChart As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnGrid As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnBoth As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
End Class
