' Lets the user build a two-level tree of spreadsheet files: root nodes are update sheets and
' their children are dependent sheets, with each node's Tag holding its UpdateSpreadsheet object.
' SaveData walks the tree and copies each root's children into that root's Dependencies, then
' collects the roots into a new UpdateSpreadsheets. LoadData goes the other way and turns a
' collection into tree nodes. Run Now first calls SaveData so the run uses the tree as it
' currently stands, then sends progress events to UpdateStatus while RunNow executes.
Imports NorteVo

Public Class SSUpdater

    ''' <summary>
    ''' Holds the collection produced by the last SaveData call or passed in to LoadData; it is not
    ''' kept in step with tree edits between those calls.
    ''' </summary>
    Private m_Spreadsheets As UpdateSpreadsheets

#Region "Initializers"
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        m_Spreadsheets = New UpdateSpreadsheets
        Me.lblStatus.Text = ""
    End Sub
#End Region

    ''' <summary>
    ''' Returns the first selected node, or Nothing when nothing is selected; every caller checks
    ''' for Nothing before using the result.
    ''' </summary>
    Private Function GetSelectedTreeNode() As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim selectedTreeListNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        If Me.DefsTree.Selection IsNot Nothing AndAlso Me.DefsTree.Selection.Count > 0 Then
            If Me.DefsTree.Selection(0) IsNot Nothing Then
                selectedTreeListNode = DefsTree.Selection(0)
            End If
        End If

        Return selectedTreeListNode
    End Function

#Region "Spreadsheet Configuration"
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub btnAddUpdateSpreadsheet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddUpdateSpreadsheet.Click
        Dim openfileDialog1 As New OpenFileDialog()
        Dim node1 As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim DefTree As UpdateSpreadsheet

        Try
            openfileDialog1.Filter = "All files (*.*)|*.*"
            openfileDialog1.FilterIndex = 1
            openfileDialog1.RestoreDirectory = True
            ' With CheckFileExists off, the dialog also accepts a file name that does not exist
            ' yet.
            openfileDialog1.CheckFileExists = False

            If openfileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' A Nothing parent makes this a root node. The caption shows only the file name,
                ' while the full path stays in the Tag object. StateImageIndex 0 marks update
                ' sheets and 1 marks dependents.
                node1 = Me.DefsTree.AppendNode(New Object() {System.IO.Path.GetFileName(openfileDialog1.FileName)}, Nothing)
                DefTree = New UpdateSpreadsheet(openfileDialog1.FileName, UpdateSpreadsheet.SpreadsheetTypes.Update)
                node1.Tag = DefTree
                node1.StateImageIndex = 0
                node1.Expanded = True
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try


    End Sub

    Private Sub btnAddDependentSpreadsheet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddDependentSpreadsheet.Click
        Dim parentnode, node1 As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim openfileDialog1 As New OpenFileDialog()
        Dim DefTree As UpdateSpreadsheet

        parentnode = GetSelectedTreeNode()
        If parentnode IsNot Nothing Then
            Dim ParentSheet As DevExpress.XtraTreeList.Nodes.TreeListNode
            ' If the selected node is a dependent, the new sheet is added under that node's
            ' parent, so the tree never goes deeper than two levels. For example, selecting child
            ' B under root A and adding C puts C under A.
            If parentnode.ParentNode Is Nothing Then
                ParentSheet = parentnode
            Else
                ParentSheet = parentnode.ParentNode
            End If
            Try
                openfileDialog1.Filter = "All files (*.*)|*.*"
                openfileDialog1.FilterIndex = 1
                openfileDialog1.RestoreDirectory = True
                openfileDialog1.CheckFileExists = False

                If openfileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    node1 = Me.DefsTree.AppendNode(New Object() {System.IO.Path.GetFileName(openfileDialog1.FileName)}, ParentSheet)
                    DefTree = New UpdateSpreadsheet(openfileDialog1.FileName, UpdateSpreadsheet.SpreadsheetTypes.Dependent)
                    node1.Tag = DefTree
                    node1.StateImageIndex = 1
                    ParentSheet.Expanded = True
                End If
            Catch ex As Exception
                NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
            End Try
        End If
    End Sub

    Public Function SaveData() As UpdateSpreadsheets
        Dim OpenFileNode As UpdateSpreadsheet = Nothing
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim node1 As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim DefTree As UpdateSpreadsheet
        ' Each call builds a new collection, but the UpdateSpreadsheet objects in it are the same
        ' ones held in the node Tags, so their Dependencies lists are changed in place.
        m_Spreadsheets = Nothing
        m_Spreadsheets = New UpdateSpreadsheets

        For Each Node In DefsTree.Nodes
            DefTree = Node.Tag
            ' The list is cleared before it is refilled, so saving more than once does not add the
            ' same dependents twice; child order in the tree becomes the order of Dependencies.
            DefTree.Dependencies.Clear()
            For Each node1 In Node.Nodes
                OpenFileNode = node1.Tag
                DefTree.Dependencies.Add(OpenFileNode)
            Next
            m_Spreadsheets.Add(DefTree)
        Next
        Return m_Spreadsheets
    End Function

    Public Sub LoadData(ByVal SS As UpdateSpreadsheets)
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim ND As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim OpenFileNode As UpdateSpreadsheet = Nothing
        Dim DefTree As UpdateSpreadsheet

        ' The tree is not cleared here, so the loaded nodes are appended after any nodes already
        ' present.
        m_Spreadsheets = Nothing
        m_Spreadsheets = SS
        For Each DefTree In SS
            Node = Me.DefsTree.AppendNode(New Object() {System.IO.Path.GetFileName(DefTree.FilePath)}, Nothing)
            Node.Tag = DefTree
            Node.StateImageIndex = 0
            For Each OpenFileNode In DefTree.Dependencies
                ND = Me.DefsTree.AppendNode(New Object() {System.IO.Path.GetFileName(OpenFileNode.FilePath)}, Node)
                ND.Tag = OpenFileNode
                ND.StateImageIndex = 1
            Next
            Node.Expanded = True
        Next
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim parentnode, node1 As DevExpress.XtraTreeList.Nodes.TreeListNode

        parentnode = GetSelectedTreeNode()
        If parentnode IsNot Nothing Then
            ' A dependent is removed from its parent's Nodes. Removing a root also takes its
            ' nested dependents with it.
            If parentnode.ParentNode IsNot Nothing Then
                node1 = parentnode.ParentNode
                node1.Nodes.Remove(parentnode)
            Else
                Me.DefsTree.Nodes.Remove(parentnode)
            End If
        End If
    End Sub
