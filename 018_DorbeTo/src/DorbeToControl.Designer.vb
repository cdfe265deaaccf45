Partial Class DorbeToControl
    Inherits MIVEZO.CodingWindow.TextEditorControl

    'DorbeToControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If

        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DorbeToControl))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'textAreaPanel
        '
        Me.textAreaPanel.Size = New System.Drawing.Size(288, 256)
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "")
        Me.ImageList1.Images.SetKeyName(8, "")
        Me.ImageList1.Images.SetKeyName(9, "")
        Me.ImageList1.Images.SetKeyName(10, "")
        Me.ImageList1.Images.SetKeyName(11, "")
        Me.ImageList1.Images.SetKeyName(12, "bolean_field_16.gif")
        Me.ImageList1.Images.SetKeyName(13, "bynary_field_16.gif")
        Me.ImageList1.Images.SetKeyName(14, "calendar_16.gif")
        Me.ImageList1.Images.SetKeyName(15, "field_16.gif")
        Me.ImageList1.Images.SetKeyName(16, "image_field_16.gif")
        Me.ImageList1.Images.SetKeyName(17, "numeric_field_16.gif")
        Me.ImageList1.Images.SetKeyName(18, "text_field_16.gif")
        Me.ImageList1.Images.SetKeyName(19, "maths_16.gif")
        '
        'DorbeToControl
        '
        Me.Name = "DorbeToControl"
        Me.Size = New System.Drawing.Size(288, 256)
        Me.ResumeLayout(False)

    End Sub

End Class
