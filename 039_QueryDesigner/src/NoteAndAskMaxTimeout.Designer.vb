<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NoteAndAskMaxTimeout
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
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NoteAndAskMaxTimeout))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.WaitTime = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.chkDontAskMeAgain = New DevExpress.XtraEditors.CheckEdit()
        Me.btnOkButton = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancelButton = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.WaitTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDontAskMeAgain.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(288, 35)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please note:  Depending on the size of the query and your server, this operation " & _
            "could take a while.  "
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(288, 35)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "What is the maximum amount of time you would like to wait for a resultset?"
        '
        'WaitTime
        '
        Me.WaitTime.Location = New System.Drawing.Point(13, 83)
        Me.WaitTime.Maximum = New Decimal(New Integer() {15000, 0, 0, 0})
        Me.WaitTime.Name = "WaitTime"
        Me.WaitTime.Size = New System.Drawing.Size(62, 21)
        ToolTipTitleItem1.Text = "Command Timeout"
        ToolTipItem1.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem1.Appearance.Options.UseImage = True
        ToolTipItem1.Image = CType(resources.GetObject("ToolTipItem2.Image"), System.Drawing.Image)
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Enter the maximum number of seconds to wait for this command to complete.  (Enter" & _
            " 0 for unlimited wait time). " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ple" & _
            "ase note: Some database systems do not support the command timeout feature."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.ToolTipController1.SetSuperTip(Me.WaitTime, SuperToolTip1)
        Me.WaitTime.TabIndex = 2
        Me.WaitTime.Value = New Decimal(New Integer() {120, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(79, 87)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "seconds"
        '
        'chkDontAskMeAgain
        '
        Me.chkDontAskMeAgain.Location = New System.Drawing.Point(11, 114)
        Me.chkDontAskMeAgain.Name = "chkDontAskMeAgain"
        Me.chkDontAskMeAgain.Properties.Caption = "Don't ask me this again..."
        Me.chkDontAskMeAgain.Size = New System.Drawing.Size(168, 19)
        Me.chkDontAskMeAgain.TabIndex = 6
        '
        'btnOkButton
        '
        Me.btnOkButton.Location = New System.Drawing.Point(158, 81)
        Me.btnOkButton.Name = "btnOkButton"
        Me.btnOkButton.Size = New System.Drawing.Size(75, 23)
        Me.btnOkButton.TabIndex = 7
        Me.btnOkButton.Text = "OK"
        '
        'btnCancelButton
        '
        Me.btnCancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelButton.Location = New System.Drawing.Point(239, 80)
        Me.btnCancelButton.Name = "btnCancelButton"
        Me.btnCancelButton.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelButton.TabIndex = 8
        Me.btnCancelButton.Text = "Cancel"
        '
        'NoteAndAskMaxTimeout
        '
        Me.AcceptButton = Me.btnOkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(323, 140)
        Me.Controls.Add(Me.btnCancelButton)
        Me.Controls.Add(Me.btnOkButton)
        Me.Controls.Add(Me.chkDontAskMeAgain)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.WaitTime)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NoteAndAskMaxTimeout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Note"
        CType(Me.WaitTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDontAskMeAgain.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents WaitTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents chkDontAskMeAgain As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnOkButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancelButton As DevExpress.XtraEditors.SimpleButton
End Class
