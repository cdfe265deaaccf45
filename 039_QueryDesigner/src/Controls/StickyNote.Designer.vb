Namespace Controls
    Partial Class StickyNote

        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        Friend WithEvents Panel3 As System.Windows.Forms.Panel
        Friend WithEvents TopSizer As System.Windows.Forms.Panel
        Friend WithEvents LeftSizer As System.Windows.Forms.Panel
        Friend WithEvents BottomSizer As System.Windows.Forms.Panel
        Friend WithEvents RightSizer As System.Windows.Forms.Panel
        Friend WithEvents HeaderBase As System.Windows.Forms.Panel
        Friend WithEvents RightHeader As System.Windows.Forms.Panel
        Friend WithEvents Header As System.Windows.Forms.Panel
        Friend WithEvents BottomLeftResizer As System.Windows.Forms.Panel
        Friend WithEvents BottomRightResizer As System.Windows.Forms.Panel
        Friend WithEvents TopLeftResizer As System.Windows.Forms.Panel
        Friend WithEvents TopRightResizer As System.Windows.Forms.Panel
        Friend WithEvents NotePad As System.Windows.Forms.TextBox
        Friend WithEvents EditButton As System.Windows.Forms.Panel
        Friend WithEvents btnClose As System.Windows.Forms.Button
        Friend WithEvents btnEdit As System.Windows.Forms.Button

        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(StickyNote))
            Me.Panel3 = New System.Windows.Forms.Panel
            Me.NotePad = New System.Windows.Forms.TextBox
            Me.HeaderBase = New System.Windows.Forms.Panel
            Me.Header = New System.Windows.Forms.Panel
            Me.EditButton = New System.Windows.Forms.Panel
            Me.btnEdit = New System.Windows.Forms.Button
            Me.RightHeader = New System.Windows.Forms.Panel
            Me.btnClose = New System.Windows.Forms.Button
            Me.RightSizer = New System.Windows.Forms.Panel
            Me.BottomSizer = New System.Windows.Forms.Panel
            Me.BottomRightResizer = New System.Windows.Forms.Panel
            Me.LeftSizer = New System.Windows.Forms.Panel
            Me.BottomLeftResizer = New System.Windows.Forms.Panel
            Me.TopSizer = New System.Windows.Forms.Panel
            Me.TopRightResizer = New System.Windows.Forms.Panel
            Me.TopLeftResizer = New System.Windows.Forms.Panel
            Me.Panel3.SuspendLayout()
            Me.HeaderBase.SuspendLayout()
            Me.Header.SuspendLayout()
            Me.EditButton.SuspendLayout()
            Me.RightHeader.SuspendLayout()
            Me.BottomSizer.SuspendLayout()
            Me.LeftSizer.SuspendLayout()
            Me.TopSizer.SuspendLayout()
            Me.SuspendLayout()
            '
            'Panel3
            '
            Me.Panel3.BackColor = System.Drawing.SystemColors.Control
            Me.Panel3.Controls.Add(Me.NotePad)
            Me.Panel3.Controls.Add(Me.HeaderBase)
            Me.Panel3.Controls.Add(Me.RightSizer)
            Me.Panel3.Controls.Add(Me.BottomSizer)
            Me.Panel3.Controls.Add(Me.LeftSizer)
            Me.Panel3.Controls.Add(Me.TopSizer)
            Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
            Me.Panel3.Location = New System.Drawing.Point(0, 0)
            Me.Panel3.Name = "Panel3"
            Me.Panel3.Size = New System.Drawing.Size(216, 184)
            Me.Panel3.TabIndex = 2
            '
            'NotePad
            '
            Me.NotePad.AcceptsReturn = True
            Me.NotePad.AcceptsTab = True
            Me.NotePad.BackColor = System.Drawing.SystemColors.Control
            Me.NotePad.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.NotePad.Cursor = System.Windows.Forms.Cursors.Arrow
            Me.NotePad.Dock = System.Windows.Forms.DockStyle.Fill
            Me.NotePad.Location = New System.Drawing.Point(6, 24)
            Me.NotePad.MaxLength = 1024000
            Me.NotePad.Multiline = True
            Me.NotePad.Name = "NotePad"
            Me.NotePad.Size = New System.Drawing.Size(204, 154)
            Me.NotePad.TabIndex = 5
            Me.NotePad.Text = ""
            '
            'HeaderBase
            '
            Me.HeaderBase.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
            Me.HeaderBase.Controls.Add(Me.Header)
            Me.HeaderBase.Controls.Add(Me.RightHeader)
            Me.HeaderBase.Dock = System.Windows.Forms.DockStyle.Top
            Me.HeaderBase.Location = New System.Drawing.Point(6, 6)
            Me.HeaderBase.Name = "HeaderBase"
            Me.HeaderBase.Size = New System.Drawing.Size(204, 18)
            Me.HeaderBase.TabIndex = 4
            '
            'Header
            '
            Me.Header.BackColor = System.Drawing.SystemColors.Control
            Me.Header.Controls.Add(Me.EditButton)
            Me.Header.Dock = System.Windows.Forms.DockStyle.Fill
            Me.Header.Location = New System.Drawing.Point(0, 0)
            Me.Header.Name = "Header"
            Me.Header.Size = New System.Drawing.Size(186, 18)
            Me.Header.TabIndex = 2
            '
            'EditButton
            '
            Me.EditButton.BackColor = System.Drawing.SystemColors.Control
            Me.EditButton.Controls.Add(Me.btnEdit)
            Me.EditButton.Dock = System.Windows.Forms.DockStyle.Right
            Me.EditButton.Location = New System.Drawing.Point(168, 0)
            Me.EditButton.Name = "EditButton"
            Me.EditButton.Size = New System.Drawing.Size(18, 18)
            Me.EditButton.TabIndex = 2
            '
            'btnEdit
            '
            Me.btnEdit.BackgroundImage = CType(resources.GetObject("btnEdit.BackgroundImage"), System.Drawing.Image)
            Me.btnEdit.Dock = System.Windows.Forms.DockStyle.Fill
            Me.btnEdit.Location = New System.Drawing.Point(0, 0)
            Me.btnEdit.Name = "btnEdit"
            Me.btnEdit.Size = New System.Drawing.Size(18, 18)
            Me.btnEdit.TabIndex = 0
            '
            'RightHeader
            '
            Me.RightHeader.BackColor = System.Drawing.SystemColors.Control
            Me.RightHeader.Controls.Add(Me.btnClose)
            Me.RightHeader.Dock = System.Windows.Forms.DockStyle.Right
            Me.RightHeader.Location = New System.Drawing.Point(186, 0)
            Me.RightHeader.Name = "RightHeader"
            Me.RightHeader.Size = New System.Drawing.Size(18, 18)
            Me.RightHeader.TabIndex = 1
            '
            'btnClose
            '
            Me.btnClose.BackgroundImage = CType(resources.GetObject("btnClose.BackgroundImage"), System.Drawing.Image)
            Me.btnClose.Dock = System.Windows.Forms.DockStyle.Fill
            Me.btnClose.Location = New System.Drawing.Point(0, 0)
            Me.btnClose.Name = "btnClose"
            Me.btnClose.Size = New System.Drawing.Size(18, 18)
            Me.btnClose.TabIndex = 0
            '
            'RightSizer
            '
            Me.RightSizer.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
            Me.RightSizer.Cursor = System.Windows.Forms.Cursors.SizeAll
            Me.RightSizer.Dock = System.Windows.Forms.DockStyle.Right
            Me.RightSizer.Location = New System.Drawing.Point(210, 6)
            Me.RightSizer.Name = "RightSizer"
            Me.RightSizer.Size = New System.Drawing.Size(6, 172)
            Me.RightSizer.TabIndex = 3
            '
            'BottomSizer
            '
            Me.BottomSizer.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
            Me.BottomSizer.Controls.Add(Me.BottomRightResizer)
            Me.BottomSizer.Cursor = System.Windows.Forms.Cursors.SizeAll
            Me.BottomSizer.Dock = System.Windows.Forms.DockStyle.Bottom
            Me.BottomSizer.Location = New System.Drawing.Point(6, 178)
            Me.BottomSizer.Name = "BottomSizer"
            Me.BottomSizer.Size = New System.Drawing.Size(210, 6)
            Me.BottomSizer.TabIndex = 2
            '
            'BottomRightResizer
            '
            Me.BottomRightResizer.BackColor = System.Drawing.Color.White
            Me.BottomRightResizer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.BottomRightResizer.Cursor = System.Windows.Forms.Cursors.SizeNWSE
            Me.BottomRightResizer.Dock = System.Windows.Forms.DockStyle.Right
            Me.BottomRightResizer.Location = New System.Drawing.Point(204, 0)
            Me.BottomRightResizer.Name = "BottomRightResizer"
            Me.BottomRightResizer.Size = New System.Drawing.Size(6, 6)
            Me.BottomRightResizer.TabIndex = 0
            '
            'LeftSizer
            '
            Me.LeftSizer.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
            Me.LeftSizer.Controls.Add(Me.BottomLeftResizer)
            Me.LeftSizer.Cursor = System.Windows.Forms.Cursors.SizeAll
            Me.LeftSizer.Dock = System.Windows.Forms.DockStyle.Left
            Me.LeftSizer.Location = New System.Drawing.Point(0, 6)
            Me.LeftSizer.Name = "LeftSizer"
            Me.LeftSizer.Size = New System.Drawing.Size(6, 178)
            Me.LeftSizer.TabIndex = 1
            '
            'BottomLeftResizer
            '
            Me.BottomLeftResizer.BackColor = System.Drawing.Color.White
            Me.BottomLeftResizer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.BottomLeftResizer.Cursor = System.Windows.Forms.Cursors.SizeNESW
            Me.BottomLeftResizer.Dock = System.Windows.Forms.DockStyle.Bottom
            Me.BottomLeftResizer.Location = New System.Drawing.Point(0, 172)
            Me.BottomLeftResizer.Name = "BottomLeftResizer"
            Me.BottomLeftResizer.Size = New System.Drawing.Size(6, 6)
            Me.BottomLeftResizer.TabIndex = 0
            '
            'TopSizer
            '
            Me.TopSizer.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
            Me.TopSizer.Controls.Add(Me.TopRightResizer)
            Me.TopSizer.Controls.Add(Me.TopLeftResizer)
            Me.TopSizer.Cursor = System.Windows.Forms.Cursors.SizeAll
            Me.TopSizer.Dock = System.Windows.Forms.DockStyle.Top
            Me.TopSizer.Location = New System.Drawing.Point(0, 0)
            Me.TopSizer.Name = "TopSizer"
            Me.TopSizer.Size = New System.Drawing.Size(216, 6)
            Me.TopSizer.TabIndex = 0
            '
            'TopRightResizer
            '
            Me.TopRightResizer.BackColor = System.Drawing.Color.White
            Me.TopRightResizer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.TopRightResizer.Cursor = System.Windows.Forms.Cursors.SizeNESW
            Me.TopRightResizer.Dock = System.Windows.Forms.DockStyle.Right
            Me.TopRightResizer.Location = New System.Drawing.Point(210, 0)
            Me.TopRightResizer.Name = "TopRightResizer"
            Me.TopRightResizer.Size = New System.Drawing.Size(6, 6)
            Me.TopRightResizer.TabIndex = 1
            '
            'TopLeftResizer
            '
            Me.TopLeftResizer.BackColor = System.Drawing.Color.White
            Me.TopLeftResizer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.TopLeftResizer.Cursor = System.Windows.Forms.Cursors.SizeNWSE
            Me.TopLeftResizer.Dock = System.Windows.Forms.DockStyle.Left
            Me.TopLeftResizer.Location = New System.Drawing.Point(0, 0)
            Me.TopLeftResizer.Name = "TopLeftResizer"
            Me.TopLeftResizer.Size = New System.Drawing.Size(6, 6)
            Me.TopLeftResizer.TabIndex = 0
            '
            'StickyNote
            '
            Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
            Me.Controls.Add(Me.Panel3)
            Me.Name = "StickyNote"
            Me.Size = New System.Drawing.Size(216, 184)
            Me.Panel3.ResumeLayout(False)
            Me.HeaderBase.ResumeLayout(False)
            Me.Header.ResumeLayout(False)
            Me.EditButton.ResumeLayout(False)
            Me.RightHeader.ResumeLayout(False)
            Me.BottomSizer.ResumeLayout(False)
            Me.LeftSizer.ResumeLayout(False)
            Me.TopSizer.ResumeLayout(False)
            Me.ResumeLayout(False)

        End Sub

    End Class
End Namespace
