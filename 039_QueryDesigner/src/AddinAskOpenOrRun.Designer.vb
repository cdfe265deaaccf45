<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddinAskOpenOrRun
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddinAskOpenOrRun))
        Me.Logo = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnEditTheQuery = New DevExpress.XtraEditors.SimpleButton
        Me.btnRunTheQuery = New DevExpress.XtraEditors.SimpleButton
        Me.SuspendLayout()
        '
        'Logo
        '
        Me.Logo.Image = CType(resources.GetObject("Logo.Image"), System.Drawing.Image)
        Me.Logo.Location = New System.Drawing.Point(228, 6)
        Me.Logo.Name = "Logo"
        Me.Logo.Size = New System.Drawing.Size(152, 113)
        Me.Logo.TabIndex = 12
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(21, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(190, 35)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Do you want to:"
        '
        'btnEditTheQuery
        '
        Me.btnEditTheQuery.Appearance.Options.UseTextOptions = True
        Me.btnEditTheQuery.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.btnEditTheQuery.Image = CType(resources.GetObject("btnEditTheQuery.Image"), System.Drawing.Image)
        Me.btnEditTheQuery.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnEditTheQuery.Location = New System.Drawing.Point(197, 128)
        Me.btnEditTheQuery.Name = "btnEditTheQuery"
        Me.btnEditTheQuery.Size = New System.Drawing.Size(155, 59)
        Me.btnEditTheQuery.TabIndex = 1
        Me.btnEditTheQuery.Text = "Open the query builder to edit the query"
        '
        'btnRunTheQuery
        '
        Me.btnRunTheQuery.Appearance.Options.UseTextOptions = True
        Me.btnRunTheQuery.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.btnRunTheQuery.Image = CType(resources.GetObject("btnRunTheQuery.Image"), System.Drawing.Image)
        Me.btnRunTheQuery.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnRunTheQuery.Location = New System.Drawing.Point(26, 128)
        Me.btnRunTheQuery.Name = "btnRunTheQuery"
        Me.btnRunTheQuery.Size = New System.Drawing.Size(155, 59)
        Me.btnRunTheQuery.TabIndex = 0
        Me.btnRunTheQuery.Text = "Run it!"
        '
        'AddinAskOpenOrRun
        '
        Me.AcceptButton = Me.btnRunTheQuery
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayoutStore = System.Windows.Forms.ImageLayout.Tile
        Me.BackgroundImageStore = CType(resources.GetObject("$this.BackgroundImageStore"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(385, 208)
        Me.Controls.Add(Me.btnRunTheQuery)
        Me.Controls.Add(Me.btnEditTheQuery)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Logo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddinAskOpenOrRun"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Question"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Logo As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnEditTheQuery As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnRunTheQuery As DevExpress.XtraEditors.SimpleButton
End Class
