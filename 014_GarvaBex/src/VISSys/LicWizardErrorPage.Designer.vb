Namespace VISSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LicWizardErrorPage
    Inherits System.Windows.Forms.Form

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

    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtError As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtError = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(64, 175)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(372, 36)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "If you have any issue, please do not hesitate to contact us at:  licensing@vendor" & _
            ".example and we will be happy to help!"
        '
        'txtError
        '
        Me.txtError.Location = New System.Drawing.Point(64, 239)
        Me.txtError.Multiline = True
        Me.txtError.Name = "txtError"
        Me.txtError.ReadOnly = True
        Me.txtError.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtError.Size = New System.Drawing.Size(392, 96)
        Me.txtError.TabIndex = 9
        Me.txtError.Text = ""
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(64, 111)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(372, 52)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Are you connected to the internet at this time?  If you are connected and still r" & _
            "eceived this error, please hit the back button and choose the activate through e" & _
            "-mail option.  "
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(64, 79)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(372, 23)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "We're sorry, but an error occurred processing your request."
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(64, 219)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(372, 23)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Error Message:"
        '
        'LicWizardErrorPage
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(520, 414)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtError)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label11)
        Me.Name = "LicWizardErrorPage"
        Me.Text = "LicWizardErrorPage"
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
