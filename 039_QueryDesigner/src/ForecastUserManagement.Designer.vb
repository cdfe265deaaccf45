<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ForecastUserManagement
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ForecastUserManagement))
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblHeader2 = New System.Windows.Forms.Label
        Me.lblHeader = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblStatus = New System.Windows.Forms.Label
        Me.pg = New DevExpress.XtraEditors.ProgressBarControl
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.pnlRight = New System.Windows.Forms.Panel
        Me.lstUsers = New DevExpress.XtraEditors.ListBoxControl
        Me.SplitterControl1 = New DevExpress.XtraEditors.SplitterControl
        Me.pnlTopLeft = New System.Windows.Forms.Panel
        Me.chkShare = New DevExpress.XtraEditors.CheckEdit
        Me.lblUserName = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.pnlTopRightBottom = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblUserCanSee = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.grd = New DevExpress.XtraGrid.GridControl
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.SplitterControl2 = New DevExpress.XtraEditors.SplitterControl
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.pg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.pnlRight.SuspendLayout()
        CType(Me.lstUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTopLeft.SuspendLayout()
        CType(Me.chkShare.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTopRightBottom.SuspendLayout()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.lblHeader2)
        Me.Panel3.Controls.Add(Me.lblHeader)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(754, 60)
        Me.Panel3.TabIndex = 7
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(665, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(89, 60)
        Me.Panel4.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.Image = CType(resources.GetObject("Label4.Image"), System.Drawing.Image)
        Me.Label4.Location = New System.Drawing.Point(20, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 48)
        Me.Label4.TabIndex = 1
        '
        'lblHeader2
        '
        Me.lblHeader2.AutoSize = True
        Me.lblHeader2.Location = New System.Drawing.Point(60, 28)
        Me.lblHeader2.Name = "lblHeader2"
        Me.lblHeader2.Size = New System.Drawing.Size(528, 13)
        Me.lblHeader2.TabIndex = 2
        Me.lblHeader2.Text = "Use this dialog to give users access to this Forecast, as well as define what the" & _
            "y can see within this Forecast"
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.lblHeader.Location = New System.Drawing.Point(60, 9)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(106, 14)
        Me.lblHeader.TabIndex = 1
        Me.lblHeader.Text = "User Management"
        '
        'Label1
        '
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(6, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 48)
        Me.Label1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.lblStatus)
        Me.Panel1.Controls.Add(Me.pg)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 545)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(754, 49)
        Me.Panel1.TabIndex = 6
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(12, 7)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(58, 13)
        Me.lblStatus.TabIndex = 2
        Me.lblStatus.Text = "{lblStatus}"
        '
        'pg
        '
        Me.pg.Location = New System.Drawing.Point(15, 25)
        Me.pg.Name = "pg"
        Me.pg.Properties.ShowTitle = True
        Me.pg.Size = New System.Drawing.Size(247, 18)
        Me.pg.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnClose)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(655, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(99, 49)
        Me.Panel2.TabIndex = 0
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(8, 15)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        '
        'pnlRight
        '
        Me.pnlRight.Controls.Add(Me.lstUsers)
        Me.pnlRight.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlRight.Location = New System.Drawing.Point(0, 60)
        Me.pnlRight.Name = "pnlRight"
        Me.pnlRight.Size = New System.Drawing.Size(146, 485)
        Me.pnlRight.TabIndex = 8
        '
        'lstUsers
        '
        Me.lstUsers.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lstUsers.Appearance.Options.UseFont = True
        Me.lstUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstUsers.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
        Me.lstUsers.HotTrackSelectMode = DevExpress.XtraEditors.HotTrackSelectMode.SelectItemOnHotTrackEx
        Me.lstUsers.ItemHeight = 25
        Me.lstUsers.Location = New System.Drawing.Point(0, 0)
        Me.lstUsers.Name = "lstUsers"
        Me.lstUsers.Size = New System.Drawing.Size(146, 485)
        Me.lstUsers.TabIndex = 0
        '
        'SplitterControl1
        '
        Me.SplitterControl1.Location = New System.Drawing.Point(146, 60)
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.Size = New System.Drawing.Size(6, 485)
        Me.SplitterControl1.TabIndex = 9
        Me.SplitterControl1.TabStop = False
        '
        'pnlTopLeft
        '
        Me.pnlTopLeft.Controls.Add(Me.chkShare)
        Me.pnlTopLeft.Controls.Add(Me.lblUserName)
        Me.pnlTopLeft.Controls.Add(Me.Label5)
        Me.pnlTopLeft.Controls.Add(Me.pnlTopRightBottom)
        Me.pnlTopLeft.Controls.Add(Me.lblUserCanSee)
        Me.pnlTopLeft.Controls.Add(Me.Label2)
        Me.pnlTopLeft.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTopLeft.Location = New System.Drawing.Point(152, 60)
        Me.pnlTopLeft.Name = "pnlTopLeft"
        Me.pnlTopLeft.Size = New System.Drawing.Size(602, 100)
        Me.pnlTopLeft.TabIndex = 10
        '
        'chkShare
        '
        Me.chkShare.Location = New System.Drawing.Point(241, 12)
        Me.chkShare.Name = "chkShare"
        Me.chkShare.Properties.Caption = "Share the Forecast with this user"
        Me.chkShare.Size = New System.Drawing.Size(202, 19)
        Me.chkShare.TabIndex = 3
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblUserName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.lblUserName.Location = New System.Drawing.Point(83, 14)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(92, 13)
        Me.lblUserName.TabIndex = 2
        Me.lblUserName.Text = "{lblUserName}"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "User name:"
        '
        'pnlTopRightBottom
        '
        Me.pnlTopRightBottom.Controls.Add(Me.Label6)
        Me.pnlTopRightBottom.Controls.Add(Me.Label3)
        Me.pnlTopRightBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlTopRightBottom.Location = New System.Drawing.Point(0, 66)
        Me.pnlTopRightBottom.Name = "pnlTopRightBottom"
        Me.pnlTopRightBottom.Size = New System.Drawing.Size(602, 34)
        Me.pnlTopRightBottom.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Gray
        Me.Label6.Location = New System.Drawing.Point(55, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(380, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Click on the column header to select specific values the user is allowed to see!"
        '
        'Label3
        '
        Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Me.Label3.Location = New System.Drawing.Point(15, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 30)
        Me.Label3.TabIndex = 2
        '
        'lblUserCanSee
        '
        Me.lblUserCanSee.AutoSize = True
        Me.lblUserCanSee.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblUserCanSee.ForeColor = System.Drawing.Color.Black
        Me.lblUserCanSee.Location = New System.Drawing.Point(159, 42)
        Me.lblUserCanSee.Name = "lblUserCanSee"
        Me.lblUserCanSee.Size = New System.Drawing.Size(50, 13)
        Me.lblUserCanSee.TabIndex = 5
        Me.lblUserCanSee.Text = "Nothing"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(139, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "This user can see and edit: "
        '
        'grd
        '
        Me.grd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grd.Location = New System.Drawing.Point(152, 166)
        Me.grd.MainView = Me.GridView1
        Me.grd.Name = "grd"
        Me.grd.Size = New System.Drawing.Size(602, 379)
        Me.grd.TabIndex = 11
        Me.grd.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.grd
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView1.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsBehavior.ReadOnly = True
        Me.GridView1.OptionsMenu.EnableColumnMenu = False
        Me.GridView1.OptionsMenu.EnableFooterMenu = False
        Me.GridView1.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView1.OptionsMenu.ShowDateTimeGroupIntervalItems = False
        Me.GridView1.OptionsMenu.ShowGroupSortSummaryItems = False
        Me.GridView1.OptionsMenu.ShowGroupSummaryEditorItem = True
        Me.GridView1.OptionsSelection.UseIndicatorForSelection = False
        Me.GridView1.OptionsView.ShowDetailButtons = False
        Me.GridView1.OptionsView.ShowGroupExpandCollapseButtons = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowHorzLines = False
        Me.GridView1.OptionsView.ShowIndicator = False
        Me.GridView1.OptionsView.ShowPreviewLines = False
        '
        'SplitterControl2
        '
        Me.SplitterControl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitterControl2.Location = New System.Drawing.Point(152, 160)
        Me.SplitterControl2.Name = "SplitterControl2"
        Me.SplitterControl2.Size = New System.Drawing.Size(602, 6)
        Me.SplitterControl2.TabIndex = 12
        Me.SplitterControl2.TabStop = False
        '
        'ForecastUserManagement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(754, 594)
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.SplitterControl2)
        Me.Controls.Add(Me.pnlTopLeft)
        Me.Controls.Add(Me.SplitterControl1)
        Me.Controls.Add(Me.pnlRight)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ForecastUserManagement"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "User Management"
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.pnlRight.ResumeLayout(False)
        CType(Me.lstUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTopLeft.ResumeLayout(False)
        Me.pnlTopLeft.PerformLayout()
        CType(Me.chkShare.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTopRightBottom.ResumeLayout(False)
        Me.pnlTopRightBottom.PerformLayout()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lblHeader2 As System.Windows.Forms.Label
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnlRight As System.Windows.Forms.Panel
    Friend WithEvents SplitterControl1 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents pnlTopLeft As System.Windows.Forms.Panel
    Friend WithEvents pnlTopRightBottom As System.Windows.Forms.Panel
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents grd As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents SplitterControl2 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents lstUsers As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents chkShare As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents pg As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents lblUserCanSee As System.Windows.Forms.Label
End Class
