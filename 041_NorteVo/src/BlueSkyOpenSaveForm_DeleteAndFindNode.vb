' Handles the Delete button for the item focused in the grid. It deletes a folder or a single
' object on the server, depending on the selected node's type and on m_CurrentArea. Each path
' looks up what it needs, confirms with the user, calls the web service, reloads the directory
' tree and refocuses the parent folder, then sets m_ItemJustDeleted and usually raises DeleteFile.
' For a World it first lists the dependent queries from BuildDataTableFromQueryListResults so they
' can be deleted along with it. The FindTreeListNode overloads search the tree by full path to
' locate the folder being deleted and to refocus its parent.
#Region " Imports "

Imports System.IO

Imports DevExpress.XtraTreeList.Nodes

Imports ICSharpCode.SharpZipLib.Zip

Imports NorteVo.Parsers

Imports bsMessageBox = RSIUIControls.bsMsgBox.bsMsgBox
Imports bsMsgBox = RSIUIControls.bsMsgBox

#End Region

Partial Public Class BlueSkyOpenSaveForm
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Controls "

#End Region


#Region " Private Members "

#End Region

#Region " Event Declerations "

#End Region

#Region " Delete handler for item on grid "

    ''' <summary>
    ''' Runs as one long dispatch. A Directory node takes the folder path and returns early. Any
    ''' other node falls into a Select on m_CurrentArea, and every Case except Files and Application
    ''' ends in its own Exit Sub. The outer Finally always clears m_IgnoreEnterKey and hides the
    ''' loading circle, so every early exit leaves the form usable.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        Dim dirnode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim bsdir As BlueSkyDirectoryNode = Nothing
        Dim removeFolderResponse As DeleteFolder
        Dim DataToDelete As System.Data.DataRow
        Dim dt As DataTable
        Dim FullPath As String
        Dim dr As DataRow
        Dim objID As Integer
        Dim removeResponse As GetObjectIdFromPath = Nothing
        Dim removeInterleavedResponse As String
        Dim n As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim PerformanceBookID As Integer
        Dim q As QueriesAffected
        Dim QueryID As Integer
        Dim QueryPath As String
        Dim DeleteReturnMsgs(), AppSeps() As String
        Dim StatusReturn As GetBooleanResponse
        Dim sw As Stopwatch = Nothing

        Dim HomeDir As String
        Dim Report As String
        Dim parentpath As String

        Report = ""
        parentpath = ""
        dr = Nothing
        QueryID = -1
        PerformanceBookID = -1
        QueryPath = ""
        objID = -1
        DataToDelete = Nothing
        ' The String.Split overload used here takes a string array, so the single application
        ' separator goes into slot 0. Slot 1 stays unset.
        ReDim AppSeps(1)
        AppSeps(0) = m_AppSeparator
        Try
            ' Stays True for the whole handler. Each early Exit Sub also resets it, and the outer
            ' Finally resets it again for exits through exceptions.
            m_IgnoreEnterKey = True

            ' Returns Nothing when no row is focused; in that case the whole handler does nothing.
            DataToDelete = GridView1.GetDataRow(GridView1.FocusedRowHandle)

            If DataToDelete IsNot Nothing Then

                bsdir = Nothing
                ' The row keeps its tree object in the BSDirNode column. A DBNull there leaves
                ' bsdir as Nothing, and nothing is deleted.
                If IsDBNull(DataToDelete("BSDirNode")) = False Then
                    bsdir = DirectCast(DataToDelete("BSDirNode"), BlueSkyDirectoryNode)
                End If

                If bsdir IsNot Nothing Then

                    If bsdir.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                        ''''check for directory here
                        '''' there look at the currenttype and make the appropriate service calls to delete the directory as well.
                        Try

                            ' The folder's tree node is found by full path, not by object
                            ' identity, so it must match the path of a node currently in DirTree.
                            dirnode = FindTreeListNode(bsdir)
                            ' Top-level folders (Level 0) are never deleted; the handler leaves
                            ' silently without asking.
                            If dirnode IsNot Nothing AndAlso dirnode.Level = 0 Then
                                m_IgnoreEnterKey = False
                                Exit Sub
                            End If

                            If dirnode IsNot Nothing Then
                                ' The parent's path is read now because the node disappears once
                                ' the tree is reloaded. It is later used to refocus the parent
                                ' folder and, in the Application area, as the folder argument of
                                ' the server call.
                                n = dirnode.ParentNode
                                If n IsNot Nothing Then
                                    If n.Tag IsNot Nothing Then
                                        parentpath = DirectCast(n.Tag, BlueSkyDirectoryNode).FullPath
                                    End If

                                End If

                                ' The web service proxy is created lazily on first use, with the
                                ' configured URL and timeout. The same block is repeated in each
                                ' branch that calls the server.
                                If ws Is Nothing Then
                                    ws = New LanreVex.LanreVexWebServices
                                    ws.Url = m_WebServiceURL
                                    ws.Timeout = GetWebServiceTimeoutMilliSeconds()
                                End If

                                ' The confirmation comes after the node lookup, so a missing node
                                ' (dirnode Nothing) skips both the prompt and the server call.
                                If Globals.bsMessageBox("Delete Folder: " & bsdir.Name & "?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Delete?") <> bsMsgBox.ReturnValues.Yes Then
                                    m_IgnoreEnterKey = False
                                    Exit Sub
                                End If

                                ShowLoadingCircle()
                                sw = New Stopwatch()
                                sw.Start()

                                ' Each area uses a different removal call. OlapReports and
                                ' MSOfficeQueries also pass the current user name with the
                                ' relative path. Application passes the parent's full path plus
                                ' the folder name. Every other area passes its own enum name as a
                                ' string.
                                If m_CurrentArea = ServerAreas.OlapReports Then
                                    removeInterleavedResponse = ws.RemoveFolderInOlapReports(m_CurUserName, bsdir.RelativePath, GenCert("RemoveFolderInOlapReports"))
                                ElseIf m_CurrentArea = ServerAreas.MSOfficeQueries Then
                                    removeInterleavedResponse = ws.RemoveFolderInMSOfficeQueries(m_CurUserName, bsdir.RelativePath, GenCert("RemoveFolderInMSOfficeQueries"))
                                ElseIf m_CurrentArea = ServerAreas.Application Then
                                    removeInterleavedResponse = ws.sysRemoveFolder(parentpath, bsdir.Name, GenCert("sysRemoveFolder"))
                                Else
                                    removeInterleavedResponse = ws.RemoveFolder(m_CurrentArea.ToString, bsdir.RelativePath, GenCert("RemoveFolder"))
                                End If

                                sw.Stop()
                                HideLoadingCircle()
                                ' The same elapsed time is written to both status labels, so
                                ' whichever one is visible shows the last round trip.
                                lblServerMsg1.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString + " ms"
                                lblServerMsg2.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString + " ms"

                                ' DeleteFolder splits the raw reply on the application separator
                                ' into a return type and, on error, a message.
                                removeFolderResponse = New DeleteFolder(removeInterleavedResponse, m_AppSeparator)
                                If removeFolderResponse.ReturnType = ReturnTypes.ERROR Then
                                    Globals.bsMessageBox(removeFolderResponse.ErrorMessage, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                                    m_IgnoreEnterKey = False
                                    Exit Sub
                                ElseIf removeFolderResponse.ReturnType = ReturnTypes.OK Then
                                    ' On success the parent is focused first and the tree is
                                    ' reloaded afterwards. A blank parentpath skips the refocus.
                                    If parentpath Is Nothing Then
                                        parentpath = ""
                                    End If
                                    If parentpath.Trim <> "" Then
                                        dirnode = FindTreeListNode(parentpath)
                                        DirTree.SetFocusedNode(dirnode)
                                    End If
                                    LoadDirTree()
                                    m_ItemJustDeleted = True
                                End If
                            End If

                        Catch ex As Exception
                            Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                        Finally
                            If sw IsNot Nothing Then sw.Stop()
                            HideLoadingCircle()
                        End Try

                        ' Ends the directory case so that a folder never reaches the per-area item
                        ' handling below.
                        Exit Sub
                    End If '''' If bsdir.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                    ' The object's full server path. The lookups, delete calls and confirmation
                    ' texts below all use it.
                    FullPath = bsdir.FullPath

                    Select Case m_CurrentArea
                        Case ServerAreas.Queries
                            parentpath = ""
                            If bsdir IsNot Nothing Then
                                If bsdir.FullPath IsNot Nothing Then
                                    parentpath = bsdir.FullPath
                                    ' Gives the containing folder, e.g. "\Queries\Sales\Q1"
                                    ' becomes "\Queries\Sales". That folder is refocused after the
                                    ' delete.
                                    parentpath = Path.GetDirectoryName(parentpath)
                                End If
                            End If

                            If ws Is Nothing Then
                                ws = New LanreVex.LanreVexWebServices
                                ws.Url = m_WebServiceURL
                                ws.Timeout = GetWebServiceTimeoutMilliSeconds()
                            End If

                            ShowLoadingCircle()
                            sw = New Stopwatch()
                            sw.Start()
                            removeInterleavedResponse = ws.GetQueryIdFromPath(FullPath, GenCert("GetQueryIdFromPath"))
                            ' RemoveEmptyEntries drops empty pieces, so element 0 is the status
                            ' and element 1 is either the error text or the id. A reply with fewer
                            ' than two pieces throws here and is reported by the outer Catch.
                            DeleteReturnMsgs = removeInterleavedResponse.Split(AppSeps, StringSplitOptions.RemoveEmptyEntries)
                            ' On "[ERROR]" the handler exits before sw.Stop. The loading circle is
                            ' still hidden, by the outer Finally.
                            If DeleteReturnMsgs(0) = "[ERROR]" Then
                                Globals.bsMessageBox(DeleteReturnMsgs(1), bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                                m_IgnoreEnterKey = False
                                Exit Sub
                            Else
                                ' CInt throws on a non-numeric id, and the outer Catch shows that
                                ' message.
                                objID = CInt(DeleteReturnMsgs(1))

                            End If

                            sw.Stop()
                            HideLoadingCircle()
                            lblServerMsg1.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString + " ms"
                            lblServerMsg2.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString + " ms"

                            ''''''''''''''''delete query here...
                            If Globals.bsMessageBox("Delete Query: " & System.IO.Path.GetFileName(FullPath) & "?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Delete?") = bsMsgBox.ReturnValues.Yes Then
                                ws.DeleteQuery(objID, FullPath, GenCert("DeleteQuery"))
                                LoadDirTree()

                                If parentpath Is Nothing Then
                                    parentpath = ""
                                End If
                                If parentpath.Trim <> "" Then
                                    dirnode = FindTreeListNode(parentpath)
                                    DirTree.SetFocusedNode(dirnode)
                                End If
                                m_ItemJustDeleted = True
                            End If
                            ' Raised whether or not the user confirmed, as long as the id lookup
                            ' succeeded.
                            RaiseEvent DeleteFile(objID, ServerAreas.Queries)
                            Exit Sub

                        Case ServerAreas.World
                            parentpath = ""
                            If bsdir IsNot Nothing Then
                                If bsdir.FullPath IsNot Nothing Then
                                    parentpath = bsdir.FullPath
                                    parentpath = Path.GetDirectoryName(parentpath)
                                End If
                            End If

                            If ws Is Nothing Then
                                ws = New LanreVex.LanreVexWebServices
                                ws.Url = m_WebServiceURL
                                ws.Timeout = GetWebServiceTimeoutMilliSeconds()
                            End If

                            ShowLoadingCircle()
                            sw = New Stopwatch()
                            sw.Start()
                            ' Same status/id reply format as the query lookup, but for the World
                            ' at FullPath.
                            removeInterleavedResponse = ws.GetWorldIdFromPath(FullPath, GenCert("GetWorldIdFromPath"))
                            DeleteReturnMsgs = removeInterleavedResponse.Split(AppSeps, StringSplitOptions.RemoveEmptyEntries)
                            If DeleteReturnMsgs(0) = "[ERROR]" Then
                                Globals.bsMessageBox(DeleteReturnMsgs(1), bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                                m_IgnoreEnterKey = False
                                Exit Sub
                            Else
                                objID = CInt(DeleteReturnMsgs(1))

                            End If

                            ' Fetches the queries whose source is this World. The raw reply is
                            ' kept and parsed only after the line separator is known.
                            removeInterleavedResponse = ws.GetQueriesBasedOnSource(objID, "WORLD", GenCert("GetQueriesBasedOnSource"))
                            Report = ws.GetSystemLineSeparator(GenCert("GetSystemLineSeparator"))
                            ' The separator reply is split on a hyphen. An "[ERROR]" first part
                            ' carries the message in the second part; otherwise the second part is
                            ' the line separator and is stored in Report.
                            DeleteReturnMsgs = Report.Split("-"c)
                            If DeleteReturnMsgs(0) = "[ERROR]" Then
                                Globals.bsMessageBox(DeleteReturnMsgs(1), bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                                m_IgnoreEnterKey = False
                                Exit Sub
                            Else
                                Report = DeleteReturnMsgs(1)
                            End If

                            ' The home prefix is the second separated piece, or empty when the
                            ' reply has fewer than two pieces. Queries are deleted by prefixing it
                            ' back onto their stripped locations.
                            HomeDir = ws.GetBlueSkyHomes(GenCert("GetBlueSkyHomes"))
                            DeleteReturnMsgs = HomeDir.Split(AppSeps, StringSplitOptions.RemoveEmptyEntries)
                            If DeleteReturnMsgs.GetUpperBound(0) >= 1 Then
                                HomeDir = DeleteReturnMsgs(1)
                            Else
                                HomeDir = ""
                            End If
                            sw.Stop()
                            HideLoadingCircle()
                            lblServerMsg1.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString + " ms"
                            lblServerMsg2.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString + " ms"

                            ' Gets Nothing when the reply has fewer than two lines, meaning no
                            ' query depends on this World.
                            dt = BuildDataTableFromQueryListResults(removeInterleavedResponse, m_AppSeparator, Report, HomeDir)

                            ' When queries depend on the World, the QueriesAffected dialog
                            ' replaces the yes/no prompt. Otherwise (dt Nothing) the plain
                            ' confirmation below is used instead.
                            If dt IsNot Nothing Then
                                q = New QueriesAffected
                                q.DataTable = dt
                                q.ShowDialog()
                                ' Only when the dialog reports Status True is anything deleted:
                                ' first every listed query, then the World. Otherwise nothing is
                                ' removed and DeleteFile is not raised.
                                If q.Status = True Then
                                    For Each dr In dt.Rows
                                        QueryID = -1
                                        QueryPath = ""
                                        ' ID and LOCATION are read defensively. A row missing
                                        ' either one is skipped and not deleted.
                                        If IsDBNull(dr("ID")) = False Then
                                            QueryID = CInt(dr("ID"))
                                        End If

                                        If IsDBNull(dr("LOCATION")) = False Then
                                            QueryPath = CStr(dr("LOCATION"))
                                        End If
                                        If QueryPath Is Nothing Then
                                            QueryPath = ""
                                        End If

                                        If QueryID <> -1 And QueryPath <> "" Then
                                            ' LOCATION had the home prefix removed for display, so
                                            ' it is prepended again here. For example, home "\H"
                                            ' and location "\Q\a" give "\H\Q\a".
                                            ws.DeleteQuery(QueryID, HomeDir & QueryPath, GenCert("DeleteQuery"))
                                        End If
                                    Next
                                    ws.DeleteWorld(objID, FullPath, GenCert("DeleteWorld"))
                                    LoadDirTree()
                                    If parentpath Is Nothing Then
                                        parentpath = ""
                                    End If
                                    If parentpath.Trim <> "" Then
                                        dirnode = FindTreeListNode(parentpath)
                                        DirTree.SetFocusedNode(dirnode)
                                    End If
                                    m_ItemJustDeleted = True
                                    RaiseEvent DeleteFile(objID, ServerAreas.World)
                                End If
                            Else
                                ''''' display delete world dialog here.."
                                If Globals.bsMessageBox("Delete the selected World: " & System.IO.Path.GetFileName(FullPath) & "?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Question") = bsMsgBox.ReturnValues.Yes Then
                                    'delete world here
                                    ws.DeleteWorld(objID, FullPath, GenCert("DeleteWorld"))
                                    LoadDirTree()
                                    If parentpath Is Nothing Then
                                        parentpath = ""
                                    End If
                                    If parentpath.Trim <> "" Then
                                        dirnode = FindTreeListNode(parentpath)
                                        DirTree.SetFocusedNode(dirnode)
                                    End If
                                    m_ItemJustDeleted = True
                                    RaiseEvent DeleteFile(objID, ServerAreas.World)
                                End If
                            End If
                            Exit Sub

                        Case ServerAreas.PerformanceBooks
                            PerformanceBookID = -1
                            ' Only relative paths of the form "\PB" followed by digits carry an
                            ' id. For example, "\PB17" gives 17. The length check requires at
                            ' least one character after the prefix, and non-digits make CInt throw
                            ' into the outer Catch.
                            If bsdir.RelativePath.Length > 3 Then
                                If bsdir.RelativePath.StartsWith("\PB") = True Then
                                    PerformanceBookID = CInt(bsdir.RelativePath.Substring(3))
                                End If
                            End If
                            If PerformanceBookID <> -1 Then
                                If Globals.bsMessageBox("Delete Performance Book: " & bsdir.Name & "?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Delete?") = bsMsgBox.ReturnValues.Yes Then
                                    If ws Is Nothing Then
                                        ws = New LanreVex.LanreVexWebServices
                                        ws.Url = m_WebServiceURL
                                        ws.Timeout = GetWebServiceTimeoutMilliSeconds()
                                    End If

                                    ShowLoadingCircle()

                                    sw = New Stopwatch()
                                    sw.Start()
                                    ws.DeletePerformanceBook(PerformanceBookID, GenCert("DeletePerformanceBook"))
                                    sw.Stop()
                                    HideLoadingCircle()
                                    lblServerMsg1.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString + " ms"
                                    lblServerMsg2.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString + " ms"
                                    LoadDirTree()
                                    m_ItemJustDeleted = True
                                End If

                                ' Raised for any parsed id, even if the user declined the prompt.
                                ' When no id was parsed, nothing at all happens.
                                RaiseEvent DeleteFile(PerformanceBookID, ServerAreas.PerformanceBooks)
                            End If
                            Exit Sub

                        Case ServerAreas.PerformanceBookReports
                            parentpath = ""
                            If bsdir IsNot Nothing Then
                                If bsdir.FullPath IsNot Nothing Then
                                    parentpath = bsdir.FullPath
                                    parentpath = Path.GetDirectoryName(parentpath)
                                End If
                            End If

                            If ws Is Nothing Then
                                ws = New LanreVex.LanreVexWebServices
                                ws.Url = m_WebServiceURL
                                ws.Timeout = GetWebServiceTimeoutMilliSeconds()
                            End If

                            objID = -1
                            removeInterleavedResponse = ws.GetPerformanceBookReportIdFromPath(FullPath, GenCert("GetPerformanceBookReportIdFromPath"))
                            ' GetObjectIdFromPath parses the reply. objID stays -1 unless the
                            ' return type is OK, so a failed lookup silently skips the prompt and
                            ' the event.
                            removeResponse = New GetObjectIdFromPath(removeInterleavedResponse, m_AppSeparator)
                            If removeResponse.ReturnType = ReturnTypes.OK Then
                                objID = removeResponse.ID
                            End If

                            If objID <> -1 Then
                                '''''now here delete the PBR..
                                If Globals.bsMessageBox("Delete Performance Book Report: " & bsdir.Name & "?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Delete?") = bsMsgBox.ReturnValues.Yes Then
                                    ShowLoadingCircle()

                                    sw = New Stopwatch()
                                    sw.Start()
                                    ' The spinner and stopwatch here cover only the delete call;
                                    ' the id lookup above is not timed.
                                    ws.DeletePerformanceBookReport(objID, GenCert("DeletePerformanceBookReport"))
                                    sw.Stop()
                                    HideLoadingCircle()
                                    lblServerMsg1.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString + " ms"
                                    lblServerMsg2.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString + " ms"
                                    LoadDirTree()
                                    If parentpath Is Nothing Then
                                        parentpath = ""
                                    End If
                                    If parentpath.Trim <> "" Then
                                        dirnode = FindTreeListNode(parentpath)
                                        DirTree.SetFocusedNode(dirnode)
                                    End If
                                    m_ItemJustDeleted = True
                                End If
                                RaiseEvent DeleteFile(objID, ServerAreas.PerformanceBookReports)
                            End If
                            Exit Sub

                        Case ServerAreas.OlapReports
                            parentpath = ""
                            If bsdir IsNot Nothing Then
                                If bsdir.FullPath IsNot Nothing Then
                                    parentpath = bsdir.FullPath
                                    parentpath = Path.GetDirectoryName(parentpath)
                                End If
                            End If

                            If ws Is Nothing Then
                                ws = New LanreVex.LanreVexWebServices
                                ws.Url = m_WebServiceURL
                                ws.Timeout = GetWebServiceTimeoutMilliSeconds()
                            End If

                            ShowLoadingCircle()
                            sw = New Stopwatch()
                            sw.Start()
                            ' Same status/id reply handling as for queries, applied to the
                            ' workbook at FullPath.
                            removeInterleavedResponse = ws.GetOlapReportIdFromPath(FullPath, GenCert("GetOlapReportIdFromPath"))
                            DeleteReturnMsgs = removeInterleavedResponse.Split(AppSeps, StringSplitOptions.RemoveEmptyEntries)
                            If DeleteReturnMsgs(0) = "[ERROR]" Then
                                Globals.bsMessageBox(DeleteReturnMsgs(1), bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                                m_IgnoreEnterKey = False
                                Exit Sub
                            Else
                                objID = CInt(DeleteReturnMsgs(1))

                            End If

                            sw.Stop()
                            HideLoadingCircle()
                            lblServerMsg1.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString + " ms"
                            lblServerMsg2.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString + " ms"

                            ''''''''''''''''delete workbook here...
                            If Globals.bsMessageBox("Delete Workbook: " & System.IO.Path.GetFileName(FullPath) & "?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Delete?") = bsMsgBox.ReturnValues.Yes Then

                                ' Unlike the other item deletes, this call also passes the current
                                ' user name.
                                ws.DeleteOlapReport(objID, FullPath, m_CurUserName, GenCert("DeleteOlapReport"))
                                LoadDirTree()

                                If parentpath Is Nothing Then
                                    parentpath = ""
                                End If
                                If parentpath.Trim <> "" Then
                                    dirnode = FindTreeListNode(parentpath)
                                    DirTree.SetFocusedNode(dirnode)
                                End If
                                m_ItemJustDeleted = True
                            End If
                            ' Raised once the id lookup succeeded, whether or not the user
                            ' confirmed.
                            RaiseEvent DeleteFile(objID, ServerAreas.OlapReports)
                            Exit Sub

                        Case ServerAreas.MSOfficeQueries
                            parentpath = ""
                            If bsdir IsNot Nothing Then
                                If bsdir.FullPath IsNot Nothing Then
                                    parentpath = bsdir.FullPath
                                    parentpath = Path.GetDirectoryName(parentpath)
                                End If
                            End If

                            If ws Is Nothing Then
                                ws = New LanreVex.LanreVexWebServices
                                ws.Url = m_WebServiceURL
                                ws.Timeout = GetWebServiceTimeoutMilliSeconds()
                            End If

                            ShowLoadingCircle()
                            sw = New Stopwatch()
                            sw.Start()
                            ' Same lookup pattern as for queries, using the dataset id for an
                            ' Office query.
                            removeInterleavedResponse = ws.GetDatasetIdFromPath(FullPath, GenCert("GetDatasetIdFromPath"))
                            DeleteReturnMsgs = removeInterleavedResponse.Split(AppSeps, StringSplitOptions.RemoveEmptyEntries)
                            If DeleteReturnMsgs(0) = "[ERROR]" Then
                                Globals.bsMessageBox(DeleteReturnMsgs(1), bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                                m_IgnoreEnterKey = False
                                Exit Sub
                            Else
                                objID = CInt(DeleteReturnMsgs(1))

                            End If

                            sw.Stop()
                            HideLoadingCircle()
                            lblServerMsg1.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString + " ms"
                            lblServerMsg2.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString + " ms"

                            If Globals.bsMessageBox("Delete Office Query: " & System.IO.Path.GetFileName(FullPath) & "?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Delete?") = bsMsgBox.ReturnValues.Yes Then

                                ws.DeleteDataset(objID, FullPath, GenCert("DeleteDataset"))
                                LoadDirTree()

                                If parentpath Is Nothing Then
                                    parentpath = ""
                                End If
                                If parentpath.Trim <> "" Then
                                    dirnode = FindTreeListNode(parentpath)
                                    DirTree.SetFocusedNode(dirnode)
                                End If
                                m_ItemJustDeleted = True
                            End If
                            RaiseEvent DeleteFile(objID, ServerAreas.MSOfficeQueries)
                            Exit Sub

                        Case ServerAreas.Files
                            Try


                                ' The prompt comes first here; the server is contacted only after
                                ' the user answers Yes.
                                If Globals.bsMessageBox("Delete File: " & bsdir.Name & "?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Question") = bsMsgBox.ReturnValues.Yes Then
                                    parentpath = ""
                                    If bsdir IsNot Nothing Then
                                        parentpath = FullPath
                                        parentpath = Path.GetDirectoryName(parentpath)
                                    End If

                                    If ws Is Nothing Then
                                        ws = New LanreVex.LanreVexWebServices
                                        ws.Url = m_WebServiceURL
                                        ws.Timeout = GetWebServiceTimeoutMilliSeconds()
                                    End If

                                    ShowLoadingCircle()
                                    sw = New Stopwatch()
                                    sw.Start()
                                    removeInterleavedResponse = ws.RemoveUploadedFile(FullPath, GenCert("RemoveUploadedFile"))
                                    sw.Stop()
                                    HideLoadingCircle()
                                    lblServerMsg1.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString + " ms"
                                    lblServerMsg2.Text = "Last server access: " & sw.ElapsedMilliseconds.ToString + " ms"
                                    ' The reply is parsed into a return type. On ERROR only the
                                    ' message is shown, and the tree is not reloaded.
                                    StatusReturn = New GetBooleanResponse(removeInterleavedResponse, m_AppSeparator)
                                    If StatusReturn.ReturnType = ReturnTypes.ERROR Then
                                        Globals.bsMessageBox(StatusReturn.ErrorMessage, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                                    Else
                                        LoadDirTree()
                                        If parentpath Is Nothing Then
                                            parentpath = ""
                                        End If
                                        If parentpath.Trim <> "" Then
                                            dirnode = FindTreeListNode(parentpath)
                                            DirTree.SetFocusedNode(dirnode)
                                        End If
                                        m_ItemJustDeleted = True
                                    End If
                                End If
                            Catch ex As Exception
                                ' Handled locally so a failure is reported once. The Files case
                                ' then reaches the end of the Select without raising DeleteFile.
                                Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                            End Try

                        Case ServerAreas.Application
                            Try
                                ' Nothing is deleted here. After confirmation the full path and
                                ' its containing folder are handed to DeleteApplicationFile
                                ' listeners, which do the removal.
                                If Globals.bsMessageBox("Delete File: " & bsdir.Name & "?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Question") = bsMsgBox.ReturnValues.Yes Then
                                    parentpath = ""
                                    If bsdir IsNot Nothing Then
                                        parentpath = FullPath
                                        parentpath = Path.GetDirectoryName(parentpath)
                                    End If
                                    RaiseEvent DeleteApplicationFile(Me, FullPath, parentpath)
                                End If
                            Catch ex As Exception
                                Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                            End Try
                    End Select
                End If

            End If

        Catch ex As Exception
            ' Catches failures from every branch not handled locally, including bad id conversions
            ' and short replies.
            Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            m_IgnoreEnterKey = False
            ' Called on every exit, so a spinner shown before an early Exit Sub is still hidden.
            HideLoadingCircle()
        End Try
    End Sub
#End Region

#Region "Build Query for Delete of Worlds"
    ''' <summary>
    ''' Turns the raw query-list reply into a DataTable with ID, QUERY and LOCATION columns for the
    ''' QueriesAffected dialog. The reply is split into lines on lineSep and each line into fields
    ''' on appSep. Returns Nothing when fewer than two non-empty lines arrive.
    ''' </summary>
    Public Function BuildDataTableFromQueryListResults(ByVal QueriesResult As String, ByVal appSep As String, _
    ByVal lineSep As String, ByVal BlueSkyHomePath As String) As DataTable
        Dim dc As DataColumn
        Dim dr As DataRow
        Dim dt As DataTable
        Dim ValStr As String()
        Dim valLoc As String
        Dim Seps As String()
        Dim queryValues As String()

        dt = Nothing
        valLoc = ""
        Seps = New String(1) {}
        Seps(0) = appSep
        Dim LineSeps(1) As String
        LineSeps(0) = lineSep

        ' RemoveEmptyEntries drops blank lines, so trailing separators do not create empty rows.
        queryValues = QueriesResult.Split(LineSeps, StringSplitOptions.RemoveEmptyEntries)
        ' The first line is never turned into a row, so a table is built only when at least one
        ' more line follows it.
        If queryValues.GetUpperBound(0) > 0 Then
            dt = New DataTable("Queries")

            dc = New DataColumn("ID", GetType(System.Int32))
            dt.Columns.Add(dc)
            dc = New DataColumn("QUERY", GetType(System.String))
            dt.Columns.Add(dc)
            dc = New DataColumn("LOCATION", GetType(System.String))
            dt.Columns.Add(dc)
            Dim mystr As String
            ' Starts at index 1 and skips the first line.
            For i As Integer = 1 To queryValues.GetUpperBound(0)

                mystr = queryValues(i)
                ' Empty entries are kept so field positions stay fixed. Each line needs at least
                ' six fields, or indexing below throws.
                ValStr = mystr.Split(Seps, StringSplitOptions.None)
                dr = dt.NewRow
                ' Fields 0, 3 and 5 become ID, QUERY and LOCATION. The string in field 0 is
                ' converted to Int32 by the column and throws if not numeric.
                dr("ID") = ValStr(0)
                dr("QUERY") = ValStr(3)
                valLoc = ValStr(5)
                ' Every occurrence of the home path is removed from the location. For example,
                ' with home "\H", "\H\Q\a" becomes "\Q\a". The World delete adds the prefix back.
                If BlueSkyHomePath <> "" Then
                    valLoc = valLoc.Replace(BlueSkyHomePath, "")
                End If
                dr("LOCATION") = valLoc
                dt.Rows.Add(dr)
            Next
        End If


        Return dt

    End Function
#End Region

#Region "Find node in tree"

    ''' <summary>
    ''' Convenience overload that searches by the node's FullPath, so two tree nodes with equal
    ''' paths are treated as the same.
    ''' </summary>
    Public Function FindTreeListNode(ByVal bsn As BlueSkyDirectoryNode) As TreeListNode
        Return FindTreeListNode(bsn.FullPath)

    End Function

    ''' <summary>
    ''' Depth-first, pre-order search from the top-level nodes. Each node is checked before its
    ''' children, and the first match is returned, or Nothing when none matches.
    ''' </summary>
    Public Function FindTreeListNode(ByVal FullPath As String) As TreeListNode
        Dim tn As TreeListNode
        Dim selectedNode As TreeListNode = Nothing

        For Each tn In DirTree.Nodes
            ' The comparison ignores case by upper-casing both sides. Every node's Tag must be a
            ' BlueSkyDirectoryNode with a non-null FullPath, or the cast or ToUpper throws.
            If DirectCast(tn.Tag, BlueSkyDirectoryNode).FullPath.ToUpper = FullPath.ToUpper Then
                selectedNode = tn
                Exit For
            End If
            ' Searches the subtree below this node before moving to the next sibling. A
            ' non-Nothing result ends the loop.
            selectedNode = Me.FindTreeListNode(FullPath, tn)
            If selectedNode IsNot Nothing Then Exit For
        Next

        Return selectedNode
    End Function

    ''' <summary>
    ''' Recursive worker that searches only the descendants of ParentNode, never ParentNode itself,
    ''' using the same case-insensitive path comparison.
    ''' </summary>
    Public Function FindTreeListNode(ByVal FullPath As String, ByVal ParentNode As TreeListNode) As TreeListNode
        Dim tn As TreeListNode
        Dim selectedNode As TreeListNode = Nothing

        For Each tn In ParentNode.Nodes
            If DirectCast(tn.Tag, BlueSkyDirectoryNode).FullPath.ToUpper = FullPath.ToUpper Then
                selectedNode = tn
                Exit For
            End If
            ' selectedNode is overwritten on each pass, so it stays Nothing unless a deeper call
            ' found a match. The returned value is the first hit in pre-order.
            selectedNode = Me.FindTreeListNode(FullPath, tn)
            If selectedNode IsNot Nothing Then Exit For
        Next
        Return selectedNode

    End Function

#End Region

End Class
