<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DBFavorites
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DBFavorites))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.DbList = New System.Windows.Forms.ListView()
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.lblDelete = New System.Windows.Forms.Label()
        Me.lblAdd = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "TeraDataDotNetSmall.gif")
        Me.ImageList1.Images.SetKeyName(5, "BlueSkyDatabaseSmall.gif")
        '
        'DbList
        '
        Me.DbList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DbList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.DbList.HideSelection = False
        Me.DbList.LargeImageList = Me.ImageList1
        Me.DbList.Location = New System.Drawing.Point(0, 44)
        Me.DbList.MultiSelect = False
        Me.DbList.Name = "DbList"
        Me.DbList.Size = New System.Drawing.Size(120, 188)
        Me.DbList.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.DbList.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.DbList, "Dbl-click to select ...")
        Me.DbList.UseCompatibleStateImageBehavior = False
        '
        'pnlHeader
        '
        Me.pnlHeader.Controls.Add(Me.lblDelete)
        Me.pnlHeader.Controls.Add(Me.lblAdd)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(120, 44)
        Me.pnlHeader.TabIndex = 1
        '
        'lblDelete
        '
        Me.lblDelete.BackColor = System.Drawing.Color.Transparent
        Me.lblDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDelete.Location = New System.Drawing.Point(32, 20)
        Me.lblDelete.Name = "lblDelete"
        Me.lblDelete.Size = New System.Drawing.Size(20, 20)
        Me.lblDelete.TabIndex = 1
        Me.lblDelete.Text = "X"
        Me.lblDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblDelete, "Remove database connection")
        '
        'lblAdd
        '
        Me.lblAdd.BackColor = System.Drawing.Color.Transparent
        Me.lblAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdd.Location = New System.Drawing.Point(8, 20)
        Me.lblAdd.Name = "lblAdd"
        Me.lblAdd.Size = New System.Drawing.Size(20, 20)
        Me.lblAdd.TabIndex = 0
        Me.lblAdd.Text = "+"
        Me.lblAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblAdd, "Add database connection to favorites")
        '
        'DBFavorites
        '
        Me.Controls.Add(Me.DbList)
        Me.Controls.Add(Me.pnlHeader)
        Me.Name = "DBFavorites"
        Me.Size = New System.Drawing.Size(120, 232)
        Me.pnlHeader.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents DbList As System.Windows.Forms.ListView
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents lblAdd As System.Windows.Forms.Label
    Friend WithEvents lblDelete As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
