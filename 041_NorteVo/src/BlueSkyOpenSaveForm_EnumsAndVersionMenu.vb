' Declares the delegate signatures and enums that the open/save dialog uses for server areas and
' dialog kinds, and handles two context-menu commands for file versioning. Both handlers read the
' node stored in the focused grid row's "BSDirNode" column. A directory node moves the tree focus
' to the matching tree node, while a file node supplies the path. Creating a version builds the
' web service client held in ws on first use, reads the allowed version count, and compares the
' version list size before and after the create call to choose the message. The version dialog
' opens only in the World area and is disposed afterwards.
Imports System.Threading
Imports DevExpress.XtraTreeList.Nodes
Imports NorteVo.BlueSkyDirectoryNode

Partial Public Class BlueSkyOpenSaveForm
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Declarations "
#End Region

#Region " Events "
    ''' <summary>
    ''' Handler signatures; the first three identify their target by an Id or path plus the
    ''' ServerAreas value it belongs to.
    ''' </summary>
    Public Delegate Sub DeleteFileEventHandler(ByVal Id As Integer, ByVal Area As ServerAreas)
    Public Delegate Sub OpenFileEventHandler(ByVal SourcePath As String, ByVal Area As ServerAreas)
    Public Delegate Sub ShareEventEventHandler(ByVal SourcePath As String, ByVal Area As ServerAreas)
    Public Delegate Sub DeleteApplicationFileEventHandler(ByVal sender As Object, ByVal FilePath As String, ByVal ParentPath As String)
    Public Delegate Sub ClearCacheEventEventHandler(ByVal sender As Object, ByVal SourcePath As String, ByVal IsShared As Boolean)
#End Region

#Region " Enums "
    ''' <summary>
    ''' World is the only value the versioning handlers below act on; in any other area they do
    ''' nothing.
    ''' </summary>
    Public Enum ServerAreas
        World
        Queries
        PerformanceBooks
        PerformanceBookReports
        Reports
        OlapReports
        Files
        MSOfficeQueries
        Application
        SPDatasets
    End Enum
    Public Enum DialogTypes
        Explorer
        Open
        OpenSelectedAreaOnly
        SaveSelectedAreaOnly
        Save
        SaveAs
        ' A save dialog in which an existing file may be picked too (its callers look up the one picked).
        SaveDialog
        ' The other names callers use for these dialogs.
        Browse = Explorer
        OpenForm = Open
        OpenDialog = Open
        OpenQuery = Open
        OpenOrRun = Open
        DOUBLEOPEN = Open
        ImportDialog = Open
        SaveQuery = Save
        DOUBLESAVE = Save
        SaveNew = SaveAs
    End Enum
    Public Enum ApplicationAreas
        BlueSkyReportsOlap
        BlueSkyReportsStatic
        Conf
        ExcelTemplates
        Files
        Temp
        Worlds
        Forecast
    End Enum
    Public Enum MyOrSharedAreas
        MyObjects
        SharedObjects
    End Enum

#End Region

