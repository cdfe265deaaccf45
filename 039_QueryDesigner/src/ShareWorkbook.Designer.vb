<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShareWorkbook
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ShareWorkbook))
        Dim resource As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnRemoveAllR = New DevExpress.XtraEditors.SimpleButton()
        Me.btnRemoveOneR = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSelectAllR = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSelectOneR = New DevExpress.XtraEditors.SimpleButton()
        Me.slUsers = New System.Windows.Forms.ListBox()
        Me.alUsers = New System.Windows.Forms.ListBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(105, 8)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(87, 28)
        Me.btnCancel.TabIndex = 41
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(3, 8)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(87, 28)
        Me.btnOK.TabIndex = 40
        Me.btnOK.Text = "OK"
        '
        'Panel1
        '
        Me.ToolTipController1.SetAllowHtmlText(Me.Panel1, DevExpress.Utils.DefaultBoolean.[True])
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(499, 49)
        Me.ToolTipController1.SetSuperTip(Me.Panel1, Nothing)
        Me.Panel1.TabIndex = 39
        '
        'Label3
        '
        Me.ToolTipController1.SetAllowHtmlText(Me.Label3, DevExpress.Utils.DefaultBoolean.[True])
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(65, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(381, 17)
        Me.ToolTipController1.SetSuperTip(Me.Label3, Nothing)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Share your workbook with other users in the ValtaTec system"
        '
        'Label9
        '
        Me.ToolTipController1.SetAllowHtmlText(Me.Label9, DevExpress.Utils.DefaultBoolean.[True])
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(63, 4)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(156, 24)
        Me.ToolTipController1.SetSuperTip(Me.Label9, Nothing)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "Share Workbook"
        '
        'Label1
        '
        Me.ToolTipController1.SetAllowHtmlText(Me.Label1, DevExpress.Utils.DefaultBoolean.[True])
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(8, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 39)
        Me.ToolTipController1.SetSuperTip(Me.Label1, Nothing)
        Me.Label1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.Location = New System.Drawing.Point(458, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 37)
        ToolTipTitleItem1.Text = "Share Workbook"
        ToolTipItem2.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem2.Appearance.Options.UseImage = True
        ToolTipItem2.Image = CType(resources.GetObject("ToolTipItem2.Image"), System.Drawing.Image)
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Select the user(s) that you want to share this workbook with.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sharing a workbook on" & _
            "ly allows the user to open and interact with the reports, but they cannot save a" & _
            "ny changes. "
        resource.Items.Add(ToolTipTitleItem1)
        resource.Items.Add(ToolTipItem2)
        resource.OwnerAllowHtmlText = False
        Me.ToolTipController1.SetSuperTip(Me.Label2, resource)
        Me.Label2.TabIndex = 5
        '
        'btnRemoveAllR
        '
        Me.btnRemoveAllR.Location = New System.Drawing.Point(231, 244)
        Me.btnRemoveAllR.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnRemoveAllR.Name = "btnRemoveAllR"
        Me.btnRemoveAllR.Size = New System.Drawing.Size(42, 28)
        Me.btnRemoveAllR.TabIndex = 38
        Me.btnRemoveAllR.Text = "<<"
        '
        'btnRemoveOneR
        '
        Me.btnRemoveOneR.Location = New System.Drawing.Point(231, 208)
        Me.btnRemoveOneR.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnRemoveOneR.Name = "btnRemoveOneR"
        Me.btnRemoveOneR.Size = New System.Drawing.Size(42, 28)
        Me.btnRemoveOneR.TabIndex = 37
        Me.btnRemoveOneR.Text = "<"
        '
        'btnSelectAllR
        '
        Me.btnSelectAllR.Location = New System.Drawing.Point(231, 145)
        Me.btnSelectAllR.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSelectAllR.Name = "btnSelectAllR"
        Me.btnSelectAllR.Size = New System.Drawing.Size(42, 28)
        Me.btnSelectAllR.TabIndex = 36
        Me.btnSelectAllR.Text = ">>"
        '
        'btnSelectOneR
        '
        Me.btnSelectOneR.Location = New System.Drawing.Point(231, 110)
        Me.btnSelectOneR.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSelectOneR.Name = "btnSelectOneR"
        Me.btnSelectOneR.Size = New System.Drawing.Size(42, 28)
        Me.btnSelectOneR.TabIndex = 35
        Me.btnSelectOneR.Text = ">"
        '
        'slUsers
        '
        Me.ToolTipController1.SetAllowHtmlText(Me.slUsers, DevExpress.Utils.DefaultBoolean.[True])
        Me.slUsers.FormattingEnabled = True
        Me.slUsers.ItemHeight = 16
        Me.slUsers.Location = New System.Drawing.Point(285, 90)
        Me.slUsers.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.slUsers.Name = "slUsers"
        Me.slUsers.Size = New System.Drawing.Size(193, 324)
        Me.ToolTipController1.SetSuperTip(Me.slUsers, Nothing)
        Me.slUsers.TabIndex = 32
        '
        'alUsers
        '
        Me.ToolTipController1.SetAllowHtmlText(Me.alUsers, DevExpress.Utils.DefaultBoolean.[True])
        Me.alUsers.FormattingEnabled = True
        Me.alUsers.ItemHeight = 16
        Me.alUsers.Location = New System.Drawing.Point(24, 90)
        Me.alUsers.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.alUsers.Name = "alUsers"
        Me.alUsers.Size = New System.Drawing.Size(193, 324)
        Me.ToolTipController1.SetSuperTip(Me.alUsers, Nothing)
        Me.alUsers.TabIndex = 31
        '
        'Label10
        '
        Me.ToolTipController1.SetAllowHtmlText(Me.Label10, DevExpress.Utils.DefaultBoolean.[True])
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(21, 70)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(101, 17)
        Me.ToolTipController1.SetSuperTip(Me.Label10, Nothing)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "Available Users:"
        '
        'Label11
        '
        Me.ToolTipController1.SetAllowHtmlText(Me.Label11, DevExpress.Utils.DefaultBoolean.[True])
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(281, 70)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(101, 17)
        Me.ToolTipController1.SetSuperTip(Me.Label11, Nothing)
        Me.Label11.TabIndex = 34
        Me.Label11.Text = "Selected Users:"
        '
        'Panel2
        '
        Me.ToolTipController1.SetAllowHtmlText(Me.Panel2, DevExpress.Utils.DefaultBoolean.[True])
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 431)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(499, 46)
        Me.ToolTipController1.SetSuperTip(Me.Panel2, Nothing)
        Me.Panel2.TabIndex = 42
        '
        'Panel3
        '
        Me.ToolTipController1.SetAllowHtmlText(Me.Panel3, DevExpress.Utils.DefaultBoolean.[True])
        Me.Panel3.Controls.Add(Me.btnOK)
        Me.Panel3.Controls.Add(Me.btnCancel)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(285, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(214, 46)
        Me.ToolTipController1.SetSuperTip(Me.Panel3, Nothing)
        Me.Panel3.TabIndex = 0
        '
        'ShareWorkbook
        '
        Me.ToolTipController1.SetAllowHtmlText(Me, DevExpress.Utils.DefaultBoolean.[True])
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(499, 477)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnRemoveAllR)
        Me.Controls.Add(Me.btnRemoveOneR)
        Me.Controls.Add(Me.btnSelectAllR)
        Me.Controls.Add(Me.btnSelectOneR)
        Me.Controls.Add(Me.slUsers)
        Me.Controls.Add(Me.alUsers)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ShareWorkbook"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ToolTipController1.SetSuperTip(Me, Nothing)
        Me.Text = "Share"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnRemoveAllR As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnRemoveOneR As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSelectAllR As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSelectOneR As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents slUsers As System.Windows.Forms.ListBox
    Friend WithEvents alUsers As System.Windows.Forms.ListBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
End Class
