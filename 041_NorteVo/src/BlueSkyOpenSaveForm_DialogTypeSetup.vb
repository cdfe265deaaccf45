' Configures the open/save dialog form and reacts to clicks in its file grid.
' SetupDialogForDialogType first resets the tab control to hide its headers and the shared tab. It
' then branches on m_DialogType to choose the visible panels, the OK caption, the form size and,
' in some modes, which area buttons are shown or highlighted. The Open mode may rewrite the shared
' field m_CurrentArea, so the checks at the end of that method and any later code read the
' remapped area. GridView1_Click reads the focused grid row's BSDirNode column and copies the
' node's file name and relative path into the name box and path label. It does nothing while
' m_InInitForm is set.
Imports System.IO
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports VB = Microsoft.VisualBasic


Partial Public Class BlueSkyOpenSaveForm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Rebuilds the dialog layout from m_DialogType and m_CurrentArea. Only some branches turn the
    ''' tab headers and shared tab back on, so the reset at the top is what keeps them hidden for
    ''' every other combination. A dialog type with no Case below gets only that reset plus the
    ''' final button checks.
    ''' </summary>
    Private Sub SetupDialogForDialogType()
        'Reset screen to original state
        Dim intPrimaryScreenWidth As Integer
        Dim intPrimaryScreenHeight As Integer


        ' The screen size is read once here, but only the Explorer branch uses it, to size the
        ' directory tree.
        intPrimaryScreenWidth = Screen.PrimaryScreen.Bounds.Width
        intPrimaryScreenHeight = Screen.PrimaryScreen.Bounds.Height

        ' Baseline state for this call: no tab headers and no shared tab. Only
        ' OpenSelectedAreaOnly with OlapReports, with MSOfficeQueries, or with Application when
        ' m_ApplicationAllowSharing is True turns them back on below.
        Tabs.ShowTabHeader = DefaultBoolean.False
        SharedTab.PageVisible = False
        ConfigureTabNames()

        Select Case m_DialogType
            ' Explorer shows the directory tree, the splitter and the footer, and hides the file
            ' information panel. The area selection panel follows m_ShowAreaSelection. Unlike the
            ' other branches, this one leaves the form width, window state and start position
            ' untouched.
            Case DialogTypes.Explorer  'Can select multiple files and save a group of files.
                'Set the selection panels.
                DirTree.Visible = True
                SplitterControl1.Visible = True
                If m_ShowAreaSelection = True Then
                    pnlAreaSelection.Visible = True
                Else
                    pnlAreaSelection.Visible = False
                End If

                'Hide the file information panel.
                pnlFileInfo.Visible = False

                'Make sure the header and footer panels are visible.
                pnlHeader.Visible = True
                pnlFooter.Visible = True

                ' The tree takes a third of 80% of the primary screen width. For example, 1920
                ' gives 1920 * 0.80 / 3 = 512, and 1366 gives 364.27, which becomes 364 when
                ' stored in the integer Width. Math.Abs has no effect for a positive screen width.
                DirTree.Width = Math.Abs((intPrimaryScreenWidth * 0.80) / 3.0)

                If (m_CurrentArea = ServerAreas.MSOfficeQueries) Or (m_CurrentArea = ServerAreas.OlapReports) Then
                    ' The share button is only ever made visible here, for the two areas named
                    ' above. Nothing in this method hides it again, so it keeps whatever
                    ' visibility it already had for other areas.
                    btnShare.Visible = True
                End If

            ' Open shows the area selection panel and the file information panel, hides the tree,
            ' splitter and footer, and sets a 640-pixel-wide, centred, normal window.
            Case DialogTypes.Open  'Select an area, select a file and open it.
                'Select files from the GRID
                txtFileName.Focus()
                btnOK.Text = "Open"

                'Set the selection panels.
                DirTree.Visible = False
                SplitterControl1.Visible = False
                pnlAreaSelection.Visible = True


                'Show the file information panel.
                pnlFileInfo.Visible = True

                'Make sure the header and footer panels are visible.
                pnlHeader.Visible = True
                pnlFooter.Visible = False

                'Size the form.
                Me.Width = 640
                Me.WindowState = FormWindowState.Normal
                Me.StartPosition = FormStartPosition.CenterScreen

                'Remap the current area for the open operation so we don't get "empty" file grids.
                If m_CurrentArea = ServerAreas.PerformanceBookReports Then
                    ' The remap writes to the shared field, not a local copy. The button styling
                    ' below and the New Folder, Delete and Folder Up checks at the end of the
                    ' method therefore all treat this area as PerformanceBooks.
                    m_CurrentArea = ServerAreas.PerformanceBooks
                End If

                'Remap the current area for the open operation so we don't get "empty" file grids.
                If m_CurrentArea = ServerAreas.Files Then
                    ' Files is also remapped to PerformanceBooks. Together with the remap above,
                    ' this means the PerformanceBookReports and Files cases in the Select below
                    ' are not reached in Open mode.
                    m_CurrentArea = ServerAreas.PerformanceBooks
                End If

                ' These four area buttons are hidden in Open mode, so as far as this method sets
                ' visibility, only the Worlds, Queries and PerformanceBooks buttons remain as area
                ' choices. Their styles are still set below even while hidden.
                btnPerformanceBookReports.Visible = False
                btnUploadedFiles.Visible = False
                btnOlapReports.Visible = False
                btnMSOfficeQueries.Visible = False

                ' Highlighting rule: the current area's button gets the raised Office2003 style
                ' and every other area button is set to UltraFlat. For example, Queries raises
                ' btnQueries and flattens the other six.
                Select Case m_CurrentArea
                    Case ServerAreas.World
                        btnWorlds.ButtonStyle = BorderStyles.Office2003
                        btnQueries.ButtonStyle = BorderStyles.UltraFlat
                        btnPerformanceBooks.ButtonStyle = BorderStyles.UltraFlat
                        btnPerformanceBookReports.ButtonStyle = BorderStyles.UltraFlat
                        btnUploadedFiles.ButtonStyle = BorderStyles.UltraFlat
                        btnOlapReports.ButtonStyle = BorderStyles.UltraFlat
                        btnMSOfficeQueries.ButtonStyle = BorderStyles.UltraFlat
                    Case ServerAreas.Queries
                        btnWorlds.ButtonStyle = BorderStyles.UltraFlat
                        btnQueries.ButtonStyle = BorderStyles.Office2003
                        btnPerformanceBooks.ButtonStyle = BorderStyles.UltraFlat
                        btnPerformanceBookReports.ButtonStyle = BorderStyles.UltraFlat
                        btnUploadedFiles.ButtonStyle = BorderStyles.UltraFlat
                        btnOlapReports.ButtonStyle = BorderStyles.UltraFlat
                        btnMSOfficeQueries.ButtonStyle = BorderStyles.UltraFlat
                    Case ServerAreas.OlapReports
                        btnOlapReports.ButtonStyle = BorderStyles.Office2003
                        btnWorlds.ButtonStyle = BorderStyles.UltraFlat
                        btnQueries.ButtonStyle = BorderStyles.UltraFlat
                        btnPerformanceBooks.ButtonStyle = BorderStyles.UltraFlat
                        btnPerformanceBookReports.ButtonStyle = BorderStyles.UltraFlat
                        btnUploadedFiles.ButtonStyle = BorderStyles.UltraFlat
                        btnMSOfficeQueries.ButtonStyle = BorderStyles.UltraFlat
                    Case ServerAreas.PerformanceBooks
                        btnWorlds.ButtonStyle = BorderStyles.UltraFlat
                        btnQueries.ButtonStyle = BorderStyles.UltraFlat
                        btnPerformanceBookReports.ButtonStyle = BorderStyles.UltraFlat
                        btnPerformanceBooks.ButtonStyle = BorderStyles.Office2003
                        btnUploadedFiles.ButtonStyle = BorderStyles.UltraFlat
                        btnOlapReports.ButtonStyle = BorderStyles.UltraFlat
                        btnMSOfficeQueries.ButtonStyle = BorderStyles.UltraFlat
                    ' This case raises btnPerformanceBooks rather than btnPerformanceBookReports.
                    ' In this branch the area was already remapped above, so the case is not
                    ' reached.
                    Case ServerAreas.PerformanceBookReports
                        btnWorlds.ButtonStyle = BorderStyles.UltraFlat
                        btnQueries.ButtonStyle = BorderStyles.UltraFlat
                        btnPerformanceBookReports.ButtonStyle = BorderStyles.UltraFlat
                        btnPerformanceBooks.ButtonStyle = BorderStyles.Office2003
                        btnUploadedFiles.ButtonStyle = BorderStyles.UltraFlat
                        btnOlapReports.ButtonStyle = BorderStyles.UltraFlat
                        btnMSOfficeQueries.ButtonStyle = BorderStyles.UltraFlat
                    Case ServerAreas.Files
                        btnWorlds.ButtonStyle = BorderStyles.UltraFlat
                        btnQueries.ButtonStyle = BorderStyles.UltraFlat
                        btnPerformanceBookReports.ButtonStyle = BorderStyles.UltraFlat
                        btnPerformanceBooks.ButtonStyle = BorderStyles.UltraFlat
                        btnUploadedFiles.ButtonStyle = BorderStyles.Office2003
                        btnOlapReports.ButtonStyle = BorderStyles.UltraFlat
                        btnMSOfficeQueries.ButtonStyle = BorderStyles.UltraFlat
                    Case ServerAreas.MSOfficeQueries
                        btnWorlds.ButtonStyle = BorderStyles.UltraFlat
                        btnQueries.ButtonStyle = BorderStyles.UltraFlat
                        btnPerformanceBookReports.ButtonStyle = BorderStyles.UltraFlat
                        btnPerformanceBooks.ButtonStyle = BorderStyles.UltraFlat
                        btnUploadedFiles.ButtonStyle = BorderStyles.UltraFlat
                        btnOlapReports.ButtonStyle = BorderStyles.UltraFlat
                        btnMSOfficeQueries.ButtonStyle = BorderStyles.Office2003
                    ' Visual Basic Select Case does not fall through, so Reports matches this
                    ' empty case and leaves every button style as it was. It does not share the
                    ' Application case below.
                    Case ServerAreas.Reports
                    ' Application flattens all seven area buttons, so no area appears selected.
                    Case ServerAreas.Application
                        btnWorlds.ButtonStyle = BorderStyles.UltraFlat
                        btnQueries.ButtonStyle = BorderStyles.UltraFlat
                        btnPerformanceBookReports.ButtonStyle = BorderStyles.UltraFlat
                        btnPerformanceBooks.ButtonStyle = BorderStyles.UltraFlat
                        btnUploadedFiles.ButtonStyle = BorderStyles.UltraFlat
                        btnOlapReports.ButtonStyle = BorderStyles.UltraFlat
                        btnMSOfficeQueries.ButtonStyle = BorderStyles.UltraFlat
                End Select

            ' OpenSelectedAreaOnly locks the dialog to the current area. The area panel is hidden
            ' and each Case hides the other area buttons while raising the current one. Only the
            ' Files and MSOfficeQueries cases set their own button's Visible to True; the other
            ' cases rely on that button's existing visibility.
            Case DialogTypes.OpenSelectedAreaOnly  'Select an area, select a file and open it.
                'Select files from the GRID
                txtFileName.Focus()
                btnOK.Text = "Open"

                'Set the selection panels.
                DirTree.Visible = False
                SplitterControl1.Visible = False
                pnlAreaSelection.Visible = False

                'Show the file information panel.
                pnlFileInfo.Visible = True

                'Make sure the header and footer panels are visible.
                pnlHeader.Visible = True
                pnlFooter.Visible = False

                'Size the form.
                Me.Width = 640
                Me.WindowState = FormWindowState.Normal
                Me.StartPosition = FormStartPosition.CenterScreen

                Select Case m_CurrentArea
                    Case ServerAreas.World
                        btnWorlds.ButtonStyle = BorderStyles.Office2003
                        btnQueries.Visible = False
                        btnPerformanceBookReports.Visible = False
                        btnPerformanceBooks.Visible = False
                        btnUploadedFiles.Visible = False
                        btnOlapReports.Visible = False
                        btnMSOfficeQueries.Visible = False
                    Case ServerAreas.Queries
                        btnWorlds.Visible = False
                        btnPerformanceBooks.Visible = False
                        btnPerformanceBookReports.Visible = False
                        btnQueries.ButtonStyle = BorderStyles.Office2003
                        btnUploadedFiles.Visible = False
                        btnOlapReports.Visible = False
                        btnMSOfficeQueries.Visible = False
                    Case ServerAreas.OlapReports
                        btnOlapReports.ButtonStyle = BorderStyles.Office2003
                        btnWorlds.Visible = False
                        btnQueries.Visible = False
                        btnPerformanceBookReports.Visible = False
                        btnPerformanceBooks.Visible = False
                        btnUploadedFiles.Visible = False
                        btnMSOfficeQueries.Visible = False
                        ' OlapReports is one of the areas where the shared tab and the tab headers
                        ' reappear. The header is needed to switch between the tabs.
                        SharedTab.PageVisible = True
                        Tabs.ShowTabHeader = DefaultBoolean.True
                    Case ServerAreas.PerformanceBooks
                        btnWorlds.Visible = False
                        btnQueries.Visible = False
                        btnPerformanceBookReports.Visible = False
                        btnPerformanceBooks.ButtonStyle = BorderStyles.Office2003
                        btnUploadedFiles.Visible = False
                        btnOlapReports.Visible = False
                        btnMSOfficeQueries.Visible = False
                    Case ServerAreas.PerformanceBookReports
                        btnWorlds.Visible = False
                        btnQueries.Visible = False
                        btnPerformanceBooks.Visible = False
                        btnPerformanceBookReports.ButtonStyle = BorderStyles.Office2003
                        btnUploadedFiles.Visible = False
                        btnOlapReports.Visible = False
                        btnMSOfficeQueries.Visible = False
                    Case ServerAreas.Files
                        btnWorlds.Visible = False
                        btnQueries.Visible = False
                        btnPerformanceBooks.Visible = False
                        btnPerformanceBookReports.Visible = False
                        btnUploadedFiles.Visible = True
                        btnUploadedFiles.ButtonStyle = BorderStyles.Office2003
                        btnOlapReports.Visible = False
                        btnMSOfficeQueries.Visible = False
                    Case ServerAreas.MSOfficeQueries
                        btnWorlds.Visible = False
                        btnQueries.Visible = False
                        btnPerformanceBooks.Visible = False
                        btnPerformanceBookReports.Visible = False
                        btnUploadedFiles.Visible = False
                        btnOlapReports.Visible = False
                        btnMSOfficeQueries.Visible = True
                        btnMSOfficeQueries.ButtonStyle = BorderStyles.Office2003
                        SharedTab.PageVisible = True
                        Tabs.ShowTabHeader = DefaultBoolean.True
                    ' Empty case: Reports changes no buttons here, and because there is no
                    ' fall-through it does not run the Application code either.
                    Case ServerAreas.Reports
                    Case ServerAreas.Application
                        btnWorlds.Visible = False
                        btnQueries.Visible = False
                        btnPerformanceBooks.Visible = False
                        btnPerformanceBookReports.Visible = False
                        btnUploadedFiles.Visible = False
                        btnOlapReports.Visible = False
                        btnMSOfficeQueries.Visible = False
                        ' Application shows the shared tab only when m_ApplicationAllowSharing is
                        ' True. Otherwise the hidden baseline set at the top of the method stays
                        ' in force.
                        If m_ApplicationAllowSharing = True Then
                            SharedTab.PageVisible = True
                            Tabs.ShowTabHeader = DefaultBoolean.True
                        End If
                End Select


            ' SaveSelectedAreaOnly uses the same layout and per-area button hiding as
            ' OpenSelectedAreaOnly, but with a Save caption. No case here shows the shared tab, so
            ' tab headers stay hidden for every area.
            Case DialogTypes.SaveSelectedAreaOnly  'Save ONLY selected area in database.
                'Select files from the GRID
                txtFileName.Focus()
                btnOK.Text = "Save"

                'Set the selection panels.
                DirTree.Visible = False
                SplitterControl1.Visible = False
                pnlAreaSelection.Visible = False

                'Show the file information panel.
                pnlFileInfo.Visible = True

                'Make sure the header and footer panels are visible.
                pnlHeader.Visible = True
                pnlFooter.Visible = False

                'Size the form.
                Me.Width = 640
                Me.WindowState = FormWindowState.Normal
                Me.StartPosition = FormStartPosition.CenterScreen

                ' Same pattern as the open-only branch: hide the other area buttons and raise the
                ' current one, with Files and MSOfficeQueries also forcing their own button
                ' visible.
                Select Case m_CurrentArea
                    Case ServerAreas.World
                        btnWorlds.ButtonStyle = BorderStyles.Office2003
                        btnQueries.Visible = False
                        btnPerformanceBookReports.Visible = False
                        btnPerformanceBooks.Visible = False
                        btnUploadedFiles.Visible = False
                        btnOlapReports.Visible = False
                        btnMSOfficeQueries.Visible = False
                    Case ServerAreas.Queries
                        btnWorlds.Visible = False
                        btnPerformanceBooks.Visible = False
                        btnPerformanceBookReports.Visible = False
                        btnQueries.ButtonStyle = BorderStyles.Office2003
                        btnUploadedFiles.Visible = False
                        btnOlapReports.Visible = False
                        btnMSOfficeQueries.Visible = False
                    Case ServerAreas.OlapReports
                        btnWorlds.Visible = False
                        btnQueries.Visible = False
                        btnPerformanceBookReports.Visible = False
                        btnPerformanceBooks.Visible = False
                        btnUploadedFiles.Visible = False
                        btnOlapReports.ButtonStyle = BorderStyles.Office2003
                        btnMSOfficeQueries.Visible = False
                    Case ServerAreas.PerformanceBooks
                        btnWorlds.Visible = False
                        btnQueries.Visible = False
                        btnPerformanceBookReports.Visible = False
                        btnPerformanceBooks.ButtonStyle = BorderStyles.Office2003
                        btnUploadedFiles.Visible = False
                        btnOlapReports.Visible = False
                        btnMSOfficeQueries.Visible = False
                    Case ServerAreas.PerformanceBookReports
                        btnWorlds.Visible = False
                        btnQueries.Visible = False
                        btnPerformanceBooks.Visible = False
                        btnPerformanceBookReports.ButtonStyle = BorderStyles.Office2003
                        btnUploadedFiles.Visible = False
                        btnOlapReports.Visible = False
                        btnMSOfficeQueries.Visible = False
                    Case ServerAreas.Files
                        btnWorlds.Visible = False
                        btnQueries.Visible = False
                        btnPerformanceBooks.Visible = False
                        btnPerformanceBookReports.Visible = False
                        btnUploadedFiles.Visible = True
                        btnUploadedFiles.ButtonStyle = BorderStyles.Office2003
                        btnOlapReports.Visible = False
                        btnMSOfficeQueries.Visible = False
                    Case ServerAreas.MSOfficeQueries
                        btnWorlds.Visible = False
                        btnQueries.Visible = False
                        btnPerformanceBooks.Visible = False
                        btnPerformanceBookReports.Visible = False
                        btnUploadedFiles.Visible = False
                        btnOlapReports.Visible = False
                        btnMSOfficeQueries.Visible = True
                        btnMSOfficeQueries.ButtonStyle = BorderStyles.Office2003
                    ' Reports matches this empty case and leaves the area buttons as they were.
                    Case ServerAreas.Reports
                    Case ServerAreas.Application
                        btnWorlds.Visible = False
                        btnQueries.Visible = False
                        btnPerformanceBooks.Visible = False
                        btnPerformanceBookReports.Visible = False
                        btnUploadedFiles.Visible = False
                        btnOlapReports.Visible = False
                        btnMSOfficeQueries.Visible = False
                End Select


            ' Save and SaveDialog share one branch that only sets layout, caption and size. Button
            ' visibility per area is not touched, and the area selection panel is hidden.
            Case DialogTypes.Save, DialogTypes.SaveDialog  'Save items in database.
                'Select files from the GRID
                txtFileName.Focus()
                btnOK.Text = "Save"

                'Set the selection panels.
                DirTree.Visible = False
                SplitterControl1.Visible = False
                pnlAreaSelection.Visible = False

                'Show the file information panel.
                pnlFileInfo.Visible = True

                'Make sure the header and footer panels are visible.
                pnlHeader.Visible = True
                pnlFooter.Visible = False

                'Size the form.
                Me.Width = 640
                Me.WindowState = FormWindowState.Normal
                Me.StartPosition = FormStartPosition.CenterScreen

            ' SaveAs sets the same layout, caption and size as the Save branch above.
            Case DialogTypes.SaveAs  'Save items in database.
                'Select files from the GRID
                txtFileName.Focus()
                btnOK.Text = "Save"

                'Set the selection panels.
                DirTree.Visible = False
                SplitterControl1.Visible = False
                pnlAreaSelection.Visible = False

                'Show the file information panel.
                pnlFileInfo.Visible = True

                'Make sure the header and footer panels are visible.
                pnlHeader.Visible = True
                pnlFooter.Visible = False

                'Size the form.
                Me.Width = 640
                Me.WindowState = FormWindowState.Normal
                Me.StartPosition = FormStartPosition.CenterScreen

        End Select


        ' Runs after every branch on the final m_CurrentArea, including the value remapped in Open
        ' mode. This method never sets these three buttons back to visible, so a later call with a
        ' different area does not restore them.
        If m_CurrentArea = ServerAreas.PerformanceBooks Then
            btnNewFolder.Visible = False
            btnDelete.Visible = False
            btnFolderUp.Visible = False
        End If

        ' For PerformanceBookReports only Delete is hidden. In Open mode this is not reached,
        ' because the area was already remapped to PerformanceBooks.
        If m_CurrentArea = ServerAreas.PerformanceBookReports Then
            btnDelete.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' On a grid click, the focused row's directory node decides the result. A file node copies its
    ''' file name into txtFileName, a directory node clears it, and any node updates lblCurrentPath
    ''' with its relative path. A node of another type changes only the path label. Exceptions are
    ''' shown in a message box tagged "[Click: Select]" and are not rethrown.
    ''' </summary>
    Private Sub GridView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridView1.Click
        Dim drow As DataRow
        Dim sName As String = ""

        Dim ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        ' Clicks are ignored while m_InInitForm is True, so grid events raised during form
        ' initialisation do not overwrite the name box or path label.
        If m_InInitForm = True Then
            Exit Sub
        End If

        Try
            ' When the focused handle has no underlying data row, drow is Nothing and the handler
            ' leaves both controls unchanged.
            drow = Me.GridView1.GetDataRow(Me.GridView1.FocusedRowHandle)

            If Not (drow Is Nothing) Then

                Dim BSDirNode As BlueSkyDirectoryNode = Nothing

                sName = ""

                ' The column is expected to hold a BlueSkyDirectoryNode object. A DBNull value
                ' leaves BSDirNode as Nothing, and a value of another type makes CType throw,
                ' which the Catch below reports.
                If Not IsDBNull(drow("BSDirNode")) Then
                    BSDirNode = CType(drow("BSDirNode"), BlueSkyDirectoryNode)
                End If

                If Not IsDBNull(drow("Name")) Then
                    sName = CType(drow("Name"), String)
                End If


                If Not (BSDirNode Is Nothing) Then

                    ' Only File and Directory nodes change the name box, so any other node type
                    ' keeps the previously typed or selected name.
                    If BSDirNode.Type = BlueSkyDirectoryNode.NodeTypes.File Then
                        Me.txtFileName.Text = BSDirNode.FileName
                    End If

                    If BSDirNode.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                        Me.txtFileName.Text = ""
                    End If
                    ' The path label is updated for every non-null node, whether file or
                    ' directory.
                    Me.lblCurrentPath.Text = BSDirNode.RelativePath
                End If

            End If

        Catch ex As Exception
            ' The exception message is shown with OK only and the Exclamation style, and the
            ' handler then returns normally.
            Globals.bsMessageBox(ex.Message & "[Click: Select]", bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

End Class
