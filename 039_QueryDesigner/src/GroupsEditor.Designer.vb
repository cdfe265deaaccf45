<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GroupsEditor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GroupsEditor))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboCategories = New DevExpress.XtraEditors.ComboBoxEdit
        Me.txtGroupDesc = New DevExpress.XtraEditors.TextEdit
        Me.txtGroupName = New DevExpress.XtraEditors.TextEdit
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkIsPublic = New DevExpress.XtraEditors.CheckEdit
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.pnlToolbar = New DevExpress.XtraEditors.PanelControl
        Me.grd = New DevExpress.XtraGrid.GridControl
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnAddColumn = New DevExpress.XtraEditors.SimpleButton
        Me.btnRemoveColumn = New DevExpress.XtraEditors.SimpleButton
        Me.pnlTop.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.cboCategories.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGroupDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGroupName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsPublic.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        CType(Me.pnlToolbar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlToolbar.SuspendLayout()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.Controls.Add(Me.Panel3)
        Me.pnlTop.Controls.Add(Me.cboCategories)
        Me.pnlTop.Controls.Add(Me.txtGroupDesc)
        Me.pnlTop.Controls.Add(Me.txtGroupName)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Controls.Add(Me.chkIsPublic)
        Me.pnlTop.Controls.Add(Me.LabelControl3)
        Me.pnlTop.Controls.Add(Me.LabelControl2)
        Me.pnlTop.Controls.Add(Me.LabelControl1)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(737, 72)
        Me.pnlTop.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(699, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(38, 72)
        Me.Panel3.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.Location = New System.Drawing.Point(4, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 30)
        Me.Label2.TabIndex = 5
        '
        'cboCategories
        '
        Me.cboCategories.Location = New System.Drawing.Point(451, 15)
        Me.cboCategories.Name = "cboCategories"
        Me.cboCategories.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCategories.Size = New System.Drawing.Size(193, 20)
        Me.cboCategories.TabIndex = 2
        '
        'txtGroupDesc
        '
        Me.txtGroupDesc.Location = New System.Drawing.Point(118, 41)
        Me.txtGroupDesc.Name = "txtGroupDesc"
        Me.txtGroupDesc.Size = New System.Drawing.Size(253, 20)
        Me.txtGroupDesc.TabIndex = 1
        '
        'txtGroupName
        '
        Me.txtGroupName.Location = New System.Drawing.Point(118, 15)
        Me.txtGroupName.Name = "txtGroupName"
        Me.txtGroupName.Size = New System.Drawing.Size(253, 20)
        Me.txtGroupName.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(6, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 30)
        Me.Label1.TabIndex = 4
        '
        'chkIsPublic
        '
        Me.chkIsPublic.Location = New System.Drawing.Point(390, 41)
        Me.chkIsPublic.Name = "chkIsPublic"
        Me.chkIsPublic.Properties.Caption = "Is Public"
        Me.chkIsPublic.Size = New System.Drawing.Size(88, 19)
        ToolTipTitleItem1.Text = "Is Public"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Do you want to make this custom grouping available to all BlueSky users?"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem4)
        Me.chkIsPublic.SuperTip = SuperToolTip1
        Me.chkIsPublic.TabIndex = 3
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(392, 17)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(52, 13)
        Me.LabelControl3.TabIndex = 2
        Me.LabelControl3.Text = "Category: "
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(53, 43)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(60, 13)
        Me.LabelControl2.TabIndex = 1
        Me.LabelControl2.Text = "Description: "
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(53, 17)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(34, 13)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Name: "
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.btnCancel)
        Me.pnlBottom.Controls.Add(Me.btnOK)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 501)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(737, 39)
        Me.pnlBottom.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(633, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(552, 8)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 72)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(6, 429)
        Me.Panel1.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(731, 72)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(6, 429)
        Me.Panel2.TabIndex = 3
        '
        'pnlToolbar
        '
        Me.pnlToolbar.Controls.Add(Me.btnRemoveColumn)
        Me.pnlToolbar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlToolbar.Location = New System.Drawing.Point(6, 72)
        Me.pnlToolbar.Name = "pnlToolbar"
        Me.pnlToolbar.Size = New System.Drawing.Size(725, 40)
        Me.pnlToolbar.TabIndex = 5
        '
        'grd
        '
        Me.grd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grd.Location = New System.Drawing.Point(6, 112)
        Me.grd.MainView = Me.GridView1
        Me.grd.Name = "grd"
        Me.grd.Size = New System.Drawing.Size(725, 389)
        Me.grd.TabIndex = 6
        Me.grd.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.grd
        Me.GridView1.Name = "GridView1"
        '
        'Timer1
        '
        Me.Timer1.Interval = 300
        '
        'btnAddColumn
        '
        Me.btnAddColumn.Image = CType(resources.GetObject("btnAddColumn.Image"), System.Drawing.Image)
        Me.btnAddColumn.Location = New System.Drawing.Point(13, 76)
        Me.btnAddColumn.Name = "btnAddColumn"
        Me.btnAddColumn.Size = New System.Drawing.Size(32, 32)
        ToolTipTitleItem3.Text = "Add Custom Group Column"
        ToolTipItem3.Appearance.Image = CType(resources.GetObject("resource.Image1"), System.Drawing.Image)
        ToolTipItem3.Appearance.Options.UseImage = True
        ToolTipItem3.Image = CType(resources.GetObject("ToolTipItem3.Image"), System.Drawing.Image)
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Add a custom group column.  This allows you to custom group your values in any w" & _
            "ay you require for your specific reporting needs."
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem3)
        Me.btnAddColumn.SuperTip = SuperToolTip2
        Me.btnAddColumn.TabIndex = 0
        '
        'btnRemoveColumn
        '
        Me.btnRemoveColumn.Image = CType(resources.GetObject("btnRemoveColumn.Image"), System.Drawing.Image)
        Me.btnRemoveColumn.Location = New System.Drawing.Point(46, 4)
        Me.btnRemoveColumn.Name = "btnRemoveColumn"
        Me.btnRemoveColumn.Size = New System.Drawing.Size(32, 32)
        ToolTipTitleItem2.Text = "Remove Custom Group Column"
        ToolTipItem1.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem1.Appearance.Options.UseImage = True
        ToolTipItem1.Image = CType(resources.GetObject("ToolTipItem2.Image"), System.Drawing.Image)
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Removes the currently selected custom group column."
        SuperToolTip3.Items.Add(ToolTipTitleItem2)
        SuperToolTip3.Items.Add(ToolTipItem1)
        Me.btnRemoveColumn.SuperTip = SuperToolTip3
        Me.btnRemoveColumn.TabIndex = 1
        '
        'GroupsEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(737, 540)
        Me.Controls.Add(Me.btnAddColumn)
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.pnlToolbar)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GroupsEditor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Custom Group Editor"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        CType(Me.cboCategories.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGroupDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGroupName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsPublic.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.pnlToolbar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlToolbar.ResumeLayout(False)
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkIsPublic As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboCategories As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtGroupDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtGroupName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents pnlToolbar As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grd As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnAddColumn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnRemoveColumn As DevExpress.XtraEditors.SimpleButton
End Class
