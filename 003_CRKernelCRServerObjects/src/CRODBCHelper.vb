Imports System.IO

''' <summary>
''' The ODBC data source names the server offers (ADMIN_REQUESTDSNLIST), built the way 004's CROLEDBHelper builds its
''' provider list. Here they are unixODBC's: the system DSNs of odbc.ini in ODBCSYSINI's folder (/etc by default) and
''' the user's of ODBCINI (~/.odbc.ini by default), each section's Driver and Description.
''' </summary>
Public Class CRODBCHelper

    Private m_DSNDataTable As DataTable
    Private m_ErrorMessage As String = ""
    Private m_ErrorCode As Integer

    Public ReadOnly Property DSNDataTable() As DataTable
        Get
            Return m_DSNDataTable
        End Get
    End Property

    Public ReadOnly Property ErrorMessage() As String
        Get
            Return m_ErrorMessage
        End Get
    End Property

    Public ReadOnly Property ErrorCode() As Integer
        Get
            Return m_ErrorCode
        End Get
    End Property

    Public Function BuildDSNDataTable() As Boolean
        m_DSNDataTable = New DataTable("DSNList")
        m_DSNDataTable.Columns.Add("DSN")
        m_DSNDataTable.Columns.Add("DRIVER")
        m_DSNDataTable.Columns.Add("DESCRIPTION")
        m_DSNDataTable.Columns.Add("TYPE")
        Try
            Dim sysDir As String = Environment.GetEnvironmentVariable("ODBCSYSINI")
            If String.IsNullOrEmpty(sysDir) Then sysDir = "/etc"
            Dim userIni As String = Environment.GetEnvironmentVariable("ODBCINI")
            If String.IsNullOrEmpty(userIni) Then userIni = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), ".odbc.ini")
            AddDSNs(Path.Combine(sysDir, "odbc.ini"), "System")
            AddDSNs(userIni, "User")
            m_ErrorCode = 0
            Return True
        Catch ex As Exception
            m_ErrorMessage = ex.Message
            m_ErrorCode = -1
            Return False
        End Try
    End Function

    Private Sub AddDSNs(ByVal IniFile As String, ByVal DSNType As String)
        If Not File.Exists(IniFile) Then Exit Sub
        Dim row As DataRow = Nothing
        For Each line As String In File.ReadAllLines(IniFile)
            line = line.Trim()
            If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                row = m_DSNDataTable.Rows.Add(line.Substring(1, line.Length - 2).Trim(), "", "", DSNType)
            ElseIf row IsNot Nothing AndAlso line.Contains("=") AndAlso Not line.StartsWith("#") AndAlso Not line.StartsWith(";") Then
                Dim key As String = line.Substring(0, line.IndexOf("=")).Trim().ToUpper()
                If key = "DRIVER" OrElse key = "DESCRIPTION" Then row(key) = line.Substring(line.IndexOf("=") + 1).Trim()
            End If
        Next
    End Sub

End Class
