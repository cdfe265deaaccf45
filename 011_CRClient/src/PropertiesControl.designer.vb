<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PropertiesControl
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.PropertyDescriptionControl1 = New DevExpress.XtraVerticalGrid.PropertyDescriptionControl
        Me.PropertyGrid1 = New DevExpress.XtraVerticalGrid.PropertyGridControl
        Me.SplitterControl1 = New DevExpress.XtraEditors.SplitterControl
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        CType(Me.PropertyGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PropertyDescriptionControl1
        '
        Me.PropertyDescriptionControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PropertyDescriptionControl1.Location = New System.Drawing.Point(0, 530)
        Me.PropertyDescriptionControl1.LookAndFeel.SkinName = "The Asphalt World"
        Me.PropertyDescriptionControl1.Name = "PropertyDescriptionControl1"
        Me.PropertyDescriptionControl1.PropertyGrid = Me.PropertyGrid1
        Me.PropertyDescriptionControl1.Size = New System.Drawing.Size(400, 70)
        Me.PropertyDescriptionControl1.TabIndex = 0
        Me.PropertyDescriptionControl1.TabStop = False
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid1.Location = New System.Drawing.Point(0, 10)
        Me.PropertyGrid1.LookAndFeel.SkinName = "The Asphalt World"
        Me.PropertyGrid1.Name = "PropertyGrid1"
        Me.PropertyGrid1.OptionsMenu.EnableContextMenu = True
        Me.PropertyGrid1.ShowButtonMode = DevExpress.XtraVerticalGrid.ShowButtonModeEnum.ShowAlways
        Me.PropertyGrid1.Size = New System.Drawing.Size(400, 514)
        Me.PropertyGrid1.TabIndex = 3
        '
        'SplitterControl1
        '
        Me.SplitterControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SplitterControl1.Location = New System.Drawing.Point(0, 524)
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.Size = New System.Drawing.Size(400, 6)
        Me.SplitterControl1.TabIndex = 1
        Me.SplitterControl1.TabStop = False
        '
        'PanelControl1
        '
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.LookAndFeel.SkinName = "The Asphalt World"
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(400, 10)
        Me.PanelControl1.TabIndex = 2
        '
        'PropertiesControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PropertyGrid1)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.SplitterControl1)
        Me.Controls.Add(Me.PropertyDescriptionControl1)
        Me.Name = "PropertiesControl"
        Me.Size = New System.Drawing.Size(400, 600)
        CType(Me.PropertyGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PropertyDescriptionControl1 As DevExpress.XtraVerticalGrid.PropertyDescriptionControl
    Friend WithEvents SplitterControl1 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PropertyGrid1 As DevExpress.XtraVerticalGrid.PropertyGridControl

End Class
