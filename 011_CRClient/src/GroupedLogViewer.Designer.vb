<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GroupedLogViewer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents udShowLast As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnClearLog As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Label
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents LogList As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents ListImages As System.Windows.Forms.ImageList
    Friend WithEvents btnExpandAll As System.Windows.Forms.Button
    Friend WithEvents btnContractAll As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GroupedLogViewer))
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnContractAll = New System.Windows.Forms.Button
        Me.btnExpandAll = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.udShowLast = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnClearLog = New System.Windows.Forms.Button
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Label
        Me.LogList = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.txtMessage = New System.Windows.Forms.TextBox
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.ListImages = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.udShowLast, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.btnContractAll)
        Me.Panel1.Controls.Add(Me.btnExpandAll)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.udShowLast)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.btnClearLog)
        Me.Panel1.Controls.Add(Me.btnRefresh)
        Me.Panel1.Controls.Add(Me.btnHelp)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(592, 56)
        Me.Panel1.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 52)
        Me.Label1.TabIndex = 12
        '
        'btnContractAll
        '
        Me.btnContractAll.BackColor = System.Drawing.SystemColors.Control
        Me.btnContractAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnContractAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContractAll.Location = New System.Drawing.Point(100, 16)
        Me.btnContractAll.Name = "btnContractAll"
        Me.btnContractAll.Size = New System.Drawing.Size(28, 23)
        Me.btnContractAll.TabIndex = 11
        Me.btnContractAll.Text = "-"
        Me.ToolTip1.SetToolTip(Me.btnContractAll, "Collapse All")
        Me.btnContractAll.UseVisualStyleBackColor = False
        '
        'btnExpandAll
        '
        Me.btnExpandAll.BackColor = System.Drawing.SystemColors.Control
        Me.btnExpandAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnExpandAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExpandAll.Location = New System.Drawing.Point(68, 16)
        Me.btnExpandAll.Name = "btnExpandAll"
        Me.btnExpandAll.Size = New System.Drawing.Size(28, 23)
        Me.btnExpandAll.TabIndex = 10
        Me.btnExpandAll.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btnExpandAll, "Expand All")
        Me.btnExpandAll.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(476, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Log events"
        '
        'udShowLast
        '
        Me.udShowLast.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.udShowLast.Location = New System.Drawing.Point(404, 16)
        Me.udShowLast.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.udShowLast.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.udShowLast.Name = "udShowLast"
        Me.udShowLast.Size = New System.Drawing.Size(68, 20)
        Me.udShowLast.TabIndex = 4
        Me.udShowLast.Value = New Decimal(New Integer() {500, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(344, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Show last  "
        '
        'btnClearLog
        '
        Me.btnClearLog.BackColor = System.Drawing.SystemColors.Control
        Me.btnClearLog.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnClearLog.Location = New System.Drawing.Point(232, 16)
        Me.btnClearLog.Name = "btnClearLog"
        Me.btnClearLog.Size = New System.Drawing.Size(75, 23)
        Me.btnClearLog.TabIndex = 3
        Me.btnClearLog.Text = "Clear all"
        Me.ToolTip1.SetToolTip(Me.btnClearLog, "Clear all log events (deletes log entries forever)")
        Me.btnClearLog.UseVisualStyleBackColor = False
        '
        'btnRefresh
        '
        Me.btnRefresh.BackColor = System.Drawing.SystemColors.Control
        Me.btnRefresh.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRefresh.Location = New System.Drawing.Point(148, 16)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(75, 23)
        Me.btnRefresh.TabIndex = 2
        Me.btnRefresh.Text = "Refresh"
        Me.ToolTip1.SetToolTip(Me.btnRefresh, "Refresh log data")
        Me.btnRefresh.UseVisualStyleBackColor = False
        '
        'btnHelp
        '
        Me.btnHelp.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnHelp.Image = CType(resources.GetObject("btnHelp.Image"), System.Drawing.Image)
        Me.btnHelp.Location = New System.Drawing.Point(553, 0)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(35, 52)
        Me.btnHelp.TabIndex = 4
        '
        'LogList
        '
        Appearance2.BackColor = System.Drawing.Color.White
        Me.LogList.DisplayLayout.Appearance = Appearance2
        UltraGridBand1.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        UltraGridBand1.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        UltraGridBand1.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Appearance3.BackColor = System.Drawing.Color.White
        UltraGridBand1.Override.CellAppearance = Appearance3
        Me.LogList.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer))
        Appearance4.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalDownFrom
        Me.LogList.DisplayLayout.CaptionAppearance = Appearance4
        Appearance1.BackColor = System.Drawing.Color.White
        Me.LogList.DisplayLayout.Override.CellAppearance = Appearance1
        Appearance5.BackColor = System.Drawing.Color.White
        Me.LogList.DisplayLayout.Override.RowAppearance = Appearance5
        Me.LogList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LogList.Location = New System.Drawing.Point(0, 56)
        Me.LogList.Name = "LogList"
        Me.LogList.Size = New System.Drawing.Size(592, 178)
        Me.LogList.TabIndex = 0
        Me.LogList.Text = "Log Viewer"
        Me.LogList.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtMessage
        '
        Me.txtMessage.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtMessage.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMessage.Location = New System.Drawing.Point(0, 242)
        Me.txtMessage.MaxLength = 2048000
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtMessage.Size = New System.Drawing.Size(592, 184)
        Me.txtMessage.TabIndex = 1
        Me.txtMessage.WordWrap = False
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 234)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(592, 8)
        Me.Splitter1.TabIndex = 7
        Me.Splitter1.TabStop = False
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "VISHelp.chm"
        '
        'ListImages
        '
        Me.ListImages.ImageStream = CType(resources.GetObject("ListImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ListImages.TransparentColor = System.Drawing.Color.Transparent
        Me.ListImages.Images.SetKeyName(0, "")
        Me.ListImages.Images.SetKeyName(1, "")
        Me.ListImages.Images.SetKeyName(2, "")
        Me.ListImages.Images.SetKeyName(3, "")
        '
        'GroupedLogViewer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(592, 426)
        Me.Controls.Add(Me.LogList)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtMessage)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GroupedLogViewer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Log Viewer"
        Me.Panel1.ResumeLayout(False)
        CType(Me.udShowLast, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
