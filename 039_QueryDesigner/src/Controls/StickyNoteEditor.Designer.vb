Namespace Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StickyNoteEditor
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents DesignerContainer As System.Windows.Forms.Panel
    Friend WithEvents cboSkin As System.Windows.Forms.ComboBox
    Friend WithEvents cboWrapText As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents uFontSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents txtHeaderText As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBubbleHelpText As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StickyNoteEditor))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnApply = New System.Windows.Forms.Button
        Me.uFontSize = New System.Windows.Forms.NumericUpDown
        Me.cboWrapText = New System.Windows.Forms.ComboBox
        Me.cboSkin = New System.Windows.Forms.ComboBox
        Me.txtHeaderText = New System.Windows.Forms.TextBox
        Me.DesignerContainer = New System.Windows.Forms.Panel
        Me.txtBubbleHelpText = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        CType(Me.uFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DesignerContainer.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Controls.Add(Me.btnApply)
        Me.Panel1.Controls.Add(Me.uFontSize)
        Me.Panel1.Controls.Add(Me.cboWrapText)
        Me.Panel1.Controls.Add(Me.cboSkin)
        Me.Panel1.Controls.Add(Me.txtHeaderText)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(200, 384)
        Me.Panel1.TabIndex = 0
        '
        'btnApply
        '
        Me.btnApply.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnApply.Location = New System.Drawing.Point(109, 181)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(75, 25)
        Me.btnApply.TabIndex = 4
        Me.btnApply.Text = "Apply"
        '
        'uFontSize
        '
        Me.uFontSize.Location = New System.Drawing.Point(12, 181)
        Me.uFontSize.Maximum = New Decimal(New Integer() {72, 0, 0, 0})
        Me.uFontSize.Minimum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.uFontSize.Name = "uFontSize"
        Me.uFontSize.Size = New System.Drawing.Size(64, 20)
        Me.uFontSize.TabIndex = 3
        Me.uFontSize.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'cboWrapText
        '
        Me.cboWrapText.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWrapText.Items.AddRange(New Object() {"True", "False"})
        Me.cboWrapText.Location = New System.Drawing.Point(12, 131)
        Me.cboWrapText.Name = "cboWrapText"
        Me.cboWrapText.Size = New System.Drawing.Size(172, 21)
        Me.cboWrapText.TabIndex = 2
        '
        'cboSkin
        '
        Me.cboSkin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSkin.Items.AddRange(New Object() {"StickyNote", "WinXP", "Asphalt", "Sky", "Caramel", "RedAlert"})
        Me.cboSkin.Location = New System.Drawing.Point(12, 79)
        Me.cboSkin.Name = "cboSkin"
        Me.cboSkin.Size = New System.Drawing.Size(172, 21)
        Me.cboSkin.TabIndex = 1
        '
        'txtHeaderText
        '
        Me.txtHeaderText.Location = New System.Drawing.Point(12, 34)
        Me.txtHeaderText.Name = "txtHeaderText"
        Me.txtHeaderText.Size = New System.Drawing.Size(172, 20)
        Me.txtHeaderText.TabIndex = 0
        '
        'DesignerContainer
        '
        Me.DesignerContainer.BackColor = System.Drawing.Color.White
        Me.DesignerContainer.Controls.Add(Me.txtBubbleHelpText)
        Me.DesignerContainer.Controls.Add(Me.Label1)
        Me.DesignerContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DesignerContainer.Location = New System.Drawing.Point(200, 0)
        Me.DesignerContainer.Name = "DesignerContainer"
        Me.DesignerContainer.Size = New System.Drawing.Size(458, 384)
        Me.DesignerContainer.TabIndex = 1
        '
        'txtBubbleHelpText
        '
        Me.txtBubbleHelpText.BackColor = System.Drawing.SystemColors.Info
        Me.txtBubbleHelpText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBubbleHelpText.Location = New System.Drawing.Point(128, 9)
        Me.txtBubbleHelpText.Name = "txtBubbleHelpText"
        Me.txtBubbleHelpText.Size = New System.Drawing.Size(304, 20)
        Me.txtBubbleHelpText.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(20, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Bubble Help Text:"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnOK)
        Me.Panel3.Controls.Add(Me.btnCancel)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 384)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(658, 52)
        Me.Panel3.TabIndex = 2
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(484, 13)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 25)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(568, 13)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        '
        'StickyNoteEditor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(658, 436)
        Me.Controls.Add(Me.DesignerContainer)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "StickyNoteEditor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sticky Note Editor"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.uFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DesignerContainer.ResumeLayout(False)
        Me.DesignerContainer.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
