' A dialog form that builds a second CRJoin editor from a given join, showing only its key fields
' with the code column visible. It lists the fields of the other input joins in a tree, and those
' fields can be dragged into the editor. On OK it copies the edited code and expression flags back
' into the original join's file structure. The constructor only stores its arguments; Load sizes
' the form and calls InitializeClasses, which builds the editor and then fills the intellisense
' and the tree. Status tells the caller whether the form was closed with OK.
Imports PelreTo.PririRia
Imports DrataRa.CRStructure
Imports System.Windows.Forms
Imports CRJoin.eWare.Windows.Forms.Intellisense

Public Class JoinTables
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The editor reads its fields from this join's JoinFileStructure, and
    ''' SyncDataWithOriginalDataSource writes its results back into that same collection.
    ''' </summary>
    Private OrigJoinTable As CRJoin
    Private NewJoin As CRJoin
    ''' <summary>
    ''' Items are read as JoinItem, and only those of the Input type feed the tree and the
    ''' intellisense.
    ''' </summary>
    Private JoinArray As Collection
    ''' <summary>
    ''' This is set to True only by the OK button, and Load resets it to False.
    ''' </summary>
    Dim m_Status As Boolean
    Private m_Conn As SmartConnection
    Private m_ServerWaitTime As Integer
    Private HelpPath As String
    Private HelpOwner As Form

    Public Sub New(ByVal j As CRJoin, ByVal jArray As Collection, ByVal Conn As SmartConnection, ByVal WaitTime As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        OrigJoinTable = j
        JoinArray = jArray
        m_Conn = Conn
        m_ServerWaitTime = WaitTime
    End Sub

    Private Sub JoinTables_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        HelpPath = System.AppDomain.CurrentDomain.BaseDirectory
        ' The path needs a trailing backslash so that the help file name can be appended directly.
        If HelpPath(HelpPath.Length - 1) <> "\"c Then
            HelpPath = HelpPath + "\"
        End If
        HelpProvider1.HelpNamespace = HelpPath + "VISHelp.chm"
        m_Status = False

        Dim w As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim h As Integer = Screen.PrimaryScreen.Bounds.Height
        ' For example, a 1920x1080 screen gives a 1152x648 form at left 384 and top 108, which is
        ' a quarter of the spare height, so the form sits above centre.
        Me.Width = w * 0.6
        Me.Height = h * 0.6
        Me.Left = CInt((w - Me.Width) / 2)
        Me.Top = CInt((h - Me.Height) / 4)
        TreeColumns.Width = Me.Width * 0.3
        InitializeClasses()
    End Sub

    Public Property Status() As Boolean
        Get
            Return m_Status
        End Get
        Set(ByVal Value As Boolean)
            m_Status = Value
        End Set
    End Property

    Private Sub InitializeClasses()
        Dim Left As Integer = 20
        ' When no original join was passed, no editor is built, and InitializeIntellisense still
        ' adds tree nodes for every input join.
        If Not IsNothing(OrigJoinTable) Then
            NewJoin = New CRJoin(m_Conn, m_ServerWaitTime)
            NewJoin.HideCodeColumn = False
            NewJoin.Left = Left
            NewJoin.Top = Left
            NewJoin.Width = pnlMain.Width * 0.8
            NewJoin.Height = pnlMain.Height * 0.8
            NewJoin.HeaderText = OrigJoinTable.HeaderText
            NewJoin.AliasText = OrigJoinTable.AliasText
            NewJoin.HideCodeColumn = False
            NewJoin.HideJoin = True
            NewJoin.HideFilter = True
            NewJoin.HideNonKeyFields = True
            NewJoin.AllowExpression = False
            ' Code-store clicks in the editor are forwarded out through this form's CodeStoreClick
            ' event.
            AddHandler NewJoin.CodeStoreClick, AddressOf CodeStore_Click
            ' The editor gets the original's JoinFileStructure, the same collection that the OK
            ' handler later writes into.
            NewJoin.FileStructure = OrigJoinTable.JoinFileStructure
            NewJoin.InitializeClasses()
        End If
        Me.pnlMain.Controls.Add(NewJoin)
        InitializeIntellisense()
    End Sub

    Public Event CodeStoreClick()
    Private Sub CodeStore_Click()
        RaiseEvent CodeStoreClick()
    End Sub

    Private Sub InitializeIntellisense()
        Dim AliasName As String = ""
        Dim t As TreeNode
        Dim FileStructureArray As New ArrayList
        Dim fsItem As FileStructure
        Dim jItem As JoinItem
        Dim tItem As CRAdmin.TriggerListItem
        Dim fnode As TreeNode

        For Each jItem In JoinArray
            If jItem.Type = JoinItem.JoinTypes.Input Then
                ' Skips the input whose header matches the editor's own header, so a table is not
                ' offered as a source for itself; when no editor exists, every input is listed.
                If NewJoin Is Nothing OrElse jItem.Join.HeaderText <> NewJoin.HeaderText Then
                    If Not NewJoin Is Nothing Then
                        ' Each qualifying input overwrites the global variables in turn, so the
                        ' last such input's globals are the ones that remain.
                        NewJoin.CodeWindow.GlobalVariables = jItem.Join.CodeWindow.GlobalVariables
                        NewJoin.CodeWindow.InitializeIntellisenseForVB()
                        NewJoin.AddTrigger(jItem.Join.HeaderText, jItem.Join.AliasText, jItem.IntellisenseList)

                        FileStructureArray = New ArrayList
                        For Each fsItem In jItem.Join.FileStructure
                            FileStructureArray.Add(fsItem)
                        Next
                        ' The trigger alias comes from the item itself, while the tree text below
                        ' uses the alias of the item's join.
                        AliasName = jItem.AliasText
                        NewJoin.CodeWindow.AddIntellisenseTriggers(AliasName, FileStructureArray)
                        NewJoin.CodeWindow.ConfigureSyntaxEditorForVB()
                    End If

                    ' Each input gets one top-level node, such as "Orders (o)" with image 8, and
                    ' its fields become child nodes such as "o.CustomerId".
                    fnode = New TreeNode
                    fnode.Text = jItem.Join.HeaderText + " (" + jItem.Join.AliasText + ")"
                    fnode.ImageIndex = 8
                    fnode.SelectedImageIndex = 8
                    TreeColumns.Nodes.Add(fnode)

                    ' now show the fields
                    If Not jItem.IntellisenseList Is Nothing Then
                        For Each tItem In jItem.IntellisenseList
                            t = New TreeNode
                            t.Text = jItem.Join.AliasText.Trim + "." + tItem.Display.Trim
                            t.ImageIndex = tItem.ImageIndex
                            t.SelectedImageIndex = tItem.ImageIndex
                            fnode.Nodes.Add(t)

                        Next
                    End If
                End If
            End If
        Next

    End Sub

    Private Function GetSelectedData(ByVal t As TreeView) As DataObject
        ' Packs the selected node's text as UTF-8 bytes in a stream under the CSV format, so a
        ' drop target receives text such as "o.CustomerId".
        Dim contents As Byte() = System.Text.Encoding.UTF8.GetBytes(t.SelectedNode.Text)
        Dim stream As New System.IO.MemoryStream(contents)

        Dim data As New DataObject()
        data.SetData(DataFormats.CommaSeparatedValue, True, stream)
        Return data
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_Status = True

        SyncDataWithOriginalDataSource()
        Me.Close()
    End Sub

    Private Sub SyncDataWithOriginalDataSource()
        Dim fs As FileStructure
        Dim r As DataRow
        Dim expression As Boolean
        Dim code As String
        Dim Column As String
        Dim alias_name As String
        ' Each editor row's COLUMN is compared with the editor alias, a dot and the
        ' AliasColumnName of every original field; on a match, CODE and EXPRESSION are copied, so
        ' rows with no match change nothing and fields sharing a name are all updated.
        For Each r In NewJoin.DataTable.Rows
            Column = r("COLUMN")
            code = r("CODE")
            expression = r("EXPRESSION")
            For Each fs In OrigJoinTable.JoinFileStructure
                alias_name = fs.AliasColumnName
                alias_name = NewJoin.AliasText + "." + alias_name
                If Column = alias_name Then
                    fs.Code = r("CODE")
                    fs.AsExpression = r("EXPRESSION")
                End If
            Next
        Next
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

    Private Sub TreeColumns_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeColumns.MouseDown
        Dim it As TreeNode = TreeColumns.GetNodeAt(e.X, e.Y)
        If Not it Is Nothing Then
            TreeColumns.SelectedNode = it
            ' Root nodes stand for tables, so only field nodes start a drag, although clicking a
            ' root still selects it.
            If TreeColumns.SelectedNode.Parent Is Nothing Then
                Exit Sub
            End If
            TreeColumns.DoDragDrop(GetSelectedData(TreeColumns), DragDropEffects.All)
        End If
    End Sub


    ' Added to Activate Help Window
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Try
            ' Any earlier help owner form is disposed first, so at most one exists at a time; any
            ' error raised while showing help is swallowed.
            If Not HelpOwner Is Nothing Then
                HelpOwner.Dispose()
                HelpOwner = Nothing
            End If
            Dim frmNew As Form = New Form()
            HelpOwner = frmNew
            frmNew.CreateControl()
            frmNew.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable

            Help.ShowHelp(frmNew, HelpPath + "VISHelp.chm", HelpNavigator.Topic, "Mapping.htm")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub JoinTables_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Releases the owner form that was created for the help window when this dialog closes.
        If Not HelpOwner Is Nothing Then
            HelpOwner.Dispose()
            HelpOwner = Nothing
        End If
    End Sub

End Class
