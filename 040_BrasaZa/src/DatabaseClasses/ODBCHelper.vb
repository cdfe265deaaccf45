Namespace DatabaseClasses
''' <summary>
''' Lists the ODBC data source names (user and system DSNs) from the registry, as OLEDBHelper lists
''' the OLE DB providers. Errors are not thrown: BuildDSNDataTable returns False and fills ErrorMessage.
''' </summary>
Public Class ODBCHelper
    Private m_DSNDataTable As DataTable
    Private m_ErrorMessage As String = ""

    Sub New()
        m_DSNDataTable = New DataTable("DSNList")
        m_DSNDataTable.Columns.Add(New DataColumn("DSN_NAME"))
        m_DSNDataTable.Columns.Add(New DataColumn("DSN_DRIVER"))
    End Sub

    ReadOnly Property DSNDataTable() As DataTable
        Get
            Return m_DSNDataTable
        End Get
    End Property

    ReadOnly Property ErrorMessage() As String
        Get
            Return m_ErrorMessage
        End Get
    End Property

    Function BuildDSNDataTable() As Boolean
        Dim DSNKey As Microsoft.Win32.RegistryKey
        Try
            m_DSNDataTable.Clear()
            For Each Root As Microsoft.Win32.RegistryKey In New Microsoft.Win32.RegistryKey() {Microsoft.Win32.Registry.CurrentUser, Microsoft.Win32.Registry.LocalMachine}
                DSNKey = Root.OpenSubKey("Software\ODBC\ODBC.INI\ODBC Data Sources", False)
                If DSNKey IsNot Nothing Then
                    For Each DSNName As String In DSNKey.GetValueNames
                        m_DSNDataTable.Rows.Add(DSNName, DSNKey.GetValue(DSNName))
                    Next
                    DSNKey.Close()
                End If
            Next
            Return True
        Catch ex As Exception
            m_ErrorMessage = ex.Message
            Return False
        End Try
    End Function
End Class
End Namespace
