<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatasetQueryWizard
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
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DatasetQueryWizard))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.Label6 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Wizard1 = New VIS.Gui.Wizard.Wizard
        Me.wpSelectWorldorQuery = New VIS.Gui.Wizard.WizardPage
        Me.pnlSelectWorld = New DevExpress.XtraEditors.PanelControl
        Me.lblWorldInfo = New DevExpress.XtraEditors.LabelControl
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnSelectWorld = New DevExpress.XtraEditors.SimpleButton
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.wpBuildQuery = New VIS.Gui.Wizard.WizardPage
        Me.wpFinish = New VIS.Gui.Wizard.WizardPage
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.wpChartConfig = New VIS.Gui.Wizard.WizardPage
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.Header1 = New VIS.Gui.Wizard.Header
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Wizard1.SuspendLayout()
        Me.wpSelectWorldorQuery.SuspendLayout()
        CType(Me.pnlSelectWorld, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSelectWorld.SuspendLayout()
        Me.wpFinish.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageSize = New System.Drawing.Size(185, 150)
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(178, 41)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.ToolTipController1.SetSuperTip(Me.Label6, Nothing)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Finished!"
        '
        'Panel2
        '
        Me.Panel2.BackgroundImage = CType(resources.GetObject("Panel2.BackgroundImage"), System.Drawing.Image)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(151, 491)
        Me.ToolTipController1.SetSuperTip(Me.Panel2, Nothing)
        Me.Panel2.TabIndex = 1
        '
        'Wizard1
        '
        Me.Wizard1.Controls.Add(Me.wpFinish)
        Me.Wizard1.Controls.Add(Me.wpBuildQuery)
        Me.Wizard1.Controls.Add(Me.wpSelectWorldorQuery)
        Me.Wizard1.Controls.Add(Me.wpChartConfig)
        Me.Wizard1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Wizard1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Wizard1.Location = New System.Drawing.Point(0, 61)
        Me.Wizard1.Name = "Wizard1"
        Me.Wizard1.Pages.AddRange(New VIS.Gui.Wizard.WizardPage() {Me.wpSelectWorldorQuery, Me.wpBuildQuery, Me.wpFinish})
        Me.Wizard1.Size = New System.Drawing.Size(679, 539)
        Me.ToolTipController1.SetSuperTip(Me.Wizard1, Nothing)
        Me.Wizard1.TabIndex = 4
        '
        'wpSelectWorldorQuery
        '
        Me.wpSelectWorldorQuery.Controls.Add(Me.pnlSelectWorld)
        Me.wpSelectWorldorQuery.Controls.Add(Me.LabelControl2)
        Me.wpSelectWorldorQuery.Controls.Add(Me.Label3)
        Me.wpSelectWorldorQuery.Controls.Add(Me.Label2)
        Me.wpSelectWorldorQuery.Controls.Add(Me.Panel1)
        Me.wpSelectWorldorQuery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wpSelectWorldorQuery.IsFinishPage = False
        Me.wpSelectWorldorQuery.Location = New System.Drawing.Point(0, 0)
        Me.wpSelectWorldorQuery.Name = "wpSelectWorldorQuery"
        Me.wpSelectWorldorQuery.Size = New System.Drawing.Size(679, 491)
        Me.ToolTipController1.SetSuperTip(Me.wpSelectWorldorQuery, Nothing)
        Me.wpSelectWorldorQuery.TabIndex = 1
        '
        'pnlSelectWorld
        '
        Me.pnlSelectWorld.Controls.Add(Me.lblWorldInfo)
        Me.pnlSelectWorld.Controls.Add(Me.Label1)
        Me.pnlSelectWorld.Controls.Add(Me.Label5)
        Me.pnlSelectWorld.Controls.Add(Me.btnSelectWorld)
        Me.pnlSelectWorld.Location = New System.Drawing.Point(157, 65)
        Me.pnlSelectWorld.Name = "pnlSelectWorld"
        Me.pnlSelectWorld.Size = New System.Drawing.Size(499, 73)
        Me.ToolTipController1.SetSuperTip(Me.pnlSelectWorld, Nothing)
        Me.pnlSelectWorld.TabIndex = 23
        '
        'lblWorldInfo
        '
        Me.lblWorldInfo.Appearance.BackColor = System.Drawing.Color.White
        Me.lblWorldInfo.Appearance.Image = CType(resources.GetObject("lblWorldInfo.Appearance.Image"), System.Drawing.Image)
        Me.lblWorldInfo.Appearance.Options.UseBackColor = True
        Me.lblWorldInfo.Appearance.Options.UseImage = True
        Me.lblWorldInfo.AutoEllipsis = True
        Me.lblWorldInfo.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblWorldInfo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.lblWorldInfo.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.lblWorldInfo.Location = New System.Drawing.Point(65, 41)
        Me.lblWorldInfo.Name = "lblWorldInfo"
        Me.lblWorldInfo.Size = New System.Drawing.Size(340, 20)
        Me.lblWorldInfo.TabIndex = 15
        Me.lblWorldInfo.Text = " <Select World>"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(309, 13)
        Me.ToolTipController1.SetSuperTip(Me.Label1, Nothing)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Select the BlueSky World that will be used to to build this query"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(20, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.ToolTipController1.SetSuperTip(Me.Label5, Nothing)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "World:"
        '
        'btnSelectWorld
        '
        Me.btnSelectWorld.Location = New System.Drawing.Point(411, 41)
        Me.btnSelectWorld.Name = "btnSelectWorld"
        Me.btnSelectWorld.Size = New System.Drawing.Size(24, 22)
        Me.btnSelectWorld.TabIndex = 2
        Me.btnSelectWorld.Text = "..."
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Options.UseTextOptions = True
        Me.LabelControl2.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.LabelControl2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl2.Location = New System.Drawing.Point(179, 38)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(446, 21)
        Me.LabelControl2.TabIndex = 20
        Me.LabelControl2.Text = "This wizard will walk you through the steps of creating your query."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(176, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(175, 13)
        Me.ToolTipController1.SetSuperTip(Me.Label3, Nothing)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Welcome to the Query Wizard"
        '
        'Label2
        '
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.Location = New System.Drawing.Point(616, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 32)
        ToolTipTitleItem1.Text = "Wizard Help"
        ToolTipItem1.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem1.Appearance.Options.UseImage = True
        ToolTipItem1.Image = CType(resources.GetObject("ToolTipItem1.Image"), System.Drawing.Image)
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Select a BlueSky World from which to query from. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "A BlueSky World i" & _
            "s a metadata layer that defines some unique information that is available to you." & " "
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "BlueSky Administrator Help"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.ToolTipController1.SetSuperTip(Me.Label2, SuperToolTip1)
        Me.Label2.TabIndex = 8
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(151, 491)
        Me.ToolTipController1.SetSuperTip(Me.Panel1, Nothing)
        Me.Panel1.TabIndex = 0
        '
        'wpBuildQuery
        '
        Me.wpBuildQuery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wpBuildQuery.IsFinishPage = False
        Me.wpBuildQuery.Location = New System.Drawing.Point(0, 0)
        Me.wpBuildQuery.Name = "wpBuildQuery"
        Me.wpBuildQuery.Size = New System.Drawing.Size(679, 491)
        Me.ToolTipController1.SetSuperTip(Me.wpBuildQuery, Nothing)
        Me.wpBuildQuery.TabIndex = 3
        '
        'wpFinish
        '
        Me.wpFinish.Controls.Add(Me.LabelControl3)
        Me.wpFinish.Controls.Add(Me.Label6)
        Me.wpFinish.Controls.Add(Me.Panel2)
        Me.wpFinish.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wpFinish.IsFinishPage = True
        Me.wpFinish.Location = New System.Drawing.Point(0, 0)
        Me.wpFinish.Name = "wpFinish"
        Me.wpFinish.Size = New System.Drawing.Size(679, 491)
        Me.ToolTipController1.SetSuperTip(Me.wpFinish, Nothing)
        Me.wpFinish.TabIndex = 2
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Options.UseTextOptions = True
        Me.LabelControl3.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.LabelControl3.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl3.Location = New System.Drawing.Point(181, 60)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(458, 26)
        Me.LabelControl3.TabIndex = 20
        Me.LabelControl3.Text = "Click the Finish button to complete the Wizard!"
        '
        'wpChartConfig
        '
        Me.wpChartConfig.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wpChartConfig.IsFinishPage = False
        Me.wpChartConfig.Location = New System.Drawing.Point(0, 0)
        Me.wpChartConfig.Name = "wpChartConfig"
        Me.wpChartConfig.Size = New System.Drawing.Size(679, 539)
        Me.ToolTipController1.SetSuperTip(Me.wpChartConfig, Nothing)
        Me.wpChartConfig.TabIndex = 5
        '
        'Header1
        '
        Me.Header1.BackColor = System.Drawing.SystemColors.Control
        Me.Header1.CausesValidation = False
        Me.Header1.Description = "This wizard will assist you in designing a new query"
        Me.Header1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header1.Image = CType(resources.GetObject("Header1.Image"), System.Drawing.Image)
        Me.Header1.Location = New System.Drawing.Point(0, 0)
        Me.Header1.Name = "Header1"
        Me.Header1.Size = New System.Drawing.Size(679, 61)
        Me.ToolTipController1.SetSuperTip(Me.Header1, Nothing)
        Me.Header1.TabIndex = 3
        Me.Header1.Title = "Query Wizard"
        '
        'DatasetQueryWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(679, 600)
        Me.Controls.Add(Me.Wizard1)
        Me.Controls.Add(Me.Header1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DatasetQueryWizard"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ToolTipController1.SetSuperTip(Me, Nothing)
        Me.Text = "Query Wizard"
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Wizard1.ResumeLayout(False)
        Me.wpSelectWorldorQuery.ResumeLayout(False)
        Me.wpSelectWorldorQuery.PerformLayout()
        CType(Me.pnlSelectWorld, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSelectWorld.ResumeLayout(False)
        Me.pnlSelectWorld.PerformLayout()
        Me.wpFinish.ResumeLayout(False)
        Me.wpFinish.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Wizard1 As VIS.Gui.Wizard.Wizard
    Friend WithEvents wpSelectWorldorQuery As VIS.Gui.Wizard.WizardPage
    Friend WithEvents pnlSelectWorld As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblWorldInfo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnSelectWorld As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents wpFinish As VIS.Gui.Wizard.WizardPage
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents wpBuildQuery As VIS.Gui.Wizard.WizardPage
    Friend WithEvents Header1 As VIS.Gui.Wizard.Header
    Friend WithEvents wpChartConfig As VIS.Gui.Wizard.WizardPage
End Class
