Imports NorteVo
Imports NorteVo.CyroVia
Imports BrasaZa
Imports QueryDesigner.Documents
Imports DevExpress.XtraTreeList.Nodes

Public Class CalculatedColumnEditor
    Dim sl As SortedList
    Dim m_Counter As Integer
    Dim WorldObject As WorldTreeObject
    Dim m_TblHash As Hashtable
    Dim m_Status As Boolean
    Public m_ParentDocument As Documents.ERDocument

    Public Sub New(ByVal n As WorldTreeObject, ByRef ParentDocument As Documents.ERDocument)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.WorldObject = n
        m_Status = False
        m_ParentDocument = ParentDocument
    End Sub

    Public Sub SetNameAndAlias(ByVal cName As String, ByVal cAlias As String)
        txtName.Text = cName
        txtAliasName.Text = cAlias
    End Sub

    Public Function GetName() As String
        Return txtName.Text
    End Function

    Public Function GetAliasName() As String
        Return txtAliasName.Text
    End Function

    Private Sub CalculatedColumnEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SQLEditor.SetHighlighting("ANSISQL")
        SQLEditor.CustomTriggers = True
        SQLEditor.PopupListsEnabled = True
        
        SQLEditor.ShowLineNumbers = True
        SQLEditor.ShowMatchingBracket = True

        If Not Me.WorldObject Is Nothing Then
            Me.SetWorldNodes(Me.WorldObject)
        End If

        ' Do we Load the SQL Tree Views
        LoadKeywordTrees()

        ' Setup the Left and Top ... Width and Height
        Dim iWidth As Integer = Screen.PrimaryScreen.Bounds.Width()
        Dim iHeight As Integer = Screen.PrimaryScreen.Bounds.Height()

        ' The form takes 75% of the primary screen, centred across and a quarter of the leftover
        ' height from the top. On 1920x1080 that is 1440x810, Left 240, Top 68 (270 / 4 = 67.5,
        ' which rounds to the even 68).
        Me.Width = iWidth * 0.75
        Me.Height = iHeight * 0.75
        Me.Left = (iWidth - Me.Width) / 2
        Me.Top = (iHeight - Me.Height) / 4

        ' Clear Up the Labels first
        Me.lblFieldName.Text = ""
        Me.lblTableName.Text = ""

        ' Do we load the Table Hash into a Lookup class
        Dim s As String
        Dim sArray() As String
        ' Each WorldObject.Tables entry is "alias=table". Entries without "=" are skipped, and
        ' only the text between the first and second "=" is kept as the table name.
        m_TblHash = New Hashtable

        If Not Me.WorldObject Is Nothing Then
            ' Let's Loop through the tables...
            For Each s In Me.WorldObject.Tables
                ' Split the actual request in two...
                sArray = s.Split("=")

                ' Do we Have the full array
                If sArray.GetUpperBound(0) >= 1 Then
                    Try
                        ' Hashtable.Add throws on a repeated alias, and the empty Catch keeps the
                        ' first table seen for it.
                        m_TblHash.Add(sArray(0), sArray(1))
                    Catch ex As Exception

                    End Try
                End If
            Next
        End If
    End Sub

    ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    Property CalculatedColumnSQL() As String
        Get
            Return Me.SQLEditor.Text
        End Get
        Set(ByVal value As String)
            Me.SQLEditor.Text = value
        End Set
    End Property

    Property GroupByFlag() As Boolean
        Get
            Return chkGroupThisColumn.Checked
        End Get
        Set(ByVal value As Boolean)
            chkGroupThisColumn.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Registers one editor popup trigger per table, listing its fields. The triggers are built
    ''' from the sl entries that LoadTree collects.
    ''' </summary>
    Public Sub SetWorldNodes(ByVal n As WorldTreeObject)
        ' Define Local Variables
        Dim alWorldTriggers As ArrayList
        Dim sWorld As String
        Dim sFieldName As String
        Dim bFirstPass As Boolean
        Dim TagArray() As String
        Dim sTagArray() As String
        Dim iImageIndex As Integer
        Dim s As String
        Dim sWorldTemp As String

        sWorldTemp = ""
        bFirstPass = True
        ' Set the Name Counter back to zero.
        m_Counter = 0
        ' Load the Tree...
        LoadTree(n)

        ' Expand the root node
        If Me.WorldTree.Nodes.Count > 0 Then
            Me.WorldTree.Nodes(0).Expanded = True
        End If

        ' Ok do we even have any nodes
        If Not sl Is Nothing AndAlso sl.Count > 0 Then

            ' Instantiate all the triggers
            alWorldTriggers = New ArrayList

            ' Let's load the SL with the Triggers
            For Each s In sl.Values

                ' Get the Value pair
                TagArray = s.Split(MyTagDelimiter, StringSplitOptions.None)

                ' A value must hold exactly one delimiter ("table.field" plus the image index),
                ' and the part before it exactly one dot. Anything else is skipped.
                If TagArray.GetUpperBound(0) = 1 Then
                    ' Get the World and Field Names
                    sTagArray = TagArray(0).Split(".")

                    If sTagArray.GetUpperBound(0) = 1 Then
                        ' Set the World
                        sWorld = sTagArray(0)

                        ' Fields are grouped by runs of consecutive entries with the same table.
                        ' The SortedList key starts with the table name, so one table's entries
                        ' stay adjacent.
                        If bFirstPass Then
                            sWorldTemp = sWorld
                            ' Set the first pass flag
                            bFirstPass = False
                        End If

                        ' Do we need to add the Trigger
                        If sWorld <> sWorldTemp Then
                            ' Yes Add the Trigger
                            SQLEditor.AddTrigger(sWorldTemp, alWorldTriggers)

                            ' Reset the World Flag
                            sWorldTemp = sWorld

                            ' Clear the trigger list
                            alWorldTriggers.Clear()
                        End If

                        sFieldName = sTagArray(1)
                        iImageIndex = CInt(TagArray(1))

                        ' Add the TriggerList Item
                        alWorldTriggers.Add(New DorbeTo.CREditors.PopUpTypesList.TriggerListItem(sFieldName, iImageIndex + 3))
                    End If
                End If
            Next

            ' Add the Trigger for the Last Table
            If alWorldTriggers.Count > 0 Then
                ' The loop only adds a trigger when the table changes, so the last table's fields
                ' are added here.
                SQLEditor.AddTrigger(sWorldTemp, alWorldTriggers)
                alWorldTriggers.Clear()
            End If
        End If
    End Sub

    Private Sub LoadTree(ByVal WorldObject As WorldTreeObject)
        Dim FirstLevelNode As TreeListNode
        Dim Root As WorldTreeNode

        ' Only top-level nodes titled "Folders" are shown. Other roots are ignored.
        For Each Root In WorldObject.Nodes
            If Root.NodeText = "Folders" Then
                FirstLevelNode = AddTreeNode(Root, Nothing)
                FirstLevelNode.Expanded = True
                Call LoadWorldTreeObjectsRecursively(FirstLevelNode, Root)
            End If
        Next

    End Sub

    Private Sub LoadWorldTreeObjectsRecursively(ByVal StartingNode As TreeListNode, ByVal WorldNode As WorldTreeNode)
        Dim atlNode As TreeListNode
        Dim wtnNode As WorldTreeNode
        For Each wtnNode In WorldNode.Nodes
            atlNode = AddTreeNode(wtnNode, StartingNode)
            If wtnNode.Nodes.Count > 0 Then
                LoadWorldTreeObjectsRecursively(atlNode, wtnNode)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Every world node goes into WorldTree. A node whose string tag looks like
    ''' "id&lt;delimiter&gt;table.field" is also recorded in sl for the popup triggers.
    ''' </summary>
    Private Function AddTreeNode(ByVal WorldNode As WorldTreeNode, ByVal ParentNode As TreeListNode) As TreeListNode
        Dim nNode As TreeListNode
        Dim sTableName As String = ""
        Dim sFieldName As String = ""
        Dim sTagArray() As String
        Dim sTagArray2() As String

        nNode = WorldTree.AppendNode(New Object() {WorldNode.NodeText}, ParentNode)
        nNode.Tag = WorldNode.NodeTag
        nNode.StateImageIndex = WorldNode.NodeImageIndex

        If WorldNode.NodeTag IsNot Nothing AndAlso TypeOf WorldNode.NodeTag Is String Then
            sTagArray = CStr(WorldNode.NodeTag).Split(MyTagDelimiter, StringSplitOptions.None)
            If sTagArray.GetUpperBound(0) = 1 Then
                sTagArray2 = sTagArray(1).Split(".")
                If sTagArray2.GetUpperBound(0) = 1 Then
                    sTableName = sTagArray2(0)
                    sFieldName = sTagArray(1)
                    If sl Is Nothing Then
                        sl = New SortedList(StringComparer.Ordinal)
                    End If
                    ' The counter makes each key unique, since one table has many fields. For
                    ' example, "Orders" & Chr(0) & "1" and "Orders" & Chr(0) & "2" both map to Orders fields.
                    m_Counter = m_Counter + 1
                    ' The value is "table.field<delimiter>imageIndex", which SetWorldNodes splits
                    ' back apart.
                    sl.Add(sTableName & Chr(0) & CStr(m_Counter), sFieldName & MyTagDelimiter(0) & WorldNode.NodeImageIndex)
                End If
            End If
        End If

        Return nNode
    End Function

    Private Sub ttc_BeforeShow(ByVal sender As Object, ByVal e As DevExpress.Utils.ToolTipControllerShowEventArgs) Handles ttc.BeforeShow
    End Sub

    Private Function GetSelectedNode() As TreeListNode
        Dim nNode As TreeListNode = Nothing

        ' Do we have a selected node from the world tree.
        If Not Me.WorldTree.Selection Is Nothing AndAlso Me.WorldTree.Selection.Count > 0 AndAlso Not Me.WorldTree.Selection(0) Is Nothing Then
            ' Get the Selected Node
            nNode = Me.WorldTree.Selection(0)
        End If

        Return nNode
    End Function

    ''' <summary>
    ''' The tag format is "fieldId&lt;delimiter&gt;table.field". For
    ''' "12&lt;delimiter&gt;Orders.Total", FieldId is 12, QueryId is "Orders.Total" and AliasValue
    ''' is "Orders". When no node is selected or the tag does not match, -1, "" and "" are returned.
    ''' </summary>
    Public Function GetSelectedFieldIds(ByRef FieldId As Int32, ByRef QueryId As String, ByRef AliasValue As String) As TreeListNode
        Dim nNode As TreeListNode = Nothing
        Dim lStatus As Boolean = False
        Dim lTagIds As String = Nothing
        Dim Delim As Integer

        ' Set ingoing vars to default values
        FieldId = -1
        QueryId = ""
        AliasValue = ""

        ' Returns TreeListNode on Success and an ALIAS value if this node is based off of a TABLE
        nNode = GetSelectedNode()

        If Not nNode Is Nothing Then lTagIds = CStr(nNode.Tag)

        If Not lTagIds Is Nothing Then

            Dim ts() As String = lTagIds.Split(MyTagDelimiter, StringSplitOptions.None)

            If ts.GetUpperBound(0) = 1 Then
                lStatus = True
                ' CInt throws if the part before the delimiter is not numeric.
                FieldId = CInt(ts(0))
                QueryId = ts(1)
                Delim = InStr(QueryId, ".")
                ' InStr is 1-based: "Orders.Total" gives 7, so Substring(0, 6) yields "Orders".
                If Delim > 0 Then AliasValue = QueryId.Substring(0, Delim - 1)
            End If
        End If

        Return nNode
    End Function

    Private Sub WorldTree_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WorldTree.DoubleClick
        Dim nNode As TreeListNode
        Dim lfieldid As Int32 = 0
        Dim lqueryid As String = ""
        Dim barfield As String = ""

        ' When the selected node has no field tag, lqueryid stays "" and that is what is formatted
        ' and inserted.
        nNode = Me.GetSelectedFieldIds(lfieldid, lqueryid, barfield)

        ' Ok Let's Drop a link on the current cursor location
        Me.SQLEditor.Document.Insert(Me.SQLEditor.ActiveTextAreaControl.Caret.Offset, Globals.FormatField(lqueryid))

        ' Set the focus back to the SQLEditor
        Me.SQLEditor.Focus()

    End Sub

    Private Sub WorldTree_FocusedNodeChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles WorldTree.FocusedNodeChanged
        Dim nNode As TreeListNode
        Dim lfieldid As Int32 = 0
        Dim lquery As String = ""
        Dim lalias As String = ""
        Dim lTableName As String = ""

        nNode = Me.GetSelectedFieldIds(lfieldid, lquery, lalias)

        ' Do we check the table name...
        If Not lalias Is Nothing AndAlso Not Me.m_TblHash Is Nothing Then
            ' The Hashtable indexer returns Nothing for an unknown alias, and that is turned into
            ' "" on the next line.
            lTableName = Me.m_TblHash(lalias)
            If lTableName Is Nothing Then lTableName = ""
        End If

        ' Do we Have a selection
        Me.lblFieldName.Text = lquery

        If lalias <> "" And lTableName <> "" Then
            Me.lblTableName.Text = lalias & " = " & lTableName
        Else
            Me.lblTableName.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Reads SQLKeywords.txt from the application folder. Each line is
    ''' "group&lt;TAB&gt;category&lt;TAB&gt;text", where group "A" fills TreeA and "B" fills TreeB.
    ''' If the file is missing, both lists are left empty without a message.
    ''' </summary>
    Private Sub LoadKeywordTrees()
        Dim sFilename As String = ""
        Dim sInpFile As String = "SQLKeywords.txt"
        Dim ifs As IO.FileStream = Nothing
        Dim sr As IO.StreamReader = Nothing
        Dim sTemp As String = ""
        Dim sLetter As String = ""
        Dim sDesc As String = ""
        Dim sText As String = ""
        Dim sa() As String = Nothing
        Dim sLastLetterA As String = ""
        Dim sLastLetterB As String = ""
        Dim tnRoot As TreeNode = Nothing
        Dim tnLetter As TreeNode = Nothing
        Dim tnA As TreeNode = Nothing
        Dim tnB As TreeNode = Nothing

        Dim bStartFlagA As Boolean = True
        Dim bStartFlagB As Boolean = True

        ' Try to Open the ASCII Text file
        sFilename = AppDomain.CurrentDomain.BaseDirectory
        If sFilename(sFilename.Length - 1) <> "\" Then
            sFilename = sFilename & "\"
        End If
        sFilename = sFilename & sInpFile

        ' Make Certain the File Exists
        If System.IO.File.Exists(sFilename) = False Then
            Exit Sub
        End If

        Try
            ' Clean out the existing TreeView Objects
            Me.TreeA.Nodes.Clear()
            Me.TreeB.Nodes.Clear()

            ifs = New IO.FileStream(sFilename, IO.FileMode.Open, IO.FileAccess.Read)
            sr = New IO.StreamReader(ifs)

            Do While sr.Peek <> -1
                ' Get the Next Line of Text
                sTemp = sr.ReadLine()
                If Not sTemp Is Nothing Then
                    ' Split this line of text...
                    sa = sTemp.Split(Chr(9))

                    ' Do we have enough Elements...
                    If sa.GetUpperBound(0) >= 2 Then
                        ' Ok do we add this node to the master class.
                        sLetter = sa(0)
                        sDesc = sa(1)
                        sText = sa(2)

                        ' If this is Group A
                        If sLetter = "A" Then
                            ' Do we Start UP the First Node.
                            If bStartFlagA = True Then
                                ' Set last Letter
                                sLastLetterA = sDesc
                                ' Ok Create the First...
                                tnA = New TreeNode(sDesc)

                                ' Reset our flags...
                                bStartFlagA = False
                            End If

                            ' Let's see if we create a new root node...
                            If sLastLetterA <> sDesc Then
                                ' Create New Node
                                Me.TreeA.Nodes.Add(tnA)
                                tnA = New TreeNode(sDesc)
                                sLastLetterA = sDesc
                            End If

                            ' Ok let's Add a Child Node
                            tnA.Nodes.Add(sText)

                        End If

                        ' If this is Group B
                        If sLetter = "B" Then
                            ' Do we Start UP the First Node.
                            If bStartFlagB = True Then
                                ' Set last Letter
                                sLastLetterB = sDesc
                                ' Ok Create the First...
                                tnB = New TreeNode(sDesc)

                                ' Reset our flags...
                                bStartFlagB = False
                            End If

                            ' Let's see if we create a new root node...
                            If sLastLetterB <> sDesc Then
                                ' Create New Node
                                Me.TreeB.Nodes.Add(tnB)
                                tnB = New TreeNode(sDesc)
                                sLastLetterB = sDesc
                            End If

                            ' Ok let's Add a Child Node
                            tnB.Nodes.Add(sText)

                        End If

                    End If
                End If
            Loop

            ' Add the Tree Nodes to the Respective Level
            If Not tnA Is Nothing Then Me.TreeA.Nodes.Add(tnA)
            If Not tnB Is Nothing Then Me.TreeB.Nodes.Add(tnB)

        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            If Not sr Is Nothing Then sr.Close()
            sr = Nothing

            If Not ifs Is Nothing Then ifs.Close()
            ifs = Nothing
        End Try
    End Sub

    Private Sub TreeA_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeA.DoubleClick
        Dim tnSelected As TreeNode = Me.TreeA.SelectedNode

        If Not tnSelected Is Nothing Then
            ' Level 0 nodes are category headings. Only their children are inserted as text.
            If tnSelected.Level <> 0 Then
                ' Ok Let's Drop a link on the current cursor location
                Me.SQLEditor.Document.Insert(Me.SQLEditor.ActiveTextAreaControl.Caret.Offset, tnSelected.Text)

                ' Set the focus back to the SQLEditor
                Me.SQLEditor.Focus()
            End If
        End If
    End Sub

    Private Sub TreeB_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeB.DoubleClick
        Dim tnSelected As TreeNode = Me.TreeB.SelectedNode

        If Not tnSelected Is Nothing Then
            If tnSelected.Level <> 0 Then
                ' Ok Let's Drop a link on the current cursor location
                Me.SQLEditor.Document.Insert(Me.SQLEditor.ActiveTextAreaControl.Caret.Offset, tnSelected.Text)

                ' Set the focus back to the SQLEditor
                Me.SQLEditor.Focus()
            End If
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' btnOK has no DialogResult, so callers read Status. Closing the form any way other than
        ' OK leaves Status False.
        Me.m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.m_Status = False
        Me.Close()
    End Sub
End Class
