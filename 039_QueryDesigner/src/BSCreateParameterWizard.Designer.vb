<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BSCreateParameterWizard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BSCreateParameterWizard))
        Me.WizardControl1 = New DevExpress.XtraWizard.WizardControl
        Me.Label1 = New System.Windows.Forms.Label
        Me.wpWelcome = New DevExpress.XtraWizard.WelcomeWizardPage
        Me.llShowParameterManagementForm = New System.Windows.Forms.LinkLabel
        Me.rdoWhatToDo = New DevExpress.XtraEditors.RadioGroup
        Me.wpSelectExistingParameter = New DevExpress.XtraWizard.WizardPage
        Me.lstExistingParameters = New DevExpress.XtraEditors.ListBoxControl
        Me.wpFinished = New DevExpress.XtraWizard.CompletionWizardPage
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl
        Me.wpCreateParameter = New DevExpress.XtraWizard.WizardPage
        Me.cboFormatMask = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl
        Me.txtHelpMessage = New DevExpress.XtraEditors.TextEdit
        Me.txtPrompt = New DevExpress.XtraEditors.TextEdit
        Me.txtParameterName = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.wpConfigureLOV = New DevExpress.XtraWizard.WizardPage
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.btnRemoveLOV = New DevExpress.XtraEditors.SimpleButton
        Me.btnViewLOV = New DevExpress.XtraEditors.SimpleButton
        Me.btnCreateLOVQuery = New DevExpress.XtraEditors.SimpleButton
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl
        Me.txtDefaultValue = New DevExpress.XtraEditors.TextEdit
        CType(Me.WizardControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl1.SuspendLayout()
        Me.wpWelcome.SuspendLayout()
        CType(Me.rdoWhatToDo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wpSelectExistingParameter.SuspendLayout()
        CType(Me.lstExistingParameters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wpFinished.SuspendLayout()
        Me.wpCreateParameter.SuspendLayout()
        CType(Me.cboFormatMask.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHelpMessage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrompt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtParameterName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wpConfigureLOV.SuspendLayout()
        CType(Me.txtDefaultValue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl1
        '
        Me.WizardControl1.Appearance.ExteriorPage.BorderColor = System.Drawing.Color.White
        Me.WizardControl1.Appearance.ExteriorPage.Options.UseBorderColor = True
        Me.WizardControl1.Appearance.Page.BorderColor = System.Drawing.Color.White
        Me.WizardControl1.Appearance.Page.Options.UseBorderColor = True
        Me.WizardControl1.Controls.Add(Me.Label1)
        Me.WizardControl1.Controls.Add(Me.wpWelcome)
        Me.WizardControl1.Controls.Add(Me.wpSelectExistingParameter)
        Me.WizardControl1.Controls.Add(Me.wpFinished)
        Me.WizardControl1.Controls.Add(Me.wpCreateParameter)
        Me.WizardControl1.Controls.Add(Me.wpConfigureLOV)
        Me.WizardControl1.Name = "WizardControl1"
        Me.WizardControl1.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.wpWelcome, Me.wpSelectExistingParameter, Me.wpCreateParameter, Me.wpConfigureLOV, Me.wpFinished})
        Me.WizardControl1.Text = "Parameter Wizard"
        Me.WizardControl1.WizardStyle = DevExpress.XtraWizard.WizardStyle.WizardAero
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(353, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 53)
        Me.Label1.TabIndex = 11
        '
        'wpWelcome
        '
        Me.wpWelcome.Controls.Add(Me.llShowParameterManagementForm)
        Me.wpWelcome.Controls.Add(Me.rdoWhatToDo)
        Me.wpWelcome.IntroductionText = ""
        Me.wpWelcome.Name = "wpWelcome"
        Me.wpWelcome.Size = New System.Drawing.Size(370, 166)
        Me.wpWelcome.Text = "What would you like to do?"
        '
        'llShowParameterManagementForm
        '
        Me.llShowParameterManagementForm.AutoSize = True
        Me.llShowParameterManagementForm.BackColor = System.Drawing.Color.Transparent
        Me.llShowParameterManagementForm.Location = New System.Drawing.Point(7, 142)
        Me.llShowParameterManagementForm.Name = "llShowParameterManagementForm"
        Me.llShowParameterManagementForm.Size = New System.Drawing.Size(214, 13)
        Me.llShowParameterManagementForm.TabIndex = 1
        Me.llShowParameterManagementForm.TabStop = True
        Me.llShowParameterManagementForm.Text = "Show me the Parameter Management Form"
        '
        'rdoWhatToDo
        '
        Me.rdoWhatToDo.EditValue = "NEW"
        Me.rdoWhatToDo.Location = New System.Drawing.Point(10, 13)
        Me.rdoWhatToDo.Name = "rdoWhatToDo"
        Me.rdoWhatToDo.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.rdoWhatToDo.Properties.Appearance.Options.UseFont = True
        Me.rdoWhatToDo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoWhatToDo.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("NEW", "Create a new parameter"), New DevExpress.XtraEditors.Controls.RadioGroupItem("EXISTING", "Use an existing parameter")})
        Me.rdoWhatToDo.Size = New System.Drawing.Size(342, 67)
        Me.rdoWhatToDo.TabIndex = 0
        '
        'wpSelectExistingParameter
        '
        Me.wpSelectExistingParameter.Controls.Add(Me.lstExistingParameters)
        Me.wpSelectExistingParameter.Name = "wpSelectExistingParameter"
        Me.wpSelectExistingParameter.Size = New System.Drawing.Size(370, 166)
        Me.wpSelectExistingParameter.Text = "Select the parameter to use"
        '
        'lstExistingParameters
        '
        Me.lstExistingParameters.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lstExistingParameters.Appearance.Options.UseFont = True
        Me.lstExistingParameters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstExistingParameters.Location = New System.Drawing.Point(0, 0)
        Me.lstExistingParameters.Name = "lstExistingParameters"
        Me.lstExistingParameters.Size = New System.Drawing.Size(370, 166)
        Me.lstExistingParameters.TabIndex = 0
        '
        'wpFinished
        '
        Me.wpFinished.Controls.Add(Me.LabelControl7)
        Me.wpFinished.Name = "wpFinished"
        Me.wpFinished.Size = New System.Drawing.Size(370, 166)
        Me.wpFinished.Text = "Finished!"
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(17, 20)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(225, 13)
        Me.LabelControl7.TabIndex = 0
        Me.LabelControl7.Text = "Click the Finish button below to exit the Wizard"
        '
        'wpCreateParameter
        '
        Me.wpCreateParameter.Controls.Add(Me.txtDefaultValue)
        Me.wpCreateParameter.Controls.Add(Me.LabelControl9)
        Me.wpCreateParameter.Controls.Add(Me.cboFormatMask)
        Me.wpCreateParameter.Controls.Add(Me.LabelControl8)
        Me.wpCreateParameter.Controls.Add(Me.txtHelpMessage)
        Me.wpCreateParameter.Controls.Add(Me.txtPrompt)
        Me.wpCreateParameter.Controls.Add(Me.txtParameterName)
        Me.wpCreateParameter.Controls.Add(Me.LabelControl4)
        Me.wpCreateParameter.Controls.Add(Me.LabelControl3)
        Me.wpCreateParameter.Controls.Add(Me.LabelControl2)
        Me.wpCreateParameter.Name = "wpCreateParameter"
        Me.wpCreateParameter.Size = New System.Drawing.Size(370, 166)
        Me.wpCreateParameter.Text = "Enter the parameter information"
        '
        'cboFormatMask
        '
        Me.cboFormatMask.EditValue = "None"
        Me.cboFormatMask.Location = New System.Drawing.Point(120, 127)
        Me.cboFormatMask.Name = "cboFormatMask"
        Me.cboFormatMask.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboFormatMask.Properties.Items.AddRange(New Object() {"None", "MM/dd/yyyy", "yyyy-MM-dd", "dd-MMM-yyyy"})
        Me.cboFormatMask.Size = New System.Drawing.Size(232, 20)
        Me.cboFormatMask.TabIndex = 4
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.LabelControl8.Appearance.Options.UseFont = True
        Me.LabelControl8.Location = New System.Drawing.Point(12, 128)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(79, 16)
        Me.LabelControl8.TabIndex = 6
        Me.LabelControl8.Text = "Format Mask:"
        '
        'txtHelpMessage
        '
        Me.txtHelpMessage.Location = New System.Drawing.Point(120, 98)
        Me.txtHelpMessage.Name = "txtHelpMessage"
        Me.txtHelpMessage.Size = New System.Drawing.Size(232, 20)
        Me.txtHelpMessage.TabIndex = 3
        '
        'txtPrompt
        '
        Me.txtPrompt.Location = New System.Drawing.Point(120, 40)
        Me.txtPrompt.Name = "txtPrompt"
        Me.txtPrompt.Size = New System.Drawing.Size(232, 20)
        Me.txtPrompt.TabIndex = 1
        '
        'txtParameterName
        '
        Me.txtParameterName.Location = New System.Drawing.Point(120, 11)
        Me.txtParameterName.Name = "txtParameterName"
        Me.txtParameterName.Size = New System.Drawing.Size(232, 20)
        Me.txtParameterName.TabIndex = 0
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(12, 99)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(84, 16)
        Me.LabelControl4.TabIndex = 2
        Me.LabelControl4.Text = "Help Message:"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(12, 41)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(75, 16)
        Me.LabelControl3.TabIndex = 1
        Me.LabelControl3.Text = "Prompt Text:"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(12, 12)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(102, 16)
        Me.LabelControl2.TabIndex = 0
        Me.LabelControl2.Text = "Parameter Name:"
        '
        'wpConfigureLOV
        '
        Me.wpConfigureLOV.Controls.Add(Me.LabelControl6)
        Me.wpConfigureLOV.Controls.Add(Me.LabelControl5)
        Me.wpConfigureLOV.Controls.Add(Me.LabelControl1)
        Me.wpConfigureLOV.Controls.Add(Me.btnRemoveLOV)
        Me.wpConfigureLOV.Controls.Add(Me.btnViewLOV)
        Me.wpConfigureLOV.Controls.Add(Me.btnCreateLOVQuery)
        Me.wpConfigureLOV.Name = "wpConfigureLOV"
        Me.wpConfigureLOV.Size = New System.Drawing.Size(370, 166)
        Me.wpConfigureLOV.Text = "List of Values Configuration"
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl6.Appearance.Options.UseForeColor = True
        Me.LabelControl6.Location = New System.Drawing.Point(136, 95)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(219, 13)
        Me.LabelControl6.TabIndex = 5
        Me.LabelControl6.Text = "Remove the list of values from this parameter"
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl5.Appearance.Options.UseForeColor = True
        Me.LabelControl5.Location = New System.Drawing.Point(136, 48)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(207, 13)
        Me.LabelControl5.TabIndex = 4
        Me.LabelControl5.Text = "View the list of values as the user will see it"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl1.Appearance.Options.UseForeColor = True
        Me.LabelControl1.Location = New System.Drawing.Point(136, 18)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(222, 13)
        Me.LabelControl1.TabIndex = 3
        Me.LabelControl1.Text = "Define the query that will fill your list of values"
        '
        'btnRemoveLOV
        '
        Me.btnRemoveLOV.Location = New System.Drawing.Point(16, 89)
        Me.btnRemoveLOV.Name = "btnRemoveLOV"
        Me.btnRemoveLOV.Size = New System.Drawing.Size(108, 23)
        Me.btnRemoveLOV.TabIndex = 2
        Me.btnRemoveLOV.Text = "Remove List"
        '
        'btnViewLOV
        '
        Me.btnViewLOV.Location = New System.Drawing.Point(16, 43)
        Me.btnViewLOV.Name = "btnViewLOV"
        Me.btnViewLOV.Size = New System.Drawing.Size(108, 23)
        Me.btnViewLOV.TabIndex = 1
        Me.btnViewLOV.Text = "View the List "
        '
        'btnCreateLOVQuery
        '
        Me.btnCreateLOVQuery.Location = New System.Drawing.Point(16, 13)
        Me.btnCreateLOVQuery.Name = "btnCreateLOVQuery"
        Me.btnCreateLOVQuery.Size = New System.Drawing.Size(108, 23)
        Me.btnCreateLOVQuery.TabIndex = 0
        Me.btnCreateLOVQuery.Text = "Define Query"
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.LabelControl9.Appearance.Options.UseFont = True
        Me.LabelControl9.Location = New System.Drawing.Point(12, 70)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(81, 16)
        Me.LabelControl9.TabIndex = 8
        Me.LabelControl9.Text = "Default Value:"
        '
        'txtDefaultValue
        '
        Me.txtDefaultValue.Location = New System.Drawing.Point(120, 69)
        Me.txtDefaultValue.Name = "txtDefaultValue"
        Me.txtDefaultValue.Size = New System.Drawing.Size(232, 20)
        Me.txtDefaultValue.TabIndex = 2
        '
        'BSCreateParameterWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(430, 329)
        Me.Controls.Add(Me.WizardControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BSCreateParameterWizard"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BlueSky"
        CType(Me.WizardControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl1.ResumeLayout(False)
        Me.wpWelcome.ResumeLayout(False)
        Me.wpWelcome.PerformLayout()
        CType(Me.rdoWhatToDo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wpSelectExistingParameter.ResumeLayout(False)
        CType(Me.lstExistingParameters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wpFinished.ResumeLayout(False)
        Me.wpFinished.PerformLayout()
        Me.wpCreateParameter.ResumeLayout(False)
        Me.wpCreateParameter.PerformLayout()
        CType(Me.cboFormatMask.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHelpMessage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrompt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtParameterName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wpConfigureLOV.ResumeLayout(False)
        Me.wpConfigureLOV.PerformLayout()
        CType(Me.txtDefaultValue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl1 As DevExpress.XtraWizard.WizardControl
    Friend WithEvents wpWelcome As DevExpress.XtraWizard.WelcomeWizardPage
    Friend WithEvents wpSelectExistingParameter As DevExpress.XtraWizard.WizardPage
    Friend WithEvents wpFinished As DevExpress.XtraWizard.CompletionWizardPage
    Friend WithEvents rdoWhatToDo As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lstExistingParameters As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents wpCreateParameter As DevExpress.XtraWizard.WizardPage
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtHelpMessage As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPrompt As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtParameterName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents wpConfigureLOV As DevExpress.XtraWizard.WizardPage
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnRemoveLOV As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnViewLOV As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCreateLOVQuery As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboFormatMask As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents llShowParameterManagementForm As System.Windows.Forms.LinkLabel
    Friend WithEvents txtDefaultValue As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
End Class
