<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportGridDataWizard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExportGridDataWizard))
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ExportTypeList = New DevExpress.XtraEditors.ImageListBoxControl
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblCaption = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.txtFilename = New System.Windows.Forms.TextBox
        Me.GroupTextOptions = New DevExpress.XtraEditors.GroupControl
        Me.lblOther = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.txtOther = New System.Windows.Forms.TextBox
        Me.cboDelimiters = New DevExpress.XtraEditors.ComboBoxEdit
        Me.btnEllipse = New DevExpress.XtraEditors.SimpleButton
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        CType(Me.ExportTypeList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.GroupTextOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupTextOptions.SuspendLayout()
        CType(Me.cboDelimiters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "ExcelIcon.gif")
        Me.ImageList1.Images.SetKeyName(1, "TextIcon.gif")
        Me.ImageList1.Images.SetKeyName(2, "PDFIcon.gif")
        Me.ImageList1.Images.SetKeyName(3, "HTMLIcon.gif")
        Me.ImageList1.Images.SetKeyName(4, "PerformanceBook40.gif")
        '
        'ExportTypeList
        '
        Me.ExportTypeList.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.ExportTypeList.Dock = System.Windows.Forms.DockStyle.Left
        Me.ExportTypeList.ImageList = Me.ImageList1
        Me.ExportTypeList.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageListBoxItem() {New DevExpress.XtraEditors.Controls.ImageListBoxItem("Excel", 0), New DevExpress.XtraEditors.Controls.ImageListBoxItem("Text", 1), New DevExpress.XtraEditors.Controls.ImageListBoxItem("PDF", 2), New DevExpress.XtraEditors.Controls.ImageListBoxItem("HTML", 3), New DevExpress.XtraEditors.Controls.ImageListBoxItem("XML", 4)})
        Me.ExportTypeList.Location = New System.Drawing.Point(0, 36)
        Me.ExportTypeList.Name = "ExportTypeList"
        Me.ExportTypeList.Size = New System.Drawing.Size(136, 228)
        Me.ExportTypeList.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.lblCaption)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(626, 36)
        Me.Panel1.TabIndex = 1
        '
        'lblCaption
        '
        Me.lblCaption.AutoSize = True
        Me.lblCaption.Location = New System.Drawing.Point(46, 7)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(279, 13)
        Me.lblCaption.TabIndex = 2
        Me.lblCaption.Text = "Select the export file type and filename/path information"
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 32)
        ToolTipTitleItem7.Text = "Export"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Select the type of file to export to on the left, then fill in the necessary para" & _
            "meters such as File name and Click 'OK'"
        SuperToolTip3.Items.Add(ToolTipTitleItem7)
        SuperToolTip3.Items.Add(ToolTipItem8)
        Me.ToolTipController1.SetSuperTip(Me.Label1, SuperToolTip3)
        Me.Label1.TabIndex = 0
        '
        'txtFilename
        '
        Me.txtFilename.Location = New System.Drawing.Point(152, 62)
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.Size = New System.Drawing.Size(431, 21)
        Me.txtFilename.TabIndex = 1
        '
        'GroupTextOptions
        '
        Me.GroupTextOptions.Controls.Add(Me.lblOther)
        Me.GroupTextOptions.Controls.Add(Me.LabelControl2)
        Me.GroupTextOptions.Controls.Add(Me.txtOther)
        Me.GroupTextOptions.Controls.Add(Me.cboDelimiters)
        Me.GroupTextOptions.Location = New System.Drawing.Point(152, 88)
        Me.GroupTextOptions.Name = "GroupTextOptions"
        Me.GroupTextOptions.Size = New System.Drawing.Size(431, 89)
        Me.GroupTextOptions.TabIndex = 7
        Me.GroupTextOptions.Text = "Text Options"
        Me.GroupTextOptions.Visible = False
        '
        'lblOther
        '
        Me.lblOther.Location = New System.Drawing.Point(176, 26)
        Me.lblOther.Name = "lblOther"
        Me.lblOther.Size = New System.Drawing.Size(28, 13)
        Me.lblOther.TabIndex = 8
        Me.lblOther.Text = "Other"
        Me.lblOther.Visible = False
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(11, 26)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(79, 13)
        Me.LabelControl2.TabIndex = 7
        Me.LabelControl2.Text = "Column Delimiter"
        '
        'txtOther
        '
        Me.txtOther.Location = New System.Drawing.Point(176, 43)
        Me.txtOther.Name = "txtOther"
        Me.txtOther.Size = New System.Drawing.Size(85, 21)
        ToolTipTitleItem1.Text = "Other Delimiter"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Here you can enter any text character or string that will be used as the column " & _
            "delimiter in the exported text file..."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.ToolTipController1.SetSuperTip(Me.txtOther, SuperToolTip1)
        Me.txtOther.TabIndex = 4
        Me.txtOther.Visible = False
        '
        'cboDelimiters
        '
        Me.cboDelimiters.EditValue = "Tab"
        Me.cboDelimiters.Location = New System.Drawing.Point(11, 43)
        Me.cboDelimiters.Name = "cboDelimiters"
        Me.cboDelimiters.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboDelimiters.Properties.Items.AddRange(New Object() {"Tab", "Comma (CSV)", "Pipe", "Star", "Other"})
        Me.cboDelimiters.Size = New System.Drawing.Size(150, 20)
        Me.cboDelimiters.TabIndex = 3
        Me.cboDelimiters.ToolTip = "Select the column delimiter"
        '
        'btnEllipse
        '
        Me.btnEllipse.Location = New System.Drawing.Point(585, 60)
        Me.btnEllipse.Name = "btnEllipse"
        Me.btnEllipse.Size = New System.Drawing.Size(30, 23)
        Me.btnEllipse.TabIndex = 2
        Me.btnEllipse.Text = "..."
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(456, 229)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(537, 229)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(152, 45)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(49, 13)
        Me.LabelControl1.TabIndex = 6
        Me.LabelControl1.Text = "File name:"
        '
        'ExportGridDataWizard
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(626, 264)
        Me.Controls.Add(Me.GroupTextOptions)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnEllipse)
        Me.Controls.Add(Me.txtFilename)
        Me.Controls.Add(Me.ExportTypeList)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExportGridDataWizard"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Export"
        CType(Me.ExportTypeList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.GroupTextOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupTextOptions.ResumeLayout(False)
        Me.GroupTextOptions.PerformLayout()
        CType(Me.cboDelimiters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ExportTypeList As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFilename As System.Windows.Forms.TextBox
    Friend WithEvents btnEllipse As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupTextOptions As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblOther As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtOther As System.Windows.Forms.TextBox
    Friend WithEvents cboDelimiters As DevExpress.XtraEditors.ComboBoxEdit

End Class
