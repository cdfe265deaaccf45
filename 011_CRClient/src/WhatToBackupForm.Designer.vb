Partial Public Class WhatToBackupForm
    Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents txtWhatToBackup As System.Windows.Forms.TextBox
	Friend WithEvents lblServerName As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(WhatToBackupForm))
		Me.btnOK = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		Me.txtWhatToBackup = New System.Windows.Forms.TextBox
		Me.lblServerName = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'btnOK
		'
		Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnOK.Location = New System.Drawing.Point(500, 416)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(100, 23)
		Me.btnOK.TabIndex = 0
		Me.btnOK.Text = "Close"
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(16, 64)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(72, 16)
		Me.Label1.TabIndex = 1
		Me.Label1.Text = "Server:"
		'
		'txtWhatToBackup
		'
		Me.txtWhatToBackup.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtWhatToBackup.Location = New System.Drawing.Point(16, 128)
		Me.txtWhatToBackup.Multiline = True
		Me.txtWhatToBackup.Name = "txtWhatToBackup"
		Me.txtWhatToBackup.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.txtWhatToBackup.Size = New System.Drawing.Size(584, 276)
		Me.txtWhatToBackup.TabIndex = 2
		Me.txtWhatToBackup.Text = ""
		Me.txtWhatToBackup.WordWrap = False
		'
		'lblServerName
		'
		Me.lblServerName.BackColor = System.Drawing.Color.White
		Me.lblServerName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblServerName.Location = New System.Drawing.Point(92, 60)
		Me.lblServerName.Name = "lblServerName"
		Me.lblServerName.Size = New System.Drawing.Size(508, 20)
		Me.lblServerName.TabIndex = 3
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(16, 92)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(584, 36)
		Me.Label2.TabIndex = 4
		Me.Label2.Text = "Please backup the directories listed below on regular basis.  These directories c" & _
			"ontain the base system configuration files and all server job designs and execut" & _
			"able program files."
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.Color.White
		Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Panel1.Controls.Add(Me.Label3)
		Me.Panel1.Controls.Add(Me.Label4)
		Me.Panel1.Controls.Add(Me.Label9)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel1.Location = New System.Drawing.Point(0, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(614, 48)
		Me.Panel1.TabIndex = 5
		'
		'Label4
		'
		Me.Label4.ForeColor = System.Drawing.Color.Blue
		Me.Label4.Location = New System.Drawing.Point(68, 12)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(476, 28)
		Me.Label4.TabIndex = 5
		Me.Label4.Text = "Generates a backup report from the current server address."
		'
		'Label9
		'
		Me.Label9.Dock = System.Windows.Forms.DockStyle.Right
		Me.Label9.Image = CType(resources.GetObject("Label9.Image"), System.Drawing.Image)
		Me.Label9.Location = New System.Drawing.Point(575, 0)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(35, 44)
		Me.Label9.TabIndex = 4
		'
		'Label3
		'
		Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
		Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
		Me.Label3.Location = New System.Drawing.Point(0, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(56, 44)
		Me.Label3.TabIndex = 6
		'
		'WhatToBackupForm
		'
		Me.AcceptButton = Me.btnOK
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.btnOK
		Me.ClientSize = New System.Drawing.Size(614, 451)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.lblServerName)
		Me.Controls.Add(Me.txtWhatToBackup)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.btnOK)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "WhatToBackupForm"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "What to backup"
		Me.Panel1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
End Class
