' Shows and edits the comment thread for one key, reading and writing it through the
' CellAttributes object passed in. The constructor stores the attributes, sequence generator and
' key, and sizes the form from the primary screen. Load styles the grid and binds m_DataTable to
' the comments for that key. Adding a comment draws an ordinal from m_Seq, writes the record, then
' RefreshGrid refills the same m_DataTable in place. Delete removes a row only when its poster
' matches m_CellAttr.UserName, and closing adds or removes the key in the comments lookup
' depending on whether rows remain.
Imports DevExpress.XtraGrid.Views.Grid
Imports NorteVo.Utils
Imports NorteVo
Imports BrasaZa
Imports DevExpress.XtraEditors
Imports System.Drawing
Public Class CommentsForum
    Private m_CellAttr As CellAttributes
    ''' <summary>
    ''' Supplies the ordinal for each new comment; one value is drawn per add attempt.
    ''' </summary>
    Private m_Seq As BrasaZa.SequenceGeneratorDB
    Private m_Key As String
    ''' <summary>
    ''' Bound to grd at load and refilled in place by RefreshGridData, so the binding and columns
    ''' survive refreshes; FormClosing reads its row count.
    ''' </summary>
    Private m_DataTable As DataTable
    Private m_SkinDarkColor As Color
    Public Sub New(ByRef CellAttr As CellAttributes, ByRef Seq As BrasaZa.SequenceGeneratorDB, ByVal Key As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_CellAttr = CellAttr
        m_Key = Key
        m_Seq = Seq

        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.ShowInTaskbar = False

        'Set initial size dynamically
        Dim ScreenX As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim ScreenY As Integer = Screen.PrimaryScreen.Bounds.Height

        'set width and height
        Me.Width = ScreenX * 0.7
        Me.Height = ScreenY * 0.8

        'Center form with respect to screen size
        Me.Left = (ScreenX - Me.Width) / 2
        Me.Top = (ScreenY - Me.Height) / 4

    End Sub
    Private Sub CommentsForum_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The skin's dark control colour is used for the selected, focused and hidden-selection
        ' states alike, so the current row looks the same whether or not the grid has focus.
        m_SkinDarkColor = DevExpress.Skins.CommonSkins.GetSkin(Me.LookAndFeel).TranslateColor(System.Drawing.SystemColors.ControlDark)
        GridView1.Appearance.SelectedRow.BackColor = m_SkinDarkColor
        GridView1.Appearance.SelectedRow.ForeColor = Color.Black
        GridView1.Appearance.FocusedCell.BackColor = m_SkinDarkColor
        GridView1.Appearance.FocusedCell.ForeColor = Color.Black

        GridView1.Appearance.FocusedRow.BackColor = m_SkinDarkColor
        GridView1.Appearance.FocusedRow.ForeColor = Color.Black
        GridView1.Appearance.HideSelectionRow.BackColor = m_SkinDarkColor
        GridView1.Appearance.HideSelectionRow.ForeColor = Color.Black

        ' Without attributes nothing is bound and m_DataTable stays Nothing, which also makes
        ' FormClosing skip the lookup update.
        If Not m_CellAttr Is Nothing Then
            m_DataTable = m_CellAttr.GetCommentsData(m_Key, False)
            grd.DataSource = m_DataTable
            GridView1.OptionsView.RowAutoHeight = True
        End If
    End Sub

    Private Sub CommentsForum_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Keeps the lookup in step with the thread: a key with at least one comment is added, and
        ' a key whose table is empty is removed.
        If Not m_DataTable Is Nothing Then
            If m_DataTable.Rows.Count > 0 Then
                m_CellAttr.AddKeyToCommentsLookup(m_Key)
            Else
                m_CellAttr.RemoveKeyFromCommentsLookup(m_Key)
            End If
        End If

    End Sub
    Private Sub btnAddComment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddComment.Click
        Dim NextOrdinal As Integer = 0
        Try
            ' Whitespace-only text is rejected before a sequence value is drawn, so no ordinal is
            ' spent on an empty comment.
            If txtComment.Text.Trim = "" Then
                NorteVo.Globals.bsMessageBox("Please enter some text in the comments box", , 2, "Validation")
                Exit Sub
            End If
            ' The ordinal is taken before the insert, so if the insert throws the value is already
            ' used and the error is shown.
            NextOrdinal = m_Seq.NextVal(1)
            m_CellAttr.AddNewCommentsRecordInDatabase(m_Key, NextOrdinal, txtComment.Text, Now())
            ' Cleared only after a successful write, so text from a failed insert stays in the box
            ' for another try.
            txtComment.Text = ""
            RefreshGrid()
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        End Try
    End Sub
    Private Sub RefreshGrid()
        Dim nRow As Integer
        Try
            ' EndUpdate sits in Finally so the grid is unlocked even if the reload throws; nRow
            ' then stays 0 and focus is left alone.
            grd.BeginUpdate()
            GridView1.OptionsView.RowAutoHeight = True
            nRow = RefreshGridData()
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
            grd.RefreshDataSource()
            grd.EndUpdate()
            ' After loading 5 rows this focuses handle 4, the last row while the view is unsorted.
            If nRow > 0 Then GridView1.FocusedRowHandle = nRow - 1
        End Try

    End Sub
    Private Function RefreshGridData() As Integer
        Dim CommentsData As DataTable = Nothing
        Dim Row As DataRow = Nothing
        Dim dr As DataRow = Nothing

        Dim KeyId As String = ""
        Dim Ordinal As Integer = 0
        Dim UserName As String = ""
        Dim MComment As String = ""
        Dim DateStamp As Date
        Dim nRows As Integer = 0

        ' Reads the thread again from the source rather than trusting the bound table.
        CommentsData = m_CellAttr.GetCommentsData(m_Key, False)

        If Not CommentsData Is Nothing Then
            ' Rows are cleared rather than the table replaced, so grd stays bound; m_DataTable
            ' must already hold the KEYID, ORDINAL, USERNAME, MCOMMENT and DATESTAMP columns. A
            ' Nothing result leaves the old rows untouched.
            m_DataTable.Rows.Clear()
            For Each dr In CommentsData.Rows


                ' A null field leaves the local holding the previous row's value, but the
                ' assignments below write DBNull for that field, so stale values never reach the
                ' table.
                If Not IsDBNull(dr("KEYID")) Then KeyId = CStr(dr("KEYID"))
                If Not IsDBNull(dr("ORDINAL")) Then Ordinal = CInt(dr("ORDINAL"))
                If Not IsDBNull(dr("USERNAME")) Then UserName = CStr(dr("USERNAME"))
                If Not IsDBNull(dr("MCOMMENT")) Then MComment = CStr(dr("MCOMMENT"))
                If Not IsDBNull(dr("DATESTAMP")) Then DateStamp = CDate(dr("DATESTAMP"))

                Row = m_DataTable.NewRow
                Row.Item("KEYID") = If(IsDBNull(dr("KEYID")), DBNull.Value, CObj(KeyId))
                Row.Item("ORDINAL") = If(IsDBNull(dr("ORDINAL")), DBNull.Value, CObj(Ordinal))
                Row.Item("USERNAME") = If(IsDBNull(dr("USERNAME")), DBNull.Value, CObj(UserName))
                Row.Item("MCOMMENT") = If(IsDBNull(dr("MCOMMENT")), DBNull.Value, CObj(MComment))
                Row.Item("DATESTAMP") = If(IsDBNull(dr("DATESTAMP")), DBNull.Value, CObj(DateStamp))

                m_DataTable.Rows.Add(Row)

                nRows += 1
            Next

        End If

        ' Number of rows copied, 0 when the source returned Nothing; RefreshGrid uses it to pick
        ' the row to focus.
        Return nRows

    End Function
    Private Sub llRefresh_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llRefresh.LinkClicked
        Try
            RefreshGrid()
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        End Try
    End Sub
    Private Sub txtComment_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtComment.KeyUp
        Dim args As New EventArgs
        ' F4 in the comment box posts the comment just as the button does.
        If e.KeyCode = Keys.F4 Then
            btnAddComment_Click(sender, args)
        End If
    End Sub
    Private Sub txtComment_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtComment.EditValueChanged
        UpdateCharacterCount()
    End Sub
    Private Sub UpdateCharacterCount()
        Dim nLength As Integer
        Try
            nLength = txtComment.Text.Length
            ' Typing "hello" shows "5 of 2000".
            lblTextCounter.Text = nLength.ToString + " of 2000"
            Application.DoEvents()
        Catch ex As Exception
            lblTextCounter.Text = ""
        End Try
    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    Private Sub flatFactor_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles flatFactor.EditValueChanged
        Dim PitchAngle As Double
        ' Whole degrees to radians: 90 gives 90/360*2*pi, about 1.5708; Fix first drops any
        ' fraction, so 45.7 is treated as 45.
        PitchAngle = (CInt(Fix(flatFactor.EditValue)) / 360.0F) * 2 * Math.PI
        LayoutView1.OptionsCarouselMode.PitchAngle = PitchAngle
        lblPitchAngle.Text = "Pitch Angle: " + LayoutView1.OptionsCarouselMode.PitchAngle.ToString()
    End Sub

    Private Sub rollAngle_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rollAngle.EditValueChanged
        Dim dRollAngle As Double
        dRollAngle = (CInt(Fix(rollAngle.EditValue)) / 360.0F) * 2 * Math.PI
        LayoutView1.OptionsCarouselMode.RollAngle = dRollAngle
        lblRollAngle.Text = "Roll Angle: " + LayoutView1.OptionsCarouselMode.RollAngle.ToString()
    End Sub

    Private Sub endSizeScale_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles endSizeScale.EditValueChanged
        ' The editor holds a percentage, so 40 becomes a scale of 0.4; the alpha and fading
        ' editors below use the same conversion.
        LayoutView1.OptionsCarouselMode.BottomCardScale = CInt(Fix(endSizeScale.EditValue)) / 100.0F
        lblBottomCardScale.Text = "Bottom Card Scale: " + LayoutView1.OptionsCarouselMode.BottomCardScale.ToString()
    End Sub
    Private Sub endAlpha_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles endAlpha.EditValueChanged
        LayoutView1.OptionsCarouselMode.BottomCardAlphaLevel = CInt(Fix(endAlpha.EditValue)) / 100.0F
        lblBottomCardAlphaLevel.Text = "BC Alpha Level: " + LayoutView1.OptionsCarouselMode.BottomCardAlphaLevel.ToString()
    End Sub
    Private Sub bottomCardFading_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bottomCardFading.EditValueChanged
        LayoutView1.OptionsCarouselMode.BottomCardFading = CInt(Fix(bottomCardFading.EditValue)) / 100.0F
        lblBottomCardFading.Text = "Bottom Card Fading: " + LayoutView1.OptionsCarouselMode.BottomCardFading.ToString()
    End Sub
    Private Sub cardsCount_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cardsCount.EditValueChanged
        LayoutView1.OptionsCarouselMode.CardCount = CInt(Fix(cardsCount.EditValue))
        lblCardCount.Text = "Card Count: " + LayoutView1.OptionsCarouselMode.CardCount.ToString()
    End Sub
    Private Sub cboViewType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboViewType.SelectedIndexChanged
        ' "Cards" loads preset carousel values and switches to LayoutView1; these presets bypass
        ' the editors, so their labels are not updated. Any other choice returns to GridView1.
        If cboViewType.EditValue = "Cards" Then
            LayoutView1.OptionsCarouselMode.PitchAngle = 2.094395F
            LayoutView1.OptionsCarouselMode.RollAngle = 3.246312F
            LayoutView1.OptionsCarouselMode.BottomCardScale = 0.4F
            LayoutView1.OptionsCarouselMode.BottomCardAlphaLevel = 0.51F
            LayoutView1.OptionsCarouselMode.BottomCardFading = 0.0F
            LayoutView1.OptionsCarouselMode.CardCount = 10
            grd.MainView = LayoutView1
        Else
            grd.MainView = GridView1
        End If
    End Sub
    Private Sub grd_ProcessGridKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grd.ProcessGridKey
        Dim Row As DataRow
        Dim KeyID As String
        Dim Ordinal As Integer
        Dim RowHandle As Integer
        Dim UserName As String = ""
        KeyID = ""
        Ordinal = 0

        ' Acts only in the grid view and only when no cell editor is open, so Delete inside an
        ' editor still edits text.
        If (e.KeyCode = Keys.Delete) And (grd.MainView Is GridView1) AndAlso GridView1.ActiveEditor Is Nothing Then
            ' Nothing happens unless the user answers OK.
            If NorteVo.Globals.bsMessageBox("Delete the selected rows?", 2, 1, "Delete?") = NorteVo.bsMsgBox.ReturnValues.IDOK Then
                RowHandle = GridView1.FocusedRowHandle
                Row = GridView1.GetDataRow(RowHandle)
                If Not Row Is Nothing Then
                    If Not IsDBNull(Row.Item("USERNAME")) Then
                        UserName = CStr(Row.Item("USERNAME"))
                        If Not UserName Is Nothing Then
                            If Not m_CellAttr Is Nothing Then
                                If Not m_CellAttr.UserName Is Nothing Then
                                    ' Comparison ignores case and surrounding spaces, so " jdoe"
                                    ' matches "JDOE"; a missing user name on either side skips
                                    ' deletion silently.
                                    If UserName.Trim.ToUpper = m_CellAttr.UserName.Trim.ToUpper Then
                                        ' A null KEYID or ORDINAL falls back to "" or 0 before the
                                        ' delete call.
                                        If Not IsDBNull(Row.Item("KEYID")) Then
                                            KeyID = CStr(Row.Item("KEYID"))
                                        End If
                                        If Not IsDBNull(Row.Item("ORDINAL")) Then
                                            Ordinal = CInt(Row.Item("ORDINAL"))
                                        End If
                                        ' The database delete runs before the view is touched, so
                                        ' if it throws the row stays in the grid.
                                        m_CellAttr.DeleteRecordFromComments(KeyID, Ordinal)
                                        GridView1.DeleteSelectedRows()
                                    Else
                                        NorteVo.Globals.bsMessageBox("You cannot delete a comment that you did not post", , 2, "Validation")
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
End Class
