<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KPISpreadsheetView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KPISpreadsheetView))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tabs = New DevExpress.XtraTab.XtraTabControl()
        Me.tpPublic = New DevExpress.XtraTab.XtraTabPage()
        Me.InfoPanel = New System.Windows.Forms.Panel()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.ProgressBar = New DevExpress.XtraEditors.MarqueeProgressBarControl()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnDownload = New DevExpress.XtraEditors.SimpleButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.bw = New System.ComponentModel.BackgroundWorker()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        Me.tpPublic.SuspendLayout()
        Me.InfoPanel.SuspendLayout()
        CType(Me.ProgressBar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 0
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.FloatLocation = New System.Drawing.Point(413, 129)
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Main menu"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(1105, 24)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 731)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1105, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 24)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 707)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1105, 24)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 707)
        '
        'tabs
        '
        Me.tabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabs.HeaderButtonsShowMode = DevExpress.XtraTab.TabButtonShowMode.Always
        Me.tabs.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Left
        Me.tabs.HeaderOrientation = DevExpress.XtraTab.TabOrientation.Vertical
        Me.tabs.Location = New System.Drawing.Point(0, 24)
        Me.tabs.Name = "tabs"
        Me.tabs.SelectedTabPage = Me.tpPublic
        Me.tabs.Size = New System.Drawing.Size(1105, 707)
        Me.tabs.TabIndex = 4
        Me.tabs.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpPublic})
        '
        'tpPublic
        '
        Me.tpPublic.Controls.Add(Me.InfoPanel)
        Me.tpPublic.Name = "tpPublic"
        Me.tpPublic.Size = New System.Drawing.Size(1076, 700)
        Me.tpPublic.Text = "Public"
        '
        'InfoPanel
        '
        Me.InfoPanel.BackColor = System.Drawing.Color.White
        Me.InfoPanel.Controls.Add(Me.lblStatus)
        Me.InfoPanel.Controls.Add(Me.ProgressBar)
        Me.InfoPanel.Controls.Add(Me.Label2)
        Me.InfoPanel.Controls.Add(Me.btnDownload)
        Me.InfoPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InfoPanel.Location = New System.Drawing.Point(0, 0)
        Me.InfoPanel.Name = "InfoPanel"
        Me.InfoPanel.Size = New System.Drawing.Size(1076, 700)
        Me.InfoPanel.TabIndex = 0
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Location = New System.Drawing.Point(591, 181)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(470, 23)
        Me.lblStatus.TabIndex = 11
        Me.lblStatus.Text = "{lblStatus}"
        Me.lblStatus.Visible = False
        '
        'ProgressBar
        '
        Me.ProgressBar.EditValue = 0
        Me.ProgressBar.Enabled = False
        Me.ProgressBar.Location = New System.Drawing.Point(590, 212)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.ShowToolTips = False
        Me.ProgressBar.Size = New System.Drawing.Size(471, 26)
        Me.ProgressBar.TabIndex = 10
        Me.ProgressBar.Visible = False
        '
        'Label2
        '
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.Location = New System.Drawing.Point(10, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(543, 425)
        Me.Label2.TabIndex = 2
        '
        'btnDownload
        '
        Me.btnDownload.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.btnDownload.Appearance.Options.UseFont = True
        Me.btnDownload.Image = CType(resources.GetObject("btnDownload.Image"), System.Drawing.Image)
        Me.btnDownload.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.btnDownload.Location = New System.Drawing.Point(590, 30)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(471, 132)
        Me.btnDownload.TabIndex = 1
        Me.btnDownload.Text = "Download the latest KPI's"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'bw
        '
        Me.bw.WorkerReportsProgress = True
        Me.bw.WorkerSupportsCancellation = True
        '
        'KPISpreadsheetView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1105, 731)
        Me.Controls.Add(Me.tabs)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KPISpreadsheetView"
        Me.ShowInTaskbar = False
        Me.Text = "Key Performance Indicators"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        Me.tpPublic.ResumeLayout(False)
        Me.InfoPanel.ResumeLayout(False)
        CType(Me.ProgressBar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents tabs As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpPublic As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents InfoPanel As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnDownload As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents ProgressBar As DevExpress.XtraEditors.MarqueeProgressBarControl
    Friend WithEvents bw As System.ComponentModel.BackgroundWorker
End Class
