Imports BrasaZa.DatabaseClasses

''' <summary>
''' Builds a SELECT statement on a connection: pick a table, tick its columns, and the statement is
''' written into the SQL box, where it can be edited further. Status is True only after OK; SQL and
''' PreferredSQLSyntax are then read by the caller.
''' </summary>
Public Class VisualQueryBuilder
    Inherits System.Windows.Forms.Form

    Private m_ConnObject As ConnectionObject
    Private m_SQL As String
    Private m_PreferredSQLSyntax As String
    Private m_Status As Boolean
    Private m_Instance As DatabaseClasses.DBInstance
    Private m_Tables As TableCollection
    Friend WithEvents lstTables As New System.Windows.Forms.ListBox
    Friend WithEvents lstFields As New System.Windows.Forms.CheckedListBox
    Friend WithEvents txtSQL As New System.Windows.Forms.TextBox
    Friend WithEvents btnOK As New System.Windows.Forms.Button
    Friend WithEvents btnCancel As New System.Windows.Forms.Button

    Public Sub New(ByVal ConnObject As ConnectionObject, ByVal SQL As String, ByVal PreferredSQLSyntax As String)
        m_ConnObject = ConnObject
        m_SQL = If(SQL, "")
        m_PreferredSQLSyntax = If(PreferredSQLSyntax, "")
        Me.Text = "Query Builder"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ClientSize = New System.Drawing.Size(640, 440)
        Dim pnlTop As New System.Windows.Forms.SplitContainer
        pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        pnlTop.Height = 200
        lstTables.Dock = System.Windows.Forms.DockStyle.Fill
        lstFields.Dock = System.Windows.Forms.DockStyle.Fill
        lstFields.CheckOnClick = True
        pnlTop.Panel1.Controls.Add(lstTables)
        pnlTop.Panel2.Controls.Add(lstFields)
        txtSQL.Multiline = True
        txtSQL.ScrollBars = System.Windows.Forms.ScrollBars.Both
        txtSQL.Dock = System.Windows.Forms.DockStyle.Fill
        Dim pnlButtons As New System.Windows.Forms.Panel
        pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        pnlButtons.Height = 40
        btnOK.Text = "OK"
        btnCancel.Text = "Cancel"
        btnOK.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        btnCancel.Anchor = btnOK.Anchor
        btnOK.SetBounds(472, 8, 75, 23)
        btnCancel.SetBounds(553, 8, 75, 23)
        pnlButtons.Controls.AddRange(New System.Windows.Forms.Control() {btnOK, btnCancel})
        Me.Controls.Add(txtSQL)
        Me.Controls.Add(pnlTop)
        Me.Controls.Add(pnlButtons)
        Me.CancelButton = btnCancel
    End Sub

    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    Public ReadOnly Property SQL() As String
        Get
            Return m_SQL
        End Get
    End Property

    Public ReadOnly Property PreferredSQLSyntax() As String
        Get
            Return m_PreferredSQLSyntax
        End Get
    End Property

    Private Sub VisualQueryBuilder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtSQL.Text = m_SQL
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            m_Instance = New DatabaseClasses.DBInstance(m_ConnObject.BuildConnectString(), m_ConnObject.ConnectionType)
            m_Instance.Connect()
            m_Tables = m_Instance.GetTables("")
            If m_Tables IsNot Nothing Then
                For Each tbl As TableObject In m_Tables
                    lstTables.Items.Add(tbl.CanonicalTableName)
                Next
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Private Sub lstTables_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTables.SelectedIndexChanged
        lstFields.Items.Clear()
        If lstTables.SelectedItem Is Nothing Then Exit Sub
        Try
            Dim cols As FileStructureCollection = m_Instance.GetTableSchema(CStr(lstTables.SelectedItem))
            If cols IsNot Nothing Then
                For Each fs As FileStructure In cols
                    lstFields.Items.Add(fs.ActualColumnName, True)
                Next
            End If
            BuildSelect()
        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        End Try
    End Sub

    Private Sub lstFields_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstFields.ItemCheck
        Me.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf BuildSelect))
    End Sub

    Private Sub BuildSelect()
        If lstTables.SelectedItem Is Nothing Then Exit Sub
        Dim cols As New List(Of String)
        For Each c As Object In lstFields.CheckedItems
            cols.Add(CStr(c))
        Next
        txtSQL.Text = "SELECT " & If(cols.Count = 0 OrElse cols.Count = lstFields.Items.Count, "*", String.Join(", ", cols.ToArray)) & " FROM " & CStr(lstTables.SelectedItem)
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_SQL = txtSQL.Text
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub
End Class
