<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PerformanceBooksFieldFormats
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PerformanceBooksFieldFormats))
    Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
    Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
    Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
    Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
    Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
    Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label9 = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Panel2 = New System.Windows.Forms.Panel()
    Me.lstFields = New System.Windows.Forms.ListBox()
    Me.Panel3 = New System.Windows.Forms.Panel()
    Me.ColumnHeader = New System.Windows.Forms.TextBox()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
    Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
    Me.lblAlignSymbol = New System.Windows.Forms.Label()
    Me.AlignSymbol = New System.Windows.Forms.ComboBox()
    Me.CurrencySymbol = New System.Windows.Forms.TextBox()
    Me.lblCurrencySymbol = New System.Windows.Forms.Label()
    Me.Precision = New System.Windows.Forms.NumericUpDown()
    Me.lblPrecision = New System.Windows.Forms.Label()
    Me.UseThousandsSeparator = New System.Windows.Forms.CheckBox()
    Me.DataType = New System.Windows.Forms.ComboBox()
    Me.lblDataType = New System.Windows.Forms.Label()
    Me.CurrentIndex = New System.Windows.Forms.TextBox()
    Me.Panel1.SuspendLayout()
    Me.Panel3.SuspendLayout()
    CType(Me.Precision, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Panel1
    '
    Me.Panel1.BackColor = System.Drawing.Color.White
    Me.Panel1.Controls.Add(Me.Label4)
    Me.Panel1.Controls.Add(Me.Label9)
    Me.Panel1.Controls.Add(Me.Label1)
    Me.Panel1.Controls.Add(Me.Label2)
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel1.Location = New System.Drawing.Point(0, 0)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(485, 41)
    Me.ToolTipController1.SetSuperTip(Me.Panel1, Nothing)
    Me.Panel1.TabIndex = 29
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(58, 21)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(208, 13)
    Me.ToolTipController1.SetSuperTip(Me.Label4, Nothing)
    Me.Label4.TabIndex = 21
    Me.Label4.Text = "Format the data columns for the grid view"
    '
    'Label9
    '
    Me.Label9.AutoSize = True
    Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label9.Location = New System.Drawing.Point(58, 6)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(84, 13)
    Me.ToolTipController1.SetSuperTip(Me.Label9, Nothing)
    Me.Label9.TabIndex = 20
    Me.Label9.Text = "Data Formats"
    '
    'Label1
    '
    Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
    Me.Label1.Location = New System.Drawing.Point(7, 4)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(32, 32)
    Me.ToolTipController1.SetSuperTip(Me.Label1, Nothing)
    Me.Label1.TabIndex = 0
    '
    'Label2
    '
    Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
    Me.Label2.Location = New System.Drawing.Point(448, 6)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(30, 30)
    ToolTipTitleItem1.Text = "Data Formats"
    ToolTipItem1.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
    ToolTipItem1.Appearance.Options.UseImage = True
    ToolTipItem1.Image = CType(resources.GetObject("ToolTipItem2.Image"), System.Drawing.Image)
    ToolTipItem1.LeftIndent = 6
    ToolTipItem1.Text = "Click on each of the data elements on the left, then configure the formatting on " & _
        "the right."
    ToolTipTitleItem2.LeftIndent = 6
    ToolTipTitleItem2.Text = "BlueSky Administrator"
    SuperToolTip1.Items.Add(ToolTipTitleItem1)
    SuperToolTip1.Items.Add(ToolTipItem1)
    SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
    SuperToolTip1.Items.Add(ToolTipTitleItem2)
    Me.ToolTipController1.SetSuperTip(Me.Label2, SuperToolTip1)
    Me.Label2.TabIndex = 5
    '
    'Panel2
    '
    Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.Panel2.Location = New System.Drawing.Point(0, 227)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(485, 18)
    Me.ToolTipController1.SetSuperTip(Me.Panel2, Nothing)
    Me.Panel2.TabIndex = 30
    '
    'lstFields
    '
    Me.lstFields.Dock = System.Windows.Forms.DockStyle.Left
    Me.lstFields.FormattingEnabled = True
    Me.lstFields.Location = New System.Drawing.Point(0, 41)
    Me.lstFields.Name = "lstFields"
    Me.lstFields.Size = New System.Drawing.Size(161, 186)
    Me.ToolTipController1.SetSuperTip(Me.lstFields, Nothing)
    Me.lstFields.TabIndex = 31
    '
    'Panel3
    '
    Me.Panel3.Controls.Add(Me.CurrentIndex)
    Me.Panel3.Controls.Add(Me.ColumnHeader)
    Me.Panel3.Controls.Add(Me.Label3)
    Me.Panel3.Controls.Add(Me.btnCancel)
    Me.Panel3.Controls.Add(Me.btnOK)
    Me.Panel3.Controls.Add(Me.lblAlignSymbol)
    Me.Panel3.Controls.Add(Me.AlignSymbol)
    Me.Panel3.Controls.Add(Me.CurrencySymbol)
    Me.Panel3.Controls.Add(Me.lblCurrencySymbol)
    Me.Panel3.Controls.Add(Me.Precision)
    Me.Panel3.Controls.Add(Me.lblPrecision)
    Me.Panel3.Controls.Add(Me.UseThousandsSeparator)
    Me.Panel3.Controls.Add(Me.DataType)
    Me.Panel3.Controls.Add(Me.lblDataType)
    Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Panel3.Location = New System.Drawing.Point(161, 41)
    Me.Panel3.Name = "Panel3"
    Me.Panel3.Size = New System.Drawing.Size(324, 186)
    Me.ToolTipController1.SetSuperTip(Me.Panel3, Nothing)
    Me.Panel3.TabIndex = 32
    '
    'ColumnHeader
    '
    Me.ColumnHeader.Location = New System.Drawing.Point(150, 33)
    Me.ColumnHeader.Name = "ColumnHeader"
    Me.ColumnHeader.Size = New System.Drawing.Size(159, 20)
    Me.ToolTipController1.SetSuperTip(Me.ColumnHeader, Nothing)
    Me.ColumnHeader.TabIndex = 12
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(147, 16)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(86, 13)
    Me.ToolTipController1.SetSuperTip(Me.Label3, Nothing)
    Me.Label3.TabIndex = 11
    Me.Label3.Text = "Column header: "
    '
    'btnCancel
    '
    Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnCancel.Location = New System.Drawing.Point(234, 147)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(75, 23)
    Me.btnCancel.TabIndex = 10
    Me.btnCancel.Text = "Cancel"
    '
    'btnOK
    '
    Me.btnOK.Location = New System.Drawing.Point(150, 147)
    Me.btnOK.Name = "btnOK"
    Me.btnOK.Size = New System.Drawing.Size(75, 23)
    Me.btnOK.TabIndex = 9
    Me.btnOK.Text = "OK"
    '
    'lblAlignSymbol
    '
    Me.lblAlignSymbol.AutoSize = True
    Me.lblAlignSymbol.Location = New System.Drawing.Point(153, 103)
    Me.lblAlignSymbol.Name = "lblAlignSymbol"
    Me.lblAlignSymbol.Size = New System.Drawing.Size(70, 13)
    Me.ToolTipController1.SetSuperTip(Me.lblAlignSymbol, Nothing)
    Me.lblAlignSymbol.TabIndex = 8
    Me.lblAlignSymbol.Text = "Align symbol:"
    '
    'AlignSymbol
    '
    Me.AlignSymbol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.AlignSymbol.FormattingEnabled = True
    Me.AlignSymbol.Items.AddRange(New Object() {"left", "right"})
    Me.AlignSymbol.Location = New System.Drawing.Point(229, 100)
    Me.AlignSymbol.Name = "AlignSymbol"
    Me.AlignSymbol.Size = New System.Drawing.Size(80, 21)
    Me.ToolTipController1.SetSuperTip(Me.AlignSymbol, Nothing)
    Me.AlignSymbol.TabIndex = 7
    '
    'CurrencySymbol
    '
    Me.CurrencySymbol.Location = New System.Drawing.Point(103, 100)
    Me.CurrencySymbol.Name = "CurrencySymbol"
    Me.CurrencySymbol.Size = New System.Drawing.Size(41, 20)
    Me.ToolTipController1.SetSuperTip(Me.CurrencySymbol, Nothing)
    Me.CurrencySymbol.TabIndex = 6
    '
    'lblCurrencySymbol
    '
    Me.lblCurrencySymbol.AutoSize = True
    Me.lblCurrencySymbol.Location = New System.Drawing.Point(6, 103)
    Me.lblCurrencySymbol.Name = "lblCurrencySymbol"
    Me.lblCurrencySymbol.Size = New System.Drawing.Size(91, 13)
    Me.ToolTipController1.SetSuperTip(Me.lblCurrencySymbol, Nothing)
    Me.lblCurrencySymbol.TabIndex = 5
    Me.lblCurrencySymbol.Text = "Currency symbol:"
    '
    'Precision
    '
    Me.Precision.Location = New System.Drawing.Point(103, 70)
    Me.Precision.Name = "Precision"
    Me.Precision.Size = New System.Drawing.Size(36, 20)
    Me.ToolTipController1.SetSuperTip(Me.Precision, Nothing)
    Me.Precision.TabIndex = 4
    '
    'lblPrecision
    '
    Me.lblPrecision.AutoSize = True
    Me.lblPrecision.Location = New System.Drawing.Point(6, 74)
    Me.lblPrecision.Name = "lblPrecision"
    Me.lblPrecision.Size = New System.Drawing.Size(53, 13)
    Me.ToolTipController1.SetSuperTip(Me.lblPrecision, Nothing)
    Me.lblPrecision.TabIndex = 3
    Me.lblPrecision.Text = "Precision:"
    '
    'UseThousandsSeparator
    '
    Me.UseThousandsSeparator.AutoSize = True
    Me.UseThousandsSeparator.Location = New System.Drawing.Point(156, 73)
    Me.UseThousandsSeparator.Name = "UseThousandsSeparator"
    Me.UseThousandsSeparator.Size = New System.Drawing.Size(149, 17)
    Me.ToolTipController1.SetSuperTip(Me.UseThousandsSeparator, Nothing)
    Me.UseThousandsSeparator.TabIndex = 2
    Me.UseThousandsSeparator.Text = "Use Thousands separator"
    Me.UseThousandsSeparator.UseVisualStyleBackColor = True
    '
    'DataType
    '
    Me.DataType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.DataType.FormattingEnabled = True
    Me.DataType.Items.AddRange(New Object() {"general", "numeric", "currency", ""})
    Me.DataType.Location = New System.Drawing.Point(9, 32)
    Me.DataType.Name = "DataType"
    Me.DataType.Size = New System.Drawing.Size(121, 21)
    Me.ToolTipController1.SetSuperTip(Me.DataType, Nothing)
    Me.DataType.TabIndex = 0
    '
    'lblDataType
    '
    Me.lblDataType.AutoSize = True
    Me.lblDataType.Location = New System.Drawing.Point(6, 16)
    Me.lblDataType.Name = "lblDataType"
    Me.lblDataType.Size = New System.Drawing.Size(95, 13)
    Me.ToolTipController1.SetSuperTip(Me.lblDataType, Nothing)
    Me.lblDataType.TabIndex = 1
    Me.lblDataType.Text = "Format data type:"
    '
    'CurrentIndex
    '
    Me.CurrentIndex.Location = New System.Drawing.Point(9, 147)
    Me.CurrentIndex.Name = "CurrentIndex"
    Me.CurrentIndex.Size = New System.Drawing.Size(41, 20)
    Me.ToolTipController1.SetSuperTip(Me.CurrentIndex, Nothing)
    Me.CurrentIndex.TabIndex = 13
    Me.CurrentIndex.Visible = False
    '
    'PerformanceBooksFieldFormats
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(485, 245)
    Me.Controls.Add(Me.Panel3)
    Me.Controls.Add(Me.lstFields)
    Me.Controls.Add(Me.Panel2)
    Me.Controls.Add(Me.Panel1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "PerformanceBooksFieldFormats"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.ToolTipController1.SetSuperTip(Me, Nothing)
    Me.Text = "Data Formats"
    Me.Panel1.ResumeLayout(False)
    Me.Panel1.PerformLayout()
    Me.Panel3.ResumeLayout(False)
    Me.Panel3.PerformLayout()
    CType(Me.Precision, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents Label9 As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Panel2 As System.Windows.Forms.Panel
  Friend WithEvents lstFields As System.Windows.Forms.ListBox
  Friend WithEvents Panel3 As System.Windows.Forms.Panel
  Friend WithEvents Precision As System.Windows.Forms.NumericUpDown
  Friend WithEvents lblPrecision As System.Windows.Forms.Label
  Friend WithEvents UseThousandsSeparator As System.Windows.Forms.CheckBox
  Friend WithEvents DataType As System.Windows.Forms.ComboBox
  Friend WithEvents lblDataType As System.Windows.Forms.Label
  Friend WithEvents CurrencySymbol As System.Windows.Forms.TextBox
  Friend WithEvents lblCurrencySymbol As System.Windows.Forms.Label
  Friend WithEvents lblAlignSymbol As System.Windows.Forms.Label
  Friend WithEvents AlignSymbol As System.Windows.Forms.ComboBox
  Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
  Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
  Friend WithEvents ColumnHeader As System.Windows.Forms.TextBox
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents CurrentIndex As System.Windows.Forms.TextBox
End Class