#End Region

#Region "Run Now"
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

    Private Sub btnRunNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunNow.Click

        Dim TempSheets As UpdateSpreadsheets
        Try
            ' Because SaveData builds a fresh collection each time, the handler is attached once
            ' per run and never stacks on an earlier instance.
            TempSheets = SaveData()

            AddHandler TempSheets.ProgressChanged, AddressOf UpdateStatus
            TempSheets.RunNow()
            ' This line is reached only when RunNow returns without throwing.
            UpdateStatus(100, "Complete... Spreadsheets have been updated")

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
            UpdateStatus(0, "Error occurred...")

        Finally
            TempSheets = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Perc goes straight to the progress bar; the run handler passes 100 on completion and 0 on
    ''' error.
    ''' </summary>
    Public Sub UpdateStatus(Perc As Integer, msg As String)
        Try
            Me.lblStatus.Text = msg
            Me.ProgressBarControl1.EditValue = Perc
            ' RunNow is called synchronously from the click handler, so DoEvents lets the label
            ' and bar repaint while it is still running.
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception

        End Try
    End Sub

#End Region


    Private Sub btnUpdateCellValues_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateCellValues.Click
        Dim Def As UpdateSpreadsheet
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim dlg As CellUpdatesGrid

        node = GetSelectedTreeNode()
        If node IsNot Nothing Then
            ' The Tag is treated as an UpdateSpreadsheet, which holds for both root and dependent
            ' nodes.
            Def = node.Tag
            dlg = New CellUpdatesGrid(Def.CellValueUpdates, Def.FilePath)
            dlg.ShowDialog()
            ' The edited updates replace Def's values only when the dialog reports Status true;
            ' otherwise Def keeps its previous cell updates.
            If dlg.Status Then
                Def.CellValueUpdates = dlg.CellUpdates.Clone
                ' Def is the same object already stored in the Tag, so the node keeps pointing at
                ' the updated instance.
                node.Tag = Def
            End If
            dlg.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking a node opens the same cell-update editor as the button does, acting on the
    ''' current selection.
    ''' </summary>
    Private Sub DefsTree_DoubleClick(sender As Object, e As System.EventArgs) Handles DefsTree.DoubleClick
        btnUpdateCellValues_Click(sender, e)
    End Sub
End Class
