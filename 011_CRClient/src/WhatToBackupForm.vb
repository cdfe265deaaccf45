' Shows a text report of the folders to back up on a server. The constructor only stores the
' domain array, server path and server name. Load then calls BuildBackupReport, which writes a
' header, the server path and one line per application domain into a StringBuilder. It assigns the
' result to txtWhatToBackup once at the end. OK just closes the form.
Imports System.IO

Partial Public Class WhatToBackupForm
    Private m_AppDomains() As CRAdmin.CRAdmin.CRApplicationDomain
    Private m_ServerPath, m_ServerName As String

	Public Sub New(ByVal AppDomainArray As CRAdmin.CRAdmin.CRApplicationDomain(), _
     ByVal ServerPath As String, ByVal ServerName As String)
		MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_AppDomains = AppDomainArray
        m_ServerPath = ServerPath
        m_ServerName = ServerName
    End Sub

    Private Sub WhatToBackupForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BuildBackupReport()
    End Sub

    ''' <summary>
    ''' If no domain array was passed, this returns before touching either control, so both keep
    ''' their designer text.
    ''' </summary>
    Private Sub BuildBackupReport()
        Dim AppDomain As CRAdmin.CRAdmin.CRApplicationDomain
        Dim crlf As String = vbCrLf
        Dim sb As System.Text.StringBuilder
        Dim tmp As String = System.IO.Path.GetTempPath()

        If m_AppDomains Is Nothing Then Exit Sub

        sb = New System.Text.StringBuilder()

        ' A Nothing server name is turned into "" so that the label and the "Connecting to" line
        ' show empty text.
        If m_ServerName Is Nothing Then m_ServerName = ""
        lblServerName.Text = m_ServerName

        sb.Append("Connecting to " & m_ServerName & "..." & crlf & crlf)

        sb.Append("********************************************************************" & crlf)
        sb.Append("** BlueSky Integration Studio Server:  Backup Report" & crlf)
        sb.Append("********************************************************************" & _
          crlf & crlf)
        sb.Append("Backup the following directories and all sub-directories below them" & crlf & crlf)
        sb.Append("SERVER PATH: " & crlf)
        sb.Append(m_ServerPath & crlf & crlf)
        sb.Append("APPLICATION DOMAINS: " & crlf & crlf)

        ' Each domain's line is wrapped in its own Try, so an entry that throws, such as a Nothing
        ' element, is skipped and the rest are still listed.
        For Each AppDomain In m_AppDomains
            Try
                ' The domain name is appended directly to m_FilePath with no separator added. For
                ' example, "C:\Domains\" and "Sales" give "Sales: C:\Domains\Sales", so m_FilePath
                ' must end with a separator.
                sb.Append(AppDomain.m_ApplicationDomainName & ": " & _
                  AppDomain.m_FilePath & AppDomain.m_ApplicationDomainName & crlf)
            Catch
            End Try
        Next

        txtWhatToBackup.Text = sb.ToString()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
