''' <summary>
''' Dialog that files one report into the user's favorites under a chosen group, with a comment. The
''' constructor stores the report's server, user, name, path, type, group, ordinal and comment. Load
''' fills the group list from MyFavoriteReportsFile, and OK writes the entry back through
''' AddUpdateFavorite. Each handler opens its own MyFavoriteReportsFile and calls Cleanup in
''' Finally, so no file object outlives a single event.
''' </summary>
Public Class FavoriteReportsForm
    Dim m_ServerName As String
    Dim m_UserName As String
    Dim m_ReportName As String
    Dim m_ReportPath As String
    Dim m_ReportType As String
    Dim m_Group As String
    Dim m_Ordinal As String
    Dim m_Comment As String

    Sub New(ByVal Servername As String, ByVal UserName As String, ByVal ReportName As String, ByVal ReportPath As String, ByVal ReportType As String, ByVal Group As String, ByVal Ordinal As Integer, ByVal Comment As String)
        InitializeComponent()
        m_ServerName = Servername
        m_UserName = UserName
        m_ReportName = ReportName
        m_ReportPath = ReportPath
        m_ReportType = ReportType
        m_Group = Group
        ' The Integer ordinal is kept as text, so 3 becomes "3", and it is passed back unchanged
        ' when saving.
        m_Ordinal = Ordinal
        m_Comment = Comment
    End Sub

    Private Sub FavoriteReportsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim favfile As MyFavoriteReportsFile = Nothing
        Dim g As String = ""
        Dim HasDefault As Boolean = False

        Try
            favfile = New MyFavoriteReportsFile(m_ServerName, m_UserName)
            Dim list As ArrayList = favfile.Favorites.GetGroupNames()
            ' Nothing or blank group names are skipped; a case-insensitive check for "DEFAULT"
            ' decides whether "Default" must be appended, so that it appears only once.
            For Each g In list
                If g Is Nothing Then
                    g = ""
                End If
                If g.Trim() <> "" Then
                    cboGroups.Properties.Items.Add(g)
                    If g.ToUpper = "DEFAULT" Then
                        HasDefault = True
                    End If
                End If
            Next
            If Not HasDefault Then
                cboGroups.Properties.Items.Add("Default")
            End If
            ' The incoming group is shown even if it is not one of the listed names.
            cboGroups.Text = m_Group
            txtComment.Text = m_Comment
            lblReportName.Text = m_ReportName
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            If Not favfile Is Nothing Then
                favfile.Cleanup()
                favfile = Nothing
            End If
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim favfile As MyFavoriteReportsFile = Nothing
        Dim group As String = "Default"

        Try
            ' An empty or whitespace-only group falls back to "Default", so every favorite is
            ' saved with a group.
            If cboGroups.Text.Trim <> "" Then
                group = cboGroups.Text.Trim
            End If
            favfile = New MyFavoriteReportsFile(m_ServerName, m_UserName)
            favfile.AddUpdateFavorite(group, m_ReportType, m_ReportName, m_ReportPath, txtComment.Text, m_Ordinal)
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            If Not favfile Is Nothing Then
                favfile.Cleanup()
                favfile = Nothing
            End If
        End Try

        ' The form closes after OK even when saving failed and the error was shown.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without opening or changing the favorites file.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
