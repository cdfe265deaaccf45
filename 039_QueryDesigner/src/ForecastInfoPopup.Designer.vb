<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ForecastInfoPopup
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ForecastInfoPopup))
        Me.FadeTimer = New System.Windows.Forms.Timer(Me.components)
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton
        Me.lblModel = New DevExpress.XtraEditors.LabelControl
        Me.llChangeModel = New System.Windows.Forms.LinkLabel
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.SuspendLayout()
        '
        'FadeTimer
        '
        Me.FadeTimer.Interval = 50
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(485, 532)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        Me.btnClose.ToolTip = "You can also hit Escape to close this window"
        '
        'lblModel
        '
        Me.lblModel.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblModel.Appearance.Image = CType(resources.GetObject("lblModel.Appearance.Image"), System.Drawing.Image)
        Me.lblModel.Appearance.Options.UseFont = True
        Me.lblModel.Appearance.Options.UseImage = True
        Me.lblModel.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblModel.Location = New System.Drawing.Point(12, 12)
        Me.lblModel.Name = "lblModel"
        Me.lblModel.Size = New System.Drawing.Size(62, 62)
        Me.lblModel.TabIndex = 5
        '
        'llChangeModel
        '
        Me.llChangeModel.BackColor = System.Drawing.Color.Transparent
        Me.llChangeModel.Location = New System.Drawing.Point(8, 77)
        Me.llChangeModel.Name = "llChangeModel"
        Me.llChangeModel.Size = New System.Drawing.Size(73, 53)
        Me.llChangeModel.TabIndex = 6
        Me.llChangeModel.TabStop = True
        Me.llChangeModel.Text = "Change the Forecast Model"
        Me.llChangeModel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'WebBrowser1
        '
        Me.WebBrowser1.AllowNavigation = False
        Me.WebBrowser1.AllowWebBrowserDrop = False
        Me.WebBrowser1.Location = New System.Drawing.Point(87, 12)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(473, 508)
        Me.WebBrowser1.TabIndex = 7
        Me.WebBrowser1.WebBrowserShortcutsEnabled = False
        '
        'ForecastInfoPopup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(572, 564)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Controls.Add(Me.llChangeModel)
        Me.Controls.Add(Me.lblModel)
        Me.Controls.Add(Me.btnClose)
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ForecastInfoPopup"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "  Log Information"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FadeTimer As System.Windows.Forms.Timer
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblModel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents llChangeModel As System.Windows.Forms.LinkLabel
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
End Class
