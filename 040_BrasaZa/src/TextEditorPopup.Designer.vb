<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TextEditorPopup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TextEditorPopup))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.txtTextEditor = New RichTextBoxExtended.RichTextBoxExtended
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 403)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(632, 39)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnCancel)
        Me.Panel2.Controls.Add(Me.btnOK)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(432, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(200, 39)
        Me.Panel2.TabIndex = 2
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(107, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(22, 8)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'txtTextEditor
        '
        Me.txtTextEditor.AcceptsTab = True
        Me.txtTextEditor.AutoWordSelection = False
        '
        'txtTextEditor.RichTextBox
        '
        Me.txtTextEditor.RichTextBox.AcceptsTab = True
        Me.txtTextEditor.RichTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTextEditor.RichTextBox.Location = New System.Drawing.Point(0, 26)
        Me.txtTextEditor.RichTextBox.Name = "rtb1"
        Me.txtTextEditor.RichTextBox.Size = New System.Drawing.Size(632, 377)
        Me.txtTextEditor.RichTextBox.TabIndex = 1
        Me.txtTextEditor.Controls.Add(Me.txtTextEditor.RichTextBox)
        Me.txtTextEditor.DetectURLs = True
        Me.txtTextEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTextEditor.Location = New System.Drawing.Point(0, 0)
        Me.txtTextEditor.Name = "txtTextEditor"
        Me.txtTextEditor.ReadOnly = False
        Me.txtTextEditor.ShowBold = True
        Me.txtTextEditor.ShowCenterJustify = True
        Me.txtTextEditor.ShowColors = True
        Me.txtTextEditor.ShowCopy = True
        Me.txtTextEditor.ShowCut = True
        Me.txtTextEditor.ShowFont = True
        Me.txtTextEditor.ShowFontSize = True
        Me.txtTextEditor.ShowItalic = True
        Me.txtTextEditor.ShowLeftJustify = True
        Me.txtTextEditor.ShowOpen = False
        Me.txtTextEditor.ShowPaste = True
        Me.txtTextEditor.ShowRedo = True
        Me.txtTextEditor.ShowRightJustify = True
        Me.txtTextEditor.ShowSave = False
        Me.txtTextEditor.ShowStamp = True
        Me.txtTextEditor.ShowStrikeout = True
        Me.txtTextEditor.ShowToolBarText = False
        Me.txtTextEditor.ShowUnderline = True
        Me.txtTextEditor.ShowUndo = True
        Me.txtTextEditor.Size = New System.Drawing.Size(632, 403)
        Me.txtTextEditor.StampAction = RichTextBoxExtended.StampActions.EditedBy
        Me.txtTextEditor.StampColor = System.Drawing.Color.Black
        Me.txtTextEditor.TabIndex = 2
        '
        'txtTextEditor.Toolbar
        '
        Me.txtTextEditor.Toolbar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.txtTextEditor.Toolbar.ButtonSize = New System.Drawing.Size(16, 16)
        Me.txtTextEditor.Toolbar.Divider = False
        Me.txtTextEditor.Toolbar.DropDownArrows = True
        Me.txtTextEditor.Toolbar.Location = New System.Drawing.Point(0, 0)
        Me.txtTextEditor.Toolbar.Name = "tb1"
        Me.txtTextEditor.Toolbar.ShowToolTips = True
        Me.txtTextEditor.Toolbar.Size = New System.Drawing.Size(632, 26)
        Me.txtTextEditor.Toolbar.TabIndex = 0
        '
        'TextEditorPopup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(632, 442)
        Me.Controls.Add(Me.txtTextEditor)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TextEditorPopup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Editor"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtTextEditor As RichTextBoxExtended.RichTextBoxExtended
End Class
