Partial Class SohoForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SohoForm))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Key1 = New System.Windows.Forms.TextBox()
        Me.Key2 = New System.Windows.Forms.TextBox()
        Me.Key3 = New System.Windows.Forms.TextBox()
        Me.Key4 = New System.Windows.Forms.TextBox()
        Me.Key5 = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblHelp = New System.Windows.Forms.Label()
        Me.lblTRIAL = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(480, 300)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Key1
        '
        Me.Key1.Location = New System.Drawing.Point(16, 184)
        Me.Key1.Name = "Key1"
        Me.Key1.Size = New System.Drawing.Size(56, 20)
        Me.Key1.TabIndex = 0
        Me.Key1.Text = ""
        '
        'Key2
        '
        Me.Key2.Location = New System.Drawing.Point(88, 184)
        Me.Key2.Name = "Key2"
        Me.Key2.Size = New System.Drawing.Size(56, 20)
        Me.Key2.TabIndex = 1
        Me.Key2.Text = ""
        '
        'Key3
        '
        Me.Key3.Location = New System.Drawing.Point(160, 184)
        Me.Key3.Name = "Key3"
        Me.Key3.Size = New System.Drawing.Size(56, 20)
        Me.Key3.TabIndex = 2
        Me.Key3.Text = ""
        '
        'Key4
        '
        Me.Key4.Location = New System.Drawing.Point(232, 184)
        Me.Key4.Name = "Key4"
        Me.Key4.Size = New System.Drawing.Size(56, 20)
        Me.Key4.TabIndex = 3
        Me.Key4.Text = ""
        '
        'Key5
        '
        Me.Key5.Location = New System.Drawing.Point(304, 184)
        Me.Key5.Name = "Key5"
        Me.Key5.Size = New System.Drawing.Size(56, 20)
        Me.Key5.TabIndex = 4
        Me.Key5.Text = ""
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(296, 264)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(384, 264)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(16, 240)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(296, 16)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "If you need a valid serial number, please"
        '
        'lblHelp
        '
        Me.lblHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.lblHelp.Image = CType(resources.GetObject("lblHelp.Image"), System.Drawing.Image)
        Me.lblHelp.Location = New System.Drawing.Point(440, 104)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.Size = New System.Drawing.Size(32, 48)
        Me.lblHelp.TabIndex = 11
        '
        'lblTRIAL
        '
        Me.lblTRIAL.BackColor = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.lblTRIAL.ForeColor = System.Drawing.Color.Red
        Me.lblTRIAL.Location = New System.Drawing.Point(16, 208)
        Me.lblTRIAL.Name = "lblTRIAL"
        Me.lblTRIAL.Size = New System.Drawing.Size(296, 16)
        Me.lblTRIAL.TabIndex = 12
        Me.lblTRIAL.Text = "** DEFAULT TRIAL KEY - Just click OK to try it out!"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(16, 256)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(264, 16)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "e-mail us at:  support@vendor.example"
        '
        'SohoForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(480, 301)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblTRIAL)
        Me.Controls.Add(Me.lblHelp)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Key5)
        Me.Controls.Add(Me.Key4)
        Me.Controls.Add(Me.Key3)
        Me.Controls.Add(Me.Key2)
        Me.Controls.Add(Me.Key1)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SohoForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BlueSky Integration Studio"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblHelp As System.Windows.Forms.Label
    Friend WithEvents Key1 As System.Windows.Forms.TextBox
    Friend WithEvents Key2 As System.Windows.Forms.TextBox
    Friend WithEvents Key3 As System.Windows.Forms.TextBox
    Friend WithEvents Key4 As System.Windows.Forms.TextBox
    Friend WithEvents Key5 As System.Windows.Forms.TextBox
    Friend WithEvents lblTRIAL As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