#Region " Dialog Management "

    ''' <summary>
    ''' Asks the web service to snapshot the focused file as a new version and reports the outcome
    ''' by comparing version counts before and after.
    ''' </summary>
    Private Sub mnuCreateNewVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateNewVersion.Click
        Dim FullPath As String = ""
        Dim SelectedTLN As TreeListNode = Nothing
        Dim SelectedFilePath As String = ""
        Dim CurrentVersionCount As Integer = 0
        Dim NewVersionCount As Integer = 0
        Dim r As DataRow = Nothing
        Dim n As BlueSkyDirectoryNode = Nothing
        Dim ErrMsg As String = ""
        ' This default of 10 holds when the setting comes back Nothing, blank or non-numeric, or
        ' when the settings call throws.
        Dim NumOfVersionsAllowed As Integer = 10
        Dim NumOfVersionsAllowedStr As String = ""

        r = GridView1.GetDataRow(GridView1.FocusedRowHandle)

        If Not r Is Nothing Then
            n = Nothing
            If Not IsDBNull(r("BSDirNode")) Then n = DirectCast(r("BSDirNode"), BlueSkyDirectoryNode)
        End If

        ' With no row or no node, FullPath stays empty and the World branch asks the user to
        ' select a file.
        If Not n Is Nothing Then
            ' A directory only syncs the tree focus; its path is not used, so creation is refused
            ' below.
            If n.Type = NodeTypes.Directory Then
                SelectedTLN = FindTreeListNode(n)
                If Not SelectedTLN Is Nothing Then
                    DirTree.FocusedNode = SelectedTLN
                End If
            End If
            If n.Type = NodeTypes.File Then
                SelectedFilePath = n.FullPath
            End If
        End If

        Try
            FullPath = SelectedFilePath
            ' The client is cached in ws, so Url and Timeout are set only when it is first
            ' created.
            If ws Is Nothing Then
                ws = New NorteVo.LanreVex.LanreVexWebServices()
                ws.Url = m_WebServiceURL
                ws.Timeout = GetWebServiceTimeoutMilliSeconds()
            End If

            Dim ListOfVersionFiles As NorteVo.LanreVex.VersionFile()

            Select Case m_CurrentArea
                Case ServerAreas.World
                    If FullPath.Trim = "" Then
                        bsMessageBox("Please select a file first.", bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Information, "Information")
                        Exit Sub
                    End If
                    ' The empty Catch keeps the default limit when the settings call fails instead
                    ' of aborting the request.
                    Try
                        NumOfVersionsAllowedStr = ws.GetAppSettingsParameter("KeepXNumberOfVersions", GenCert("GetAppSettingsParameter"))
                        If NumOfVersionsAllowedStr Is Nothing Then NumOfVersionsAllowedStr = "10"
                        If NumOfVersionsAllowedStr.Trim = "" Then NumOfVersionsAllowedStr = "10"
                        ' CInt rounds, so a setting of "12.6" gives a limit of 13.
                        If IsNumeric(NumOfVersionsAllowedStr) = True Then NumOfVersionsAllowed = CInt(NumOfVersionsAllowedStr)
                    Catch ex As Exception

                    End Try
                    ListOfVersionFiles = ws.VersioningGetVersionList(FullPath, m_CurUserName, "WORLD", ErrMsg, GenCert("VersioningGetVersionList"))

                    ' GetUpperBound(0) + 1 is the element count; an empty array gives 0, and
                    ' Nothing leaves the count at 0.
                    If Not ListOfVersionFiles Is Nothing Then CurrentVersionCount = ListOfVersionFiles.GetUpperBound(0) + 1

                    ListOfVersionFiles = ws.VersioningCreateNewVersion(FullPath, m_CurUserName, "WORLD", ErrMsg, GenCert("VersioningCreateNewVersion"))

                    If Not ListOfVersionFiles Is Nothing Then NewVersionCount = ListOfVersionFiles.GetUpperBound(0) + 1

                    ' A list that did not grow still counts as success when its size equals the
                    ' limit. With a limit of 10, counts of 10 before and 10 after report success,
                    ' while 4 and 4 fall through to the Else branch.
                    If NewVersionCount > CurrentVersionCount Or NewVersionCount = NumOfVersionsAllowed Then
                        bsMessageBox("New version snapshot has been created!", bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Information, "Information")
                    Else
                        If ErrMsg Is Nothing Then ErrMsg = ""
                        ' An "[OK]" reply with no growth gets the generic text with both counts
                        ' appended, e.g. "[4][4]"; any other text is shown as is.
                        If ErrMsg.Trim <> "[OK]" Then
                            bsMessageBox(ErrMsg, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Information, "Information")
                        Else
                            bsMessageBox("Unable to complete request, version has not been created[" & CurrentVersionCount.ToString & "][" & NewVersionCount.ToString & "]", bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Information, "Information")
                        End If
                    End If
            End Select
        Catch ex As Exception
            ' Errors from creating the client or from either web call end up here as one message.
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Opens the version management dialog for the focused file, only when the current area is
    ''' World.
    ''' </summary>
    Private Sub mnuVersionControlDialog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVersionControlDialog.Click
        Dim FullPath As String = ""
        Dim SelectedTLN As TreeListNode = Nothing
        Dim SelectedFilePath As String = ""
        Dim r As DataRow = Nothing
        Dim n As BlueSkyDirectoryNode = Nothing

        r = GridView1.GetDataRow(GridView1.FocusedRowHandle)

        If Not r Is Nothing Then
            n = Nothing
            If Not IsDBNull(r("BSDirNode")) Then n = DirectCast(r("BSDirNode"), BlueSkyDirectoryNode)
        End If

        If Not n Is Nothing Then
            If n.Type = NodeTypes.Directory Then
                SelectedTLN = FindTreeListNode(n)
                If Not SelectedTLN Is Nothing Then
                    DirTree.FocusedNode = SelectedTLN
                End If
            End If
            If n.Type = NodeTypes.File Then
                SelectedFilePath = n.FullPath
            End If
        End If

        Dim VersionMan As VersionManagement

        Try
            ' Leaving here still runs Finally; VersionMan is Nothing at that point, which the
            ' Nothing check there handles.
            If m_CurrentArea <> ServerAreas.World Then Exit Sub
            FullPath = SelectedFilePath

            ' When a directory or nothing was focused, FullPath is empty and the dialog is still
            ' opened with it.
            VersionMan = New VersionManagement(FullPath, m_CurUserName, "WORLD", m_WebServiceURL, m_AppSeparator)


            VersionMan.ShowDialog()

        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            ' Runs after the modal ShowDialog returns or after an exception, so the form is
            ' disposed either way.
            If Not VersionMan Is Nothing Then VersionMan.Dispose()
            VersionMan = Nothing
        End Try

    End Sub

#End Region
End Class
