<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QuickQueryWizardForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(QuickQueryWizardForm))
        Me.BottomPanel = New System.Windows.Forms.Panel
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.lblChangeMode = New System.Windows.Forms.Label
        Me.RightArrow = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.LeftArrow = New System.Windows.Forms.Label
        Me.TopPanel = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TopRightPanel = New System.Windows.Forms.Panel
        Me.LeftPanel = New System.Windows.Forms.Panel
        Me.RightPanel = New System.Windows.Forms.Panel
        Me.QueryPanel = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.llAdvancedQueryBuilder = New System.Windows.Forms.LinkLabel
        Me.BottomPanel.SuspendLayout()
        Me.TopPanel.SuspendLayout()
        Me.TopRightPanel.SuspendLayout()
        Me.QueryPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'BottomPanel
        '
        Me.BottomPanel.BackColor = System.Drawing.Color.Transparent
        Me.BottomPanel.Controls.Add(Me.btnCancel)
        Me.BottomPanel.Controls.Add(Me.lblChangeMode)
        Me.BottomPanel.Controls.Add(Me.RightArrow)
        Me.BottomPanel.Controls.Add(Me.LeftArrow)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 533)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Size = New System.Drawing.Size(710, 95)
        Me.BottomPanel.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(611, 60)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        '
        'lblChangeMode
        '
        Me.lblChangeMode.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblChangeMode.Location = New System.Drawing.Point(0, 0)
        Me.lblChangeMode.Name = "lblChangeMode"
        Me.lblChangeMode.Size = New System.Drawing.Size(10, 95)
        Me.lblChangeMode.TabIndex = 2
        '
        'RightArrow
        '
        Me.RightArrow.ImageIndex = 2
        Me.RightArrow.ImageList = Me.ImageList1
        Me.RightArrow.Location = New System.Drawing.Point(375, 3)
        Me.RightArrow.Name = "RightArrow"
        Me.RightArrow.Size = New System.Drawing.Size(90, 90)
        Me.RightArrow.TabIndex = 1
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "LeftArrowUp.jpg")
        Me.ImageList1.Images.SetKeyName(1, "LeftArrowDown.jpg")
        Me.ImageList1.Images.SetKeyName(2, "RightArrowUp.jpg")
        Me.ImageList1.Images.SetKeyName(3, "RightArrowDown.jpg")
        '
        'LeftArrow
        '
        Me.LeftArrow.ImageIndex = 0
        Me.LeftArrow.ImageList = Me.ImageList1
        Me.LeftArrow.Location = New System.Drawing.Point(219, 3)
        Me.LeftArrow.Name = "LeftArrow"
        Me.LeftArrow.Size = New System.Drawing.Size(90, 90)
        Me.LeftArrow.TabIndex = 0
        '
        'TopPanel
        '
        Me.TopPanel.BackColor = System.Drawing.Color.Transparent
        Me.TopPanel.Controls.Add(Me.Panel1)
        Me.TopPanel.Controls.Add(Me.TopRightPanel)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = "TopPanel"
        Me.TopPanel.Size = New System.Drawing.Size(710, 100)
        Me.TopPanel.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(500, 100)
        Me.Panel1.TabIndex = 1
        '
        'TopRightPanel
        '
        Me.TopRightPanel.BackgroundImage = CType(resources.GetObject("TopRightPanel.BackgroundImage"), System.Drawing.Image)
        Me.TopRightPanel.Controls.Add(Me.Label1)
        Me.TopRightPanel.Controls.Add(Me.llAdvancedQueryBuilder)
        Me.TopRightPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TopRightPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopRightPanel.Name = "TopRightPanel"
        Me.TopRightPanel.Size = New System.Drawing.Size(710, 100)
        Me.TopRightPanel.TabIndex = 0
        '
        'LeftPanel
        '
        Me.LeftPanel.BackColor = System.Drawing.Color.Transparent
        Me.LeftPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftPanel.Location = New System.Drawing.Point(0, 100)
        Me.LeftPanel.Name = "LeftPanel"
        Me.LeftPanel.Size = New System.Drawing.Size(24, 433)
        Me.LeftPanel.TabIndex = 3
        '
        'RightPanel
        '
        Me.RightPanel.BackColor = System.Drawing.Color.Transparent
        Me.RightPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightPanel.Location = New System.Drawing.Point(686, 100)
        Me.RightPanel.Name = "RightPanel"
        Me.RightPanel.Size = New System.Drawing.Size(24, 433)
        Me.RightPanel.TabIndex = 4
        '
        'QueryPanel
        '
        Me.QueryPanel.BackColor = System.Drawing.Color.Transparent
        Me.QueryPanel.Controls.Add(Me.Panel2)
        Me.QueryPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.QueryPanel.Location = New System.Drawing.Point(24, 100)
        Me.QueryPanel.Name = "QueryPanel"
        Me.QueryPanel.Size = New System.Drawing.Size(662, 433)
        Me.QueryPanel.TabIndex = 5
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(662, 10)
        Me.Panel2.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(506, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(173, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Need to build an advanced Query?"
        '
        'llAdvancedQueryBuilder
        '
        Me.llAdvancedQueryBuilder.AutoSize = True
        Me.llAdvancedQueryBuilder.Location = New System.Drawing.Point(506, 81)
        Me.llAdvancedQueryBuilder.Name = "llAdvancedQueryBuilder"
        Me.llAdvancedQueryBuilder.Size = New System.Drawing.Size(159, 13)
        Me.llAdvancedQueryBuilder.TabIndex = 1
        Me.llAdvancedQueryBuilder.TabStop = True
        Me.llAdvancedQueryBuilder.Text = "Take me to the Dataset Builder!"
        '
        'QuickQueryWizardForm
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(710, 628)
        Me.Controls.Add(Me.QueryPanel)
        Me.Controls.Add(Me.RightPanel)
        Me.Controls.Add(Me.LeftPanel)
        Me.Controls.Add(Me.TopPanel)
        Me.Controls.Add(Me.BottomPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "QuickQueryWizardForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Quick Query Wizard"
        Me.BottomPanel.ResumeLayout(False)
        Me.TopPanel.ResumeLayout(False)
        Me.TopRightPanel.ResumeLayout(False)
        Me.TopRightPanel.PerformLayout()
        Me.QueryPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents TopPanel As System.Windows.Forms.Panel
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents RightPanel As System.Windows.Forms.Panel
    Friend WithEvents QueryPanel As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TopRightPanel As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents RightArrow As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents LeftArrow As System.Windows.Forms.Label
    Friend WithEvents lblChangeMode As System.Windows.Forms.Label
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents llAdvancedQueryBuilder As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
