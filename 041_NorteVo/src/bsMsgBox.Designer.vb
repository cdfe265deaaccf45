<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class bsMsgBox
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(bsMsgBox))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblIcon = New System.Windows.Forms.Label()
        Me.btnNo = New DevExpress.XtraEditors.SimpleButton()
        Me.btnYes = New DevExpress.XtraEditors.SimpleButton()
        Me.pBottom = New System.Windows.Forms.Panel()
        Me.llClipboard = New System.Windows.Forms.LinkLabel()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pHeader = New System.Windows.Forms.Panel()
        Me.pRight = New System.Windows.Forms.Panel()
        Me.pMain = New System.Windows.Forms.Panel()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.pBottom.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Exclamation48.gif")
        Me.ImageList1.Images.SetKeyName(1, "Question2_48.gif")
        Me.ImageList1.Images.SetKeyName(2, "Information48.gif")
        '
        'lblIcon
        '
        Me.lblIcon.ImageIndex = 2
        Me.lblIcon.ImageList = Me.ImageList1
        Me.lblIcon.Location = New System.Drawing.Point(5, 6)
        Me.lblIcon.Name = "lblIcon"
        Me.lblIcon.Size = New System.Drawing.Size(60, 60)
        Me.lblIcon.TabIndex = 0
        '
        'btnNo
        '
        Me.btnNo.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnNo.Location = New System.Drawing.Point(12, 5)
        Me.btnNo.Name = "btnNo"
        Me.btnNo.Size = New System.Drawing.Size(75, 23)
        Me.btnNo.TabIndex = 7
        Me.btnNo.Text = "No"
        '
        'btnYes
        '
        Me.btnYes.Location = New System.Drawing.Point(61, 6)
        Me.btnYes.Name = "btnYes"
        Me.btnYes.Size = New System.Drawing.Size(75, 23)
        Me.btnYes.TabIndex = 6
        Me.btnYes.Text = "Yes"
        '
        'pBottom
        '
        Me.pBottom.Controls.Add(Me.llClipboard)
        Me.pBottom.Controls.Add(Me.btnCancel)
        Me.pBottom.Controls.Add(Me.btnOK)
        Me.pBottom.Controls.Add(Me.btnYes)
        Me.pBottom.Controls.Add(Me.btnNo)
        Me.pBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pBottom.Location = New System.Drawing.Point(0, 74)
        Me.pBottom.Name = "pBottom"
        Me.pBottom.Size = New System.Drawing.Size(436, 40)
        Me.pBottom.TabIndex = 8
        '
        'llClipboard
        '
        Me.llClipboard.AutoSize = True
        Me.llClipboard.Font = New System.Drawing.Font("Tahoma", 7.0!)
        Me.llClipboard.LinkColor = System.Drawing.Color.Black
        Me.llClipboard.Location = New System.Drawing.Point(346, 23)
        Me.llClipboard.Name = "llClipboard"
        Me.llClipboard.Size = New System.Drawing.Size(87, 12)
        Me.llClipboard.TabIndex = 10
        Me.llClipboard.TabStop = True
        Me.llClipboard.Text = "Copy to clipboard"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(204, 6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(124, 5)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "OK"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblIcon)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(69, 74)
        Me.Panel2.TabIndex = 9
        '
        'pHeader
        '
        Me.pHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pHeader.Location = New System.Drawing.Point(69, 0)
        Me.pHeader.Name = "pHeader"
        Me.pHeader.Size = New System.Drawing.Size(367, 18)
        Me.pHeader.TabIndex = 10
        '
        'pRight
        '
        Me.pRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pRight.Location = New System.Drawing.Point(415, 18)
        Me.pRight.Name = "pRight"
        Me.pRight.Size = New System.Drawing.Size(21, 56)
        Me.pRight.TabIndex = 11
        '
        'pMain
        '
        Me.pMain.Controls.Add(Me.lblMessage)
        Me.pMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pMain.Location = New System.Drawing.Point(69, 18)
        Me.pMain.Name = "pMain"
        Me.pMain.Size = New System.Drawing.Size(346, 56)
        Me.pMain.TabIndex = 12
        '
        'lblMessage
        '
        Me.lblMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMessage.Location = New System.Drawing.Point(0, 0)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(346, 56)
        Me.lblMessage.TabIndex = 13
        '
        'bsMsgBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(436, 114)
        Me.Controls.Add(Me.pMain)
        Me.Controls.Add(Me.pRight)
        Me.Controls.Add(Me.pHeader)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pBottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "bsMsgBox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "bsMsgBox"
        Me.pBottom.ResumeLayout(False)
        Me.pBottom.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.pMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lblIcon As System.Windows.Forms.Label
    Friend WithEvents btnNo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnYes As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pBottom As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pHeader As System.Windows.Forms.Panel
    Friend WithEvents pRight As System.Windows.Forms.Panel
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pMain As System.Windows.Forms.Panel
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents llClipboard As System.Windows.Forms.LinkLabel
End Class
