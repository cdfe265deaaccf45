<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ForSyntaxEditorDontDelete
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim Document1 As ActiproSoftware.SyntaxEditor.Document = New ActiproSoftware.SyntaxEditor.Document
        Me.SyntaxEditor1 = New ActiproSoftware.SyntaxEditor.SyntaxEditor
        Me.VbSyntaxLanguage1 = New ActiproSoftware.SyntaxEditor.Addons.VB.VBSyntaxLanguage(Me.components)
        Me.SuspendLayout()
        '
        'SyntaxEditor1
        '
        Me.SyntaxEditor1.Document = Document1
        Me.SyntaxEditor1.Location = New System.Drawing.Point(170, 95)
        Me.SyntaxEditor1.Name = "SyntaxEditor1"
        Me.SyntaxEditor1.Size = New System.Drawing.Size(300, 300)
        Me.SyntaxEditor1.TabIndex = 0
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1040, 491)
        Me.Controls.Add(Me.SyntaxEditor1)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SyntaxEditor1 As ActiproSoftware.SyntaxEditor.SyntaxEditor
    Friend WithEvents VbSyntaxLanguage1 As ActiproSoftware.SyntaxEditor.Addons.VB.VBSyntaxLanguage
End Class
