' Lists the OLE DB providers registered on the machine by scanning the class IDs under
' HKEY_CLASSES_ROOT\CLSID and turning each one that has an "OLE DB Provider" subkey into a row.
' The constructor builds the empty three-column table. Each read of ProviderTable clears it and
' calls BuildDSNDataTable, which opens each CLSID subkey and hands it to SearchKeys to make a row.
' Failures are not thrown to callers: they are caught and shown through ErrorMessage and
' ErrorCode.
Namespace DatabaseClasses
Public Class OLEDBHelper
    Private m_ProvidersDataTable As DataTable
    Private m_NumRows As Long
    ''' <summary>
    ''' 0 after success and -1 after a caught exception. SearchKeys resets it for every CLSID it
    ''' scans, so after a scan it reflects the last key examined or a failure in BuildDSNDataTable
    ''' itself.
    ''' </summary>
    Private m_NativeError As Integer
    Private m_ErrorMessage As String

    Sub New()
        m_NativeError = 0
        Try
            InitializeTables()
        Catch ex As Exception
            m_ErrorMessage = ex.Message
            m_NativeError = -1
        End Try
    End Sub

    Sub New(ByVal ConnString As String, ByVal SqlStatement As String, ByVal NumRows As Long)
        m_NativeError = 0
        Try
            InitializeTables()
            m_NumRows = NumRows
        Catch ex As Exception
            m_ErrorMessage = ex.Message
            m_NativeError = -1
        End Try
    End Sub


    ReadOnly Property ErrorMessage() As String
        Get
            Return m_ErrorMessage
        End Get
    End Property

    ReadOnly Property ErrorCode() As Integer
        Get
            Return m_NativeError
        End Get
    End Property

    ReadOnly Property ProviderTable() As DataTable
        Get
            ' Each read rescans the registry from an empty table. Exceptions inside the scan are
            ' caught by BuildDSNDataTable, so the rows found before a failure are still returned;
            ' only a failure here returns Nothing.
            m_NativeError = 0
            Try
                m_ProvidersDataTable.Clear()
                BuildDSNDataTable()
            Catch ex As Exception
                m_ErrorMessage = ex.Message
                m_NativeError = -1
                m_ProvidersDataTable = Nothing
            End Try
            Return m_ProvidersDataTable
        End Get
    End Property

    Private Sub InitializeTables()
        m_NativeError = 0
        Try
            ' All three columns are untyped, so they hold strings. SearchKeys fills them by these
            ' exact names.
            m_ProvidersDataTable = New DataTable("ProvidersList")
            m_ProvidersDataTable.Columns.Add(New DataColumn("OLEDB_PROVIDER"))
            m_ProvidersDataTable.Columns.Add(New DataColumn("PROGID"))
            m_ProvidersDataTable.Columns.Add(New DataColumn("VERSION_INDEPENDENT_PROGID"))
        Catch ex As Exception
            m_ErrorMessage = ex.Message
            m_NativeError = -1
        End Try
    End Sub

    ''' <summary>
    ''' Returns False if the scan stopped on an exception; rows added before that point stay in the
    ''' table.
    ''' </summary>
    Function BuildDSNDataTable() As Boolean
        Dim RegKey As Object
        Dim tempDataRow As DataRow
        Dim i As Integer
        Dim SubKeys() As String

        Dim sqlpConnGuid As Microsoft.Win32.RegistryKey = Nothing
        Dim nIndex As Short
        Dim retVal As Boolean

        retVal = True
        ' Starts at -1 so that after the loop it equals the number of providers found minus one.
        nIndex = -1

        m_NativeError = 0
        Try
            ' Opened read-only; each subkey name is one class ID.
            sqlpConnGuid = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("CLSID", False)
            SubKeys = sqlpConnGuid.GetSubKeyNames
            For i = 0 To SubKeys.Length - 1
                ' If a subkey cannot be opened, RegKey is Nothing and SearchKeys fails on it,
                ' catches that and returns Nothing, so the entry is skipped.
                RegKey = sqlpConnGuid.OpenSubKey(SubKeys(i), False)
                tempDataRow = SearchKeys(RegKey)
                ' Each subkey is closed as soon as it has been searched, so only one is open at a
                ' time.
                If RegKey IsNot Nothing Then CType(RegKey, Microsoft.Win32.RegistryKey).Close()
                If tempDataRow IsNot Nothing Then
                    nIndex = nIndex + 1
                    m_ProvidersDataTable.Rows.Add(tempDataRow)
                End If
            Next
        Catch ex As Exception
            m_ErrorMessage = ex.Message
            m_NativeError = -1
            retVal = False
        Finally
            If sqlpConnGuid IsNot Nothing Then sqlpConnGuid.Close()
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Returns a new row that is not yet in the table, or Nothing if the key has no "OLE DB
    ''' Provider" subkey or an error occurs. The caller adds the row.
    ''' </summary>
    Function SearchKeys(ByVal key As Microsoft.Win32.RegistryKey) As DataRow
        Dim tempDataRow As DataRow
        Dim RetProgID As String = ""
        Dim RetVersionIndependetProgID As String = ""
        Dim RetOLEDBSource As String = ""
        Dim TestKey As Microsoft.Win32.RegistryKey = Nothing
        Dim keys() As String

        tempDataRow = Nothing
        m_NativeError = 0
        Try
            TestKey = key.OpenSubKey("OLE DB Provider")
            If TestKey IsNot Nothing Then
                tempDataRow = m_ProvidersDataTable.NewRow

                ' The first value name under "OLE DB Provider" is also used to read the ProgID and
                ' VersionIndependentProgID subkeys.
                keys = TestKey.GetValueNames
                ' Each read has its own guard, so a missing subkey or value leaves that one field
                ' blank while the others are still filled. For example, a provider without a
                ' ProgID subkey still yields a row with an empty PROGID.
                Try
                    Using progKey As Microsoft.Win32.RegistryKey = key.OpenSubKey("ProgID", False)
                        RetProgID = CType(progKey.GetValue(keys(0)), String)
                    End Using
                Catch ex As Exception
                End Try
                Try
                    Using verKey As Microsoft.Win32.RegistryKey = key.OpenSubKey("VersionIndependentProgID", False)
                        RetVersionIndependetProgID = CType(verKey.GetValue(keys(0)), String)
                    End Using
                Catch ex As Exception
                End Try
                Try
                    RetOLEDBSource = CType(TestKey.GetValue(keys(0)), String)
                Catch ex As Exception
                End Try

                tempDataRow.Item("PROGID") = RetProgID
                tempDataRow.Item("VERSION_INDEPENDENT_PROGID") = RetVersionIndependetProgID
                tempDataRow.Item("OLEDB_PROVIDER") = RetOLEDBSource
            End If
        Catch ex As Exception
            m_ErrorMessage = ex.Message
            m_NativeError = -1
            tempDataRow = Nothing
        Finally
            If TestKey IsNot Nothing Then TestKey.Close()
        End Try
        Return tempDataRow
    End Function
End Class
End Namespace
