<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmToolbar
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents tbButtons As System.Windows.Forms.ImageList

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmToolbar))
        Me.tbButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnXML = New System.Windows.Forms.Button()
        Me.btnODBC = New System.Windows.Forms.Button()
        Me.btnText = New System.Windows.Forms.Button()
        Me.btnXFORM = New System.Windows.Forms.Button()
        Me.btnORCL = New System.Windows.Forms.Button()
        Me.btnMSSQL = New System.Windows.Forms.Button()
        Me.btnHash = New System.Windows.Forms.Button()
        Me.btnExec = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnComment = New System.Windows.Forms.Button()
        Me.btnOLEDB = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'tbButtons
        '
        Me.tbButtons.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.tbButtons.ImageSize = New System.Drawing.Size(48, 48)
        Me.tbButtons.ImageStream = CType(resources.GetObject("tbButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.tbButtons.TransparentColor = System.Drawing.Color.Transparent
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Navy
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Bitmap)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 16)
        Me.Label1.TabIndex = 0
        '
        'btnXML
        '
        Me.btnXML.Image = CType(resources.GetObject("btnXML.Image"), System.Drawing.Bitmap)
        Me.btnXML.ImageIndex = 0
        Me.btnXML.ImageList = Me.tbButtons
        Me.btnXML.Location = New System.Drawing.Point(4, 20)
        Me.btnXML.Name = "btnXML"
        Me.btnXML.Size = New System.Drawing.Size(60, 60)
        Me.btnXML.TabIndex = 1
        Me.btnXML.Tag = "XML"
        Me.ToolTip1.SetToolTip(Me.btnXML, "XML DataSource")
        '
        'btnODBC
        '
        Me.btnODBC.Image = CType(resources.GetObject("btnODBC.Image"), System.Drawing.Bitmap)
        Me.btnODBC.ImageIndex = 1
        Me.btnODBC.ImageList = Me.tbButtons
        Me.btnODBC.Location = New System.Drawing.Point(64, 20)
        Me.btnODBC.Name = "btnODBC"
        Me.btnODBC.Size = New System.Drawing.Size(60, 60)
        Me.btnODBC.TabIndex = 2
        Me.btnODBC.Tag = "ODBC"
        Me.ToolTip1.SetToolTip(Me.btnODBC, "ODBC DataSource")
        '
        'btnText
        '
        Me.btnText.Image = CType(resources.GetObject("btnText.Image"), System.Drawing.Bitmap)
        Me.btnText.ImageIndex = 2
        Me.btnText.ImageList = Me.tbButtons
        Me.btnText.Location = New System.Drawing.Point(64, 80)
        Me.btnText.Name = "btnText"
        Me.btnText.Size = New System.Drawing.Size(60, 60)
        Me.btnText.TabIndex = 3
        Me.btnText.Tag = "Text"
        Me.ToolTip1.SetToolTip(Me.btnText, "Text File DataSource")
        '
        'btnXFORM
        '
        Me.btnXFORM.Image = CType(resources.GetObject("btnXFORM.Image"), System.Drawing.Bitmap)
        Me.btnXFORM.ImageIndex = 3
        Me.btnXFORM.ImageList = Me.tbButtons
        Me.btnXFORM.Location = New System.Drawing.Point(4, 140)
        Me.btnXFORM.Name = "btnXFORM"
        Me.btnXFORM.Size = New System.Drawing.Size(60, 60)
        Me.btnXFORM.TabIndex = 4
        Me.btnXFORM.Tag = "XFORM"
        Me.ToolTip1.SetToolTip(Me.btnXFORM, "DataSource Mapping Tool")
        '
        'btnORCL
        '
        Me.btnORCL.Image = CType(resources.GetObject("btnORCL.Image"), System.Drawing.Bitmap)
        Me.btnORCL.ImageIndex = 4
        Me.btnORCL.ImageList = Me.tbButtons
        Me.btnORCL.Location = New System.Drawing.Point(4, 200)
        Me.btnORCL.Name = "btnORCL"
        Me.btnORCL.Size = New System.Drawing.Size(60, 60)
        Me.btnORCL.TabIndex = 5
        Me.btnORCL.Tag = "ORCL"
        Me.ToolTip1.SetToolTip(Me.btnORCL, "Oracle Bulk Loader")
        '
        'btnMSSQL
        '
        Me.btnMSSQL.Image = CType(resources.GetObject("btnMSSQL.Image"), System.Drawing.Bitmap)
        Me.btnMSSQL.ImageIndex = 5
        Me.btnMSSQL.ImageList = Me.tbButtons
        Me.btnMSSQL.Location = New System.Drawing.Point(64, 200)
        Me.btnMSSQL.Name = "btnMSSQL"
        Me.btnMSSQL.Size = New System.Drawing.Size(60, 60)
        Me.btnMSSQL.TabIndex = 6
        Me.btnMSSQL.Tag = "MSSQL"
        Me.ToolTip1.SetToolTip(Me.btnMSSQL, "MS SQL Server Bulk Loader")
        '
        'btnHash
        '
        Me.btnHash.Image = CType(resources.GetObject("btnHash.Image"), System.Drawing.Bitmap)
        Me.btnHash.ImageIndex = 6
        Me.btnHash.ImageList = Me.tbButtons
        Me.btnHash.Location = New System.Drawing.Point(64, 140)
        Me.btnHash.Name = "btnHash"
        Me.btnHash.Size = New System.Drawing.Size(60, 60)
        Me.btnHash.TabIndex = 7
        Me.btnHash.Tag = "HASH"
        Me.ToolTip1.SetToolTip(Me.btnHash, "Hash Table DataSource")
        '
        'btnExec
        '
        Me.btnExec.Image = CType(resources.GetObject("btnExec.Image"), System.Drawing.Bitmap)
        Me.btnExec.ImageIndex = 7
        Me.btnExec.ImageList = Me.tbButtons
        Me.btnExec.Location = New System.Drawing.Point(4, 260)
        Me.btnExec.Name = "btnExec"
        Me.btnExec.Size = New System.Drawing.Size(60, 60)
        Me.btnExec.TabIndex = 8
        Me.btnExec.Tag = "EXEC"
        Me.ToolTip1.SetToolTip(Me.btnExec, "Pre/Post Program Execution")
        '
        'btnComment
        '
        Me.btnComment.Image = CType(resources.GetObject("btnComment.Image"), System.Drawing.Bitmap)
        Me.btnComment.ImageIndex = 9
        Me.btnComment.ImageList = Me.tbButtons
        Me.btnComment.Location = New System.Drawing.Point(64, 260)
        Me.btnComment.Name = "btnComment"
        Me.btnComment.Size = New System.Drawing.Size(60, 60)
        Me.btnComment.TabIndex = 9
        Me.btnComment.Tag = "COMMENT"
        Me.ToolTip1.SetToolTip(Me.btnComment, "Pre/Post Program Execution")
        '
        'btnOLEDB
        '
        Me.btnOLEDB.Image = CType(resources.GetObject("btnOLEDB.Image"), System.Drawing.Bitmap)
        Me.btnOLEDB.ImageIndex = 8
        Me.btnOLEDB.ImageList = Me.tbButtons
        Me.btnOLEDB.Location = New System.Drawing.Point(4, 80)
        Me.btnOLEDB.Name = "btnOLEDB"
        Me.btnOLEDB.Size = New System.Drawing.Size(60, 60)
        Me.btnOLEDB.TabIndex = 10
        Me.btnOLEDB.Tag = "OLEDB"
        Me.ToolTip1.SetToolTip(Me.btnOLEDB, "Pre/Post Program Execution")
        '
        'frmToolbar
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(126, 322)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnOLEDB, Me.btnComment, Me.btnExec, Me.btnHash, Me.btnMSSQL, Me.btnORCL, Me.btnXFORM, Me.btnText, Me.btnODBC, Me.btnXML, Me.Label1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmToolbar"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnExec As System.Windows.Forms.Button
    Friend WithEvents btnHash As System.Windows.Forms.Button
    Friend WithEvents btnMSSQL As System.Windows.Forms.Button
    Friend WithEvents btnORCL As System.Windows.Forms.Button
    Friend WithEvents btnXFORM As System.Windows.Forms.Button
    Friend WithEvents btnText As System.Windows.Forms.Button
    Friend WithEvents btnOLEDB As System.Windows.Forms.Button
    Friend WithEvents btnComment As System.Windows.Forms.Button
    Friend WithEvents btnODBC As System.Windows.Forms.Button
    Friend WithEvents btnXML As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
