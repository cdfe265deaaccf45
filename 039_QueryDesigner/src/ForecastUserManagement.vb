' A form for choosing a user, seeing and toggling whether the current forecast is shared with
' them, and limiting which group-field values they may see. Load creates the data-slice helper,
' builds one grid column per group field, then fills the user list and loads the first user.
' Changing the selection first saves any pending edit for the previously selected user, using the
' Dirty flag and the m_PrevSelected fields, before it loads the new user's slices; closing saves
' the same way. m_UserHT maps upper-cased names to ids, and m_SharedUserHT holds the upper-cased
' names of shared users so the list can draw them differently.
Imports System
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports BrasaZa.DatabaseClasses
Imports System.Collections
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports Infragistics.Win.UltraWinGrid
Imports NorteVo

Public Class ForecastUserManagement
    Inherits DevExpress.XtraEditors.XtraForm

    Dim m_WebServiceURL As String
    Dim m_AppSeparator As String
    Dim m_ConnObject As ConnectionObject
    Dim NL As String = vbCrLf
    Dim m_UserName As String
    Dim m_UserId As Integer
    Dim m_DataSlices As ForecastDataSlicesFunctions
    ''' <summary>
    ''' Maps the upper-cased user name to its user id. For names that differ only in case, the first
    ''' id read wins.
    ''' </summary>
    Dim m_UserHT As Hashtable
    Dim m_Definition As ForecastDefinition
    ''' <summary>
    ''' While True, LoadUserData returns at once, so selection changes raised during list filling
    ''' load nothing.
    ''' </summary>
    Dim m_IsLoading As Boolean
    ''' <summary>
    ''' The user whose edits are held in memory. SaveOnDirty saves against these fields because the
    ''' list already shows the new user when SelectedIndexChanged fires.
    ''' </summary>
    Dim m_PrevSelectedUserId As Integer
    Dim m_PrevSelectedUserName As String
    Dim m_ForecastOwner As String
    Dim m_SkinDarkColor As System.Drawing.Color
    ''' <summary>
    ''' Only the presence of an upper-cased name matters; the stored values are not read.
    ''' </summary>
    Dim m_SharedUserHT As Hashtable
    ''' <summary>
    ''' Created on the first draw of a shared user and disposed in FormClosing.
    ''' </summary>
    Dim m_BoldFont As Font
    Public Sub New(ByVal ForecastDef As ForecastDefinition, ByVal WebServiceURL As String, ByVal AppSeparator As String, _
                                           ByVal ConnObject As ConnectionObject, ByVal UserName As String, ByVal UserId As Integer)


        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        m_IsLoading = False
        m_ConnObject = ConnObject
        m_UserName = UserName
        m_UserId = UserId
        m_AppSeparator = AppSeparator
        m_WebServiceURL = WebServiceURL
        m_Definition = ForecastDef


        ' For a definition file "Budget.xml" in any folder the header reads "User Management:
        ' Budget".
        lblHeader.Text = "User Management: " & System.IO.Path.GetFileNameWithoutExtension(m_Definition.CurrentFileName)

    End Sub
    Private Sub ForecastUserManagement_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The handler is attached before Connect, so status messages raised while connecting reach
        ' the label and progress bar.
        m_SkinDarkColor = DevExpress.Skins.CommonSkins.GetSkin(LookAndFeel).TranslateColor(SystemColors.ControlDark)
        m_DataSlices = New ForecastDataSlicesFunctions(m_WebServiceURL, m_AppSeparator, m_ConnObject, m_UserName, m_UserId)
        AddHandler m_DataSlices.UpdateStatus, AddressOf UpdateStatus
        m_DataSlices.Connect()
        UpdateStatus("", 0)
        ConfigureGrid()
        LoadUsers()

    End Sub
    Private Sub ForecastUserManagement_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The helper is absent if Load never ran. Pending edits are saved before Cleanup because
        ' SaveData goes through the helper.
        If Not m_DataSlices Is Nothing Then
            SaveOnDirty()
            m_DataSlices.Cleanup()
            m_DataSlices = Nothing
        End If
        If Not m_BoldFont Is Nothing Then
            m_BoldFont.Dispose()
            m_BoldFont = Nothing
        End If
    End Sub
    ''' <summary>
    ''' A blank or whitespace message hides the label, and a percentage of zero or less hides the
    ''' bar. DoEvents lets the form repaint during long synchronous calls, but it also lets other
    ''' queued events run.
    ''' </summary>
    Private Sub UpdateStatus(ByVal msg As String, ByVal perc As Integer)
        If msg Is Nothing Then msg = ""
        If msg.Trim = "" Then
            lblStatus.Visible = False
            lblStatus.Text = ""
        Else
            lblStatus.Visible = True
            lblStatus.Text = msg
        End If

        If perc > 0 Then
            pg.Visible = True
            pg.EditValue = perc
        Else
            pg.Visible = False
            pg.EditValue = 0
        End If

        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Marks the selected user as needing a save, then updates the in-memory shared set so the list
    ''' redraws that user at once.
    ''' </summary>
    Private Sub chkShare_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShare.CheckedChanged
        m_DataSlices.Dirty = True
        UpdateWhatUserCanSee()
        UpdateUserShareHT()

    End Sub
    ''' <summary>
    ''' Each group field gets a 150-pixel column in definition order. Auto width is off and
    ''' horizontal scrolling stays visible, so many fields scroll instead of being squeezed.
    ''' </summary>
    Private Sub ConfigureGrid()
        Dim FieldName As String = ""
        Dim i As Integer = 0
        Try

            If Not m_Definition Is Nothing Then
                GridView1.OptionsView.ColumnAutoWidth = False
                GridView1.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
                GridView1.ColumnPanelRowHeight = 32
                GridView1.Columns.Clear()
                For Each FieldName In m_Definition.GroupFields
                    Dim column As New DevExpress.XtraGrid.Columns.GridColumn
                    column.Caption = FieldName
                    column.FieldName = FieldName
                    column.VisibleIndex = i
                    column.Visible = True
                    column.Width = 150
                    GridView1.Columns.Add(column)
                    i += 1
                Next
                ' The header-click handler is attached only here, and only when a definition
                ' exists.
                AddHandler GridView1.MouseUp, AddressOf grd_MouseUp
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the user list and the name-to-id map, then loads the owner and the shared set before
    ''' the first LoadUserData. UpdateWhatUserCanSee needs the owner, and the list drawing needs the
    ''' shared set.
    ''' </summary>
    Private Sub LoadUsers()
        Dim dt As DataTable = Nothing
        Dim dr As DataRow = Nothing
        Dim UserName As String = ""
        Dim UserId As Integer = 0
        Dim ShareUser As Boolean = False
        Try
            m_IsLoading = True
            m_UserHT = New Hashtable
            lstUsers.Items.Clear()
            dt = m_DataSlices.GetBlueSkyUsers()
            If Not dt Is Nothing Then
                For Each dr In dt.Rows
                    ' The variables are not reset per row, so a row with a null id or name reuses
                    ' the value from the previous row.
                    If IsDBNull(dr("USER_ID")) = False Then UserId = dr("USER_ID")
                    If IsDBNull(dr("USER_NAME")) = False Then UserName = dr("USER_NAME")

                    lstUsers.Items.Add(UserName)
                    If m_UserHT(UserName.ToUpper) Is Nothing Then
                        m_UserHT.Add(UserName.ToUpper, UserId)
                    End If
                Next
                If lstUsers.Items.Count > 0 Then
                    ' This raises SelectedIndexChanged, but LoadUserData returns at once because
                    ' m_IsLoading is still True. The real load is the explicit call below.
                    lstUsers.SelectedIndex = 0
                End If


            End If
            m_ForecastOwner = m_DataSlices.GetForecastOwner(m_Definition.Id)
            m_SharedUserHT = m_DataSlices.GetAllSharedUsersHashTable(m_Definition.Id)
            m_IsLoading = False
            LoadUserData()

        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            ' Resets the flag even when loading fails, so later selection changes are not blocked.
            m_IsLoading = False
        End Try
    End Sub
    ''' <summary>
    ''' An empty list makes SelectedItem Nothing, so ToUpper throws and the error is shown in a
    ''' message box.
    ''' </summary>
    Private Sub LoadUserData()
        Dim SelectedUserName As String = ""
        Dim SelectedUserId As Integer = 0
        Try
            If m_IsLoading Then Exit Sub
            ' This must run before the checkbox is reset below, because SaveData reads
            ' chkShare.Checked, which still holds the previous user's value.
            SaveOnDirty()
            m_DataSlices.Dirty = False
            SelectedUserName = lstUsers.SelectedItem
            SelectedUserId = m_UserHT(SelectedUserName.ToUpper())
            ' The new user becomes the target of the next SaveOnDirty.
            m_PrevSelectedUserId = SelectedUserId
            m_PrevSelectedUserName = SelectedUserName

            lblUserName.Text = SelectedUserName


            ' The share state comes from the database query, not from m_SharedUserHT.
            If m_DataSlices.IsForecastSharedWithUserOrRole(m_Definition.Id, SelectedUserId) Then
                chkShare.Checked = True
            Else
                chkShare.Checked = False
            End If

            LoadGridData(True)
            UpdateWhatUserCanSee()
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")

        Finally
        End Try

    End Sub
    ''' <summary>
    ''' With True, the selected user's slices are reloaded from the database. With False, only the
    ''' in-memory slices are pivoted again, so unsaved edits made in GetValues are kept.
    ''' </summary>
    Private Sub LoadGridData(ByVal LoadFromDatabase As Boolean)
        Dim SelectedUserName As String = ""
        Dim SelectedUserId As Integer = 0
        Dim dt As DataTable

        Try
            SelectedUserName = lstUsers.SelectedItem
            SelectedUserId = m_UserHT(SelectedUserName.ToUpper())
            If LoadFromDatabase Then m_DataSlices.LoadData(m_Definition.Id, SelectedUserId)
            dt = m_DataSlices.GetPivotedDataView(m_Definition)
            grd.DataSource = dt
            grd.Refresh()
            UpdateWhatUserCanSee()
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try


    End Sub

    ''' <summary>
    ''' Shared users are drawn in dark blue bold. The single cached bold font is derived from the
    ''' font of the first shared item drawn.
    ''' </summary>
    Private Sub lstUsers_DrawItem(sender As Object, e As ListBoxDrawItemEventArgs) Handles lstUsers.DrawItem
        Dim UserName As String = ""
        UserName = e.Item
        If IsUserSharedViaHT(UserName) Then
            e.Appearance.ForeColor = Color.DarkBlue
            If m_BoldFont Is Nothing Then m_BoldFont = New Font(e.Appearance.Font, FontStyle.Bold)
            e.Appearance.Font = m_BoldFont
        End If

    End Sub
    Private Sub lstUsers_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstUsers.SelectedIndexChanged
        LoadUserData()
    End Sub
    ''' <summary>
    ''' Checks run in this order: owner, share unchecked, no slices, restricted. For example, a
    ''' non-owner who is shared and has zero slices shows "Everything". The owner match ignores
    ''' case.
    ''' </summary>
    Private Sub UpdateWhatUserCanSee()
        Dim SelectedUserName As String = ""

        SelectedUserName = lstUsers.SelectedItem
        If SelectedUserName.ToUpper = m_ForecastOwner.ToUpper Then
            lblUserCanSee.Text = "Everything {owner}"
        Else
            If chkShare.Checked = False Then
                lblUserCanSee.Text = "Nothing"
            Else
                If m_DataSlices.DataSlices.Count = 0 Then
                    lblUserCanSee.Text = "Everything"

                Else
                    lblUserCanSee.Text = "Only what is specified below"
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The name is added or removed in upper case, and the value 1 is only a marker. Errors are
    ''' swallowed, but Invalidate still forces a redraw so DrawItem picks up the new state.
    ''' </summary>
    Private Sub UpdateUserShareHT()
        Dim SelectedUserName As String = ""
        Try
            SelectedUserName = lstUsers.SelectedItem
            If m_SharedUserHT Is Nothing Then m_SharedUserHT = New Hashtable
            If chkShare.Checked Then
                If m_SharedUserHT(SelectedUserName.ToUpper) Is Nothing Then
                    m_SharedUserHT.Add(SelectedUserName.ToUpper, 1)
                End If


            Else
                If m_SharedUserHT(SelectedUserName.ToUpper) Is Nothing Then
                Else
                    m_SharedUserHT.Remove(SelectedUserName.ToUpper)
                End If
            End If
        Catch ex As Exception
        Finally
            lstUsers.Invalidate()
            Application.DoEvents()
        End Try
    End Sub

    Private Function IsUserSharedViaHT(ByVal SelectedUserName As String) As Boolean
        Dim IsShared As Boolean = False
        ' A Hashtable indexer returns Nothing for a missing key instead of throwing, so unknown
        ' names count as not shared.
        If Not m_SharedUserHT(SelectedUserName.ToUpper) Is Nothing Then
            IsShared = True

        End If
        Return IsShared

    End Function
    ''' <summary>
    ''' Saves for the previous user, whose edits are the ones held in the helper.
    ''' </summary>
    Private Sub SaveOnDirty()
        If m_DataSlices.Dirty Then
            SaveData(m_PrevSelectedUserName, m_PrevSelectedUserId)
        End If
    End Sub
    Private Sub SaveData(ByVal UserName As String, ByVal UserId As Integer)
        Try
            ' The share flag is written before the slices. The status area is cleared even when
            ' either call fails.
            m_DataSlices.SetShare(m_Definition.Id, UserId, chkShare.Checked)
            m_DataSlices.SaveData(m_Definition.Id, CStr(UserId))
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            UpdateStatus("", 0)

        End Try
    End Sub


    ''' <summary>
    ''' Only a left click on a column header opens the value picker, for that column's field. Clicks
    ''' on cells and other buttons are ignored.
    ''' </summary>
    Private Sub grd_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        Try
            Dim p As Point = e.Location
            Dim baseView As DevExpress.XtraGrid.Views.Base.BaseView = grd.GetViewAt(p)
            Dim hi As DevExpress.XtraGrid.Views.Base.ViewInfo.BaseHitInfo = baseView.CalcHitInfo(p)
            Dim gridHitInfo As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = TryCast(hi, DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo)
            If Not gridHitInfo Is Nothing Then
                If gridHitInfo.InColumnPanel Then
                    If e.Button = Windows.Forms.MouseButtons.Left Then
                        If Not gridHitInfo.Column Is Nothing Then
                            GetValues(gridHitInfo.Column.FieldName)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Loads the selectable values for the field and pre-checks the values already in the selected
    ''' user's slices for that field. On OK, the helper's SetValues is given the chosen values for
    ''' that field, the grid is pivoted again without a database reload, and the edit is marked
    ''' dirty so it is saved on the next switch or close. Cancelling changes nothing.
    ''' </summary>
    Private Sub GetValues(ByVal GroupField As String)
        Dim dt As DataTable
        Dim SelectedValues As New ArrayList()
        Dim DS As ForecastDataSlices
        Dim dscoll As ForecastDataSlicesCollection
        Dim Values As ArrayList
        Dim NewValues As New ArrayList()
        Dim SelectedUserName As String = ""
        Dim SelectedUserId As Integer = 0

        Try
            SelectedUserName = lstUsers.SelectedItem
            SelectedUserId = m_UserHT(SelectedUserName.ToUpper())

            Values = m_DataSlices.GetValues(m_Definition.Id, GroupField)

            dscoll = m_DataSlices.DataSlices.GetDataForGroup(GroupField)
            For Each DS In dscoll
                SelectedValues.Add(DS.SEL_VALUE)

            Next

            Using frm As New SelectFieldValuesCheckbox(m_ConnObject.ConnectionType)
            frm.InitSelectedValues = SelectedValues
            frm.DataArray = Values
            frm.ShowDialog()

            If frm.Status Then
                NewValues = frm.ReturnValues
                m_DataSlices.DataSlices.SetValues(m_Definition.Id, SelectedUserId, SelectedUserName, GroupField, NewValues)
                LoadGridData(False)
                m_DataSlices.Dirty = True
            End If
            End Using


        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
        End Try

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Close raises FormClosing, which saves any pending edit.
        Me.Close()
    End Sub

End Class
