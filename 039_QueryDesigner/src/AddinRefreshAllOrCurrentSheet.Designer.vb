<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddinRefreshAllOrCurrentSheet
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddinRefreshAllOrCurrentSheet))
        Me.btnRefreshCurrentSheet = New DevExpress.XtraEditors.SimpleButton
        Me.btnRefreshAllSheets = New DevExpress.XtraEditors.SimpleButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.Logo = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnRefreshCurrentSheet
        '
        Me.btnRefreshCurrentSheet.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.btnRefreshCurrentSheet.Appearance.Options.UseFont = True
        Me.btnRefreshCurrentSheet.Appearance.Options.UseTextOptions = True
        Me.btnRefreshCurrentSheet.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.btnRefreshCurrentSheet.Image = CType(resources.GetObject("btnRefreshCurrentSheet.Image"), System.Drawing.Image)
        Me.btnRefreshCurrentSheet.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.btnRefreshCurrentSheet.Location = New System.Drawing.Point(190, 132)
        Me.btnRefreshCurrentSheet.Name = "btnRefreshCurrentSheet"
        Me.btnRefreshCurrentSheet.Size = New System.Drawing.Size(155, 59)
        Me.btnRefreshCurrentSheet.TabIndex = 25
        Me.btnRefreshCurrentSheet.Text = "The Current Sheet"
        '
        'btnRefreshAllSheets
        '
        Me.btnRefreshAllSheets.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.btnRefreshAllSheets.Appearance.Options.UseFont = True
        Me.btnRefreshAllSheets.Appearance.Options.UseTextOptions = True
        Me.btnRefreshAllSheets.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.btnRefreshAllSheets.Image = CType(resources.GetObject("btnRefreshAllSheets.Image"), System.Drawing.Image)
        Me.btnRefreshAllSheets.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.btnRefreshAllSheets.Location = New System.Drawing.Point(19, 132)
        Me.btnRefreshAllSheets.Name = "btnRefreshAllSheets"
        Me.btnRefreshAllSheets.Size = New System.Drawing.Size(155, 59)
        Me.btnRefreshAllSheets.TabIndex = 24
        Me.btnRefreshAllSheets.Text = "All Sheets"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(14, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(190, 74)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "Do you want to refresh:"
        '
        'Logo
        '
        Me.Logo.Image = CType(resources.GetObject("Logo.Image"), System.Drawing.Image)
        Me.Logo.Location = New System.Drawing.Point(208, 7)
        Me.Logo.Name = "Logo"
        Me.Logo.Size = New System.Drawing.Size(149, 113)
        Me.Logo.TabIndex = 22
        '
        'AddinRefreshAllOrCurrentSheet
        '
        Me.AcceptButton = Me.btnRefreshAllSheets
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayoutStore = System.Windows.Forms.ImageLayout.Tile
        Me.BackgroundImageStore = CType(resources.GetObject("$this.BackgroundImageStore"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(365, 212)
        Me.Controls.Add(Me.btnRefreshCurrentSheet)
        Me.Controls.Add(Me.btnRefreshAllSheets)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Logo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddinRefreshAllOrCurrentSheet"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Question"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnRefreshCurrentSheet As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnRefreshAllSheets As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Logo As System.Windows.Forms.Label
End Class
