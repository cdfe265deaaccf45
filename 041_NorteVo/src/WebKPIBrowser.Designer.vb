<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WebKPIBrowser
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WebKPIBrowser))
    Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
    Me.Bar2 = New DevExpress.XtraBars.Bar
    Me.btnBack = New DevExpress.XtraBars.BarButtonItem
    Me.btnForward = New DevExpress.XtraBars.BarButtonItem
    Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem
    Me.Bar1 = New DevExpress.XtraBars.Bar
    Me.pgBarItem = New DevExpress.XtraBars.BarEditItem
    Me.pg = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
    Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
    Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
    Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
    Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
    Me.bw = New System.ComponentModel.BackgroundWorker
    Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
    Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
    CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pg, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'BarManager1
    '
    Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2, Me.Bar1})
    Me.BarManager1.DockControls.Add(Me.barDockControlTop)
    Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
    Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
    Me.BarManager1.DockControls.Add(Me.barDockControlRight)
    Me.BarManager1.Form = Me
    Me.BarManager1.Images = Me.ImageList1
    Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.pgBarItem, Me.btnBack, Me.btnForward, Me.BarButtonItem1})
    Me.BarManager1.MaxItemId = 5
    Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.pg})
    '
    'Bar2
    '
    Me.Bar2.BarName = "Main menu"
    Me.Bar2.DockCol = 0
    Me.Bar2.DockRow = 0
    Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
    Me.Bar2.FloatLocation = New System.Drawing.Point(413, 129)
    Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnBack), New DevExpress.XtraBars.LinkPersistInfo(Me.btnForward), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem1)})
    Me.Bar2.OptionsBar.MultiLine = True
    Me.Bar2.OptionsBar.UseWholeRow = True
    Me.Bar2.Text = "Main menu"
    '
    'btnBack
    '
    Me.btnBack.Id = 1
    Me.btnBack.ImageIndex = 0
    Me.btnBack.Name = "btnBack"
    '
    'btnForward
    '
    Me.btnForward.Id = 2
    Me.btnForward.ImageIndex = 2
    Me.btnForward.Name = "btnForward"
    '
    'BarButtonItem1
    '
    Me.BarButtonItem1.Caption = "Google"
    Me.BarButtonItem1.Id = 4
    Me.BarButtonItem1.Name = "BarButtonItem1"
    '
    'Bar1
    '
    Me.Bar1.BarName = "StatusBar"
    Me.Bar1.DockCol = 0
    Me.Bar1.DockRow = 0
    Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
    Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.pgBarItem)})
    Me.Bar1.OptionsBar.AllowRename = True
    Me.Bar1.OptionsBar.UseWholeRow = True
    Me.Bar1.Text = "StatusBar"
    '
    'pgBarItem
    '
    Me.pgBarItem.Caption = "pg"
    Me.pgBarItem.Edit = Me.pg
    Me.pgBarItem.EditValue = 10
    Me.pgBarItem.Id = 0
    Me.pgBarItem.Name = "pgBarItem"
    Me.pgBarItem.Width = 200
    '
    'pg
    '
    Me.pg.Name = "pg"
    '
    'barDockControlTop
    '
    Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
    Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
    Me.barDockControlTop.Size = New System.Drawing.Size(1105, 42)
    '
    'barDockControlBottom
    '
    Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.barDockControlBottom.Location = New System.Drawing.Point(0, 707)
    Me.barDockControlBottom.Size = New System.Drawing.Size(1105, 24)
    '
    'barDockControlLeft
    '
    Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
    Me.barDockControlLeft.Location = New System.Drawing.Point(0, 42)
    Me.barDockControlLeft.Size = New System.Drawing.Size(0, 665)
    '
    'barDockControlRight
    '
    Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
    Me.barDockControlRight.Location = New System.Drawing.Point(1105, 42)
    Me.barDockControlRight.Size = New System.Drawing.Size(0, 665)
    '
    'ImageList1
    '
    Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
    Me.ImageList1.Images.SetKeyName(0, "ArrowBack.gif")
    Me.ImageList1.Images.SetKeyName(1, "ArrowBackDisabled.gif")
    Me.ImageList1.Images.SetKeyName(2, "ArrowForward.gif")
    Me.ImageList1.Images.SetKeyName(3, "ArrowForwardDisabled.gif")
    '
    'bw
    '
    Me.bw.WorkerReportsProgress = True
    Me.bw.WorkerSupportsCancellation = True
    '
    'WebBrowser1
    '
    Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.WebBrowser1.Location = New System.Drawing.Point(0, 42)
    Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
    Me.WebBrowser1.Name = "WebBrowser1"
    Me.WebBrowser1.Size = New System.Drawing.Size(1105, 665)
    Me.WebBrowser1.TabIndex = 4
    '
    'Timer1
    '
    Me.Timer1.Interval = 300
    '
    'WebKPIBrowser
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(1105, 731)
    Me.Controls.Add(Me.WebBrowser1)
    Me.Controls.Add(Me.barDockControlLeft)
    Me.Controls.Add(Me.barDockControlRight)
    Me.Controls.Add(Me.barDockControlBottom)
    Me.Controls.Add(Me.barDockControlTop)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "WebKPIBrowser"
    Me.ShowInTaskbar = False
    Me.Text = "Key Performance Indicators"
    CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pg, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
  Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
  Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
  Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
  Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
  Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
  Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
  Friend WithEvents bw As System.ComponentModel.BackgroundWorker
  Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
  Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
  Friend WithEvents Timer1 As System.Windows.Forms.Timer
  Friend WithEvents pgBarItem As DevExpress.XtraBars.BarEditItem
  Friend WithEvents pg As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
  Friend WithEvents btnBack As DevExpress.XtraBars.BarButtonItem
  Friend WithEvents btnForward As DevExpress.XtraBars.BarButtonItem
  Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
End Class
