<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QuickQueryConditionObject
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(QuickQueryConditionObject))
        Me.btnFieldValues = New DevExpress.XtraEditors.SimpleButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblFieldName = New System.Windows.Forms.Label
        Me.lblValuesSelected = New System.Windows.Forms.Label
        Me.lblNumValues = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnFieldValues
        '
        Me.btnFieldValues.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnFieldValues.ImageIndex = 0
        Me.btnFieldValues.ImageList = Me.ImageList1
        Me.btnFieldValues.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnFieldValues.Location = New System.Drawing.Point(0, 0)
        Me.btnFieldValues.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnFieldValues.LookAndFeel.UseWindowsXPTheme = True
        Me.btnFieldValues.Name = "btnFieldValues"
        Me.btnFieldValues.Size = New System.Drawing.Size(127, 46)
        Me.btnFieldValues.TabIndex = 1
        Me.btnFieldValues.Text = "Select Values"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "CheckOn.gif")
        Me.ImageList1.Images.SetKeyName(1, "CheckOff.gif")
        '
        'lblFieldName
        '
        Me.lblFieldName.AutoSize = True
        Me.lblFieldName.BackColor = System.Drawing.Color.Transparent
        Me.lblFieldName.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFieldName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.lblFieldName.Location = New System.Drawing.Point(133, 5)
        Me.lblFieldName.Name = "lblFieldName"
        Me.lblFieldName.Size = New System.Drawing.Size(93, 16)
        Me.lblFieldName.TabIndex = 2
        Me.lblFieldName.Text = "{lblFieldName}"
        '
        'lblValuesSelected
        '
        Me.lblValuesSelected.AutoSize = True
        Me.lblValuesSelected.BackColor = System.Drawing.Color.Transparent
        Me.lblValuesSelected.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValuesSelected.ForeColor = System.Drawing.Color.Black
        Me.lblValuesSelected.Location = New System.Drawing.Point(133, 28)
        Me.lblValuesSelected.Name = "lblValuesSelected"
        Me.lblValuesSelected.Size = New System.Drawing.Size(85, 13)
        Me.lblValuesSelected.TabIndex = 3
        Me.lblValuesSelected.Text = "Values selected:"
        '
        'lblNumValues
        '
        Me.lblNumValues.AutoSize = True
        Me.lblNumValues.BackColor = System.Drawing.Color.Transparent
        Me.lblNumValues.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumValues.ForeColor = System.Drawing.Color.Black
        Me.lblNumValues.Location = New System.Drawing.Point(224, 28)
        Me.lblNumValues.Name = "lblNumValues"
        Me.lblNumValues.Size = New System.Drawing.Size(13, 13)
        Me.lblNumValues.TabIndex = 4
        Me.lblNumValues.Text = "0"
        '
        'QuickQueryConditionObject
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblNumValues)
        Me.Controls.Add(Me.lblValuesSelected)
        Me.Controls.Add(Me.lblFieldName)
        Me.Controls.Add(Me.btnFieldValues)
        Me.Name = "QuickQueryConditionObject"
        Me.Size = New System.Drawing.Size(502, 46)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnFieldValues As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lblFieldName As System.Windows.Forms.Label
    Friend WithEvents lblValuesSelected As System.Windows.Forms.Label
    Friend WithEvents lblNumValues As System.Windows.Forms.Label

End Class
