Option Explicit On
Imports System.Management
Public Class CRManagementFunctions
    Private m_queryCollection As Management.ManagementObjectCollection
    Private m_processColl As CRProcessInfoCollection
    Private m_SystemInfo As String
    Private m_ProcessCount As Integer

    'this enumeration identifies whether we're retrieving all
    'processes, or only those that are currently active...
    Public Enum ProcessScopes
        All
        ActiveOnly
    End Enum

    'this method cleans up the object's memory allocation...
    Public Sub Cleanup()
        If m_queryCollection IsNot Nothing Then
            ' m_queryCollection is replaced by every WMI query, so only the most recent collection
            ' is disposed here.
            m_queryCollection.Dispose()
            m_queryCollection = Nothing
        End If
        If m_processColl IsNot Nothing Then
            m_processColl.Clear()
            m_processColl = Nothing
        End If
    End Sub

    'this class method returns a custom CRProcessInfoCollection
    'collection to the calling client...
    ReadOnly Property ProcessCollection() As CRProcessInfoCollection
        Get
            ' Every read of this property re-queries all processes and waits at least one second.
            Me.QueryProcesses()
            Return m_processColl
        End Get
    End Property

    'this property returns the current number of processes running
    ReadOnly Property ProcessCount() As Integer
        Get
            Return m_ProcessCount
        End Get
    End Property

    'this property returns the current system information
    'as a string representation...
    ReadOnly Property SystemInfo() As String
        Get
            m_SystemInfo = Me.QuerySystemInfo()
            Return m_SystemInfo
        End Get
    End Property

    'this property returns only those processes that are 
    'actually utilizing CPU and/or memory at the time the 
    'call is made...
    ReadOnly Property ActiveProcessCollection() As CRProcessInfoCollection
        Get
            'first get the collection of processes on the 
            'local machine...
            Me.QueryProcesses()

            'now create a new CRProcessInfoCollection that
            'you'll return...
            Dim collActive As New CRProcessInfoCollection()
            For Each dmlProcess As CRProcessInfo In m_processColl
                'skip any processes that are fully idle...
                If dmlProcess.processCPUPercent > 0 Then collActive.Add(dmlProcess)
            Next
            Return collActive
        End Get
    End Property

    'This method returns a CRSystemInfoObject 
    'which contains information about processes
    'and system information...
    Public Function BuildSystemInfoObject() As CRSystemInfoObject
        Dim sysInfo As New CRSystemInfoObject()
        Dim sysBuff As String = ""
        Dim i As Integer = 0
        Dim intIPAddressIndex As Integer = 0
        Dim strNewLine As String = vbCrLf
        Dim IPadd As System.Net.IPAddress
        Dim strOctets() As String

        'get the current process collection
        Me.QueryProcesses()
        sysBuff &= m_processColl.Count.ToString & strNewLine
        sysInfo.ProcessInformation = m_processColl
        sysBuff &= m_processColl.Count.ToString & strNewLine

        'get the current active process collection...
        sysInfo.ActiveProcessDataTable = Me.GetDataTable(ProcessScopes.ActiveOnly)
        sysBuff &= m_processColl.Count.ToString & strNewLine

        'get the current system information...
        m_SystemInfo = Me.QuerySystemInfo()
        sysInfo.SystemInformation = m_SystemInfo
        sysBuff &= m_processColl.Count.ToString & strNewLine

        sysInfo.DNSName = UCase(System.Net.Dns.GetHostName)
        ' This picks the first address whose text splits into four dot-separated parts. If none
        ' does, the index stays 0 and the first address is used.
        For i = 0 To System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName).AddressList.GetUpperBound(0)
            IPadd = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName).AddressList(i)
            If Not IPadd Is Nothing Then
                strOctets = IPadd.ToString.Split("."c)
                If Not strOctets Is Nothing Then
                    If strOctets.GetUpperBound(0) = 3 Then
                        intIPAddressIndex = i
                        Exit For
                    End If
                End If
            End If
        Next
        ' An empty address list skips the loop, and then this index throws.
        sysInfo.IPAddress = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList(intIPAddressIndex).ToString
        sysBuff &= m_processColl.Count.ToString & strNewLine
        ' ProcessCount stays 0 until this method has run. Other queries never update it.
        m_ProcessCount = m_processColl.Count
        Return sysInfo
    End Function

    'this method returns a data table to the calling client...
    Public Function GetDataTable(ByVal Scope As ProcessScopes) As DataTable

        'create a new data table and add the Processes column to it...
        Dim tblNew As New DataTable("Processes")
        Dim colNew As New DataColumn("Processes", GetType(System.String))
        tblNew.Columns.Add(colNew)

        'now, iterate through the current collection of processes
        'and add each process as a new column to the collection...
        For Each dmlProcess As CRProcessInfo In m_processColl
            Select Case Scope
                Case ProcessScopes.ActiveOnly      'return only those processes that use cpu or memory...
                    'skip any processes that are fully idle...
                    If dmlProcess.processCPUPercent > 0 Then
                        'See if this is the Sustem Idle Process and if it is then skip
                        If dmlProcess.processID <> "0" Then
                            Try
                                ' Several processes can share a name. Adding a second column with
                                ' an existing name throws, and the empty Catch drops it, so each
                                ' name gets one column.
                                colNew = New DataColumn(dmlProcess.processName, GetType(System.Double))
                                tblNew.Columns.Add(colNew)
                            Catch
                            End Try
                        End If
                    End If
                    Exit Select
                Case Else           'return all processes...
                    'See if this is the Sustem Idle Process and if it is then skip
                    If dmlProcess.processID <> "0" Then
                        Try
                            colNew = New DataColumn(dmlProcess.processName, GetType(System.Double))
                            tblNew.Columns.Add(colNew)
                        Catch
                        End Try
                    End If
                    Exit Select
            End Select
        Next

        'add the individual process values as a new row 
        'to the collection...
        Dim rowNew As DataRow
        rowNew = tblNew.NewRow()

        ' The table always holds exactly one row. The first column labels that row, and every
        ' other column is a process.
        rowNew("Processes") = "Server Processes"

        ' This loop must apply exactly the same filters as the column loop above. Assigning to a
        ' name that has no column throws.
        For Each dmlProcess As CRProcessInfo In m_processColl

            Select Case Scope
                Case ProcessScopes.ActiveOnly      'return only those processes that use cpu or memory...
                    'skip any processes that are fully idle...
                    If dmlProcess.processCPUPercent > 0 Then
                        'See if this is the Sustem Idle Process and if it is then skip
                        If dmlProcess.processID <> "0" Then
                            ' For duplicate names, the shares of all processes with that name are
                            ' added together in the same cell.
                            If rowNew.IsNull(dmlProcess.processName) Then
                                rowNew(dmlProcess.processName) = dmlProcess.processCPUPercent
                            Else
                                rowNew(dmlProcess.processName) = CDbl(rowNew(dmlProcess.processName)) + dmlProcess.processCPUPercent
                            End If
                        End If
                    End If
                    Exit Select
                Case Else           'return all processes...
                    'See if this is the Sustem Idle Process and if it is then skip
                    If dmlProcess.processID <> "0" Then
                        If rowNew.IsNull(dmlProcess.processName) Then
                            rowNew(dmlProcess.processName) = dmlProcess.processCPUPercent
                        Else
                            rowNew(dmlProcess.processName) = CDbl(rowNew(dmlProcess.processName)) + dmlProcess.processCPUPercent
                        End If
                    End If
                    Exit Select
            End Select
        Next

        tblNew.Rows.Add(rowNew)

        Return tblNew
    End Function


    'this method retrieves all processes running on the local
    'machine or server...
    Public Sub QueryProcesses()

        'first clean up any old memory allocation...
        If m_processColl IsNot Nothing Then
            m_processColl.Clear()
            m_processColl = Nothing
        End If
        ' A fresh collection is built on each call, so earlier references returned to callers are
        ' not refreshed.
        m_processColl = New CRProcessInfoCollection()

        Dim D1 As Long, D2 As Long, N1 As Long, N2 As Long

        'get a new management object collection for processes...
        m_queryCollection = getWMICollection("SELECT * FROM Win32_Process")
        Dim strProcessID As String
        For Each objWMI_Instance As ManagementObject In m_queryCollection
            'iterate through each process instance and grab
            'the each process's id...
            Dim dmlProcess As New CRProcessInfo()
            dmlProcess.processName = CType(objWMI_Instance("Name"), String)
            ' The ID is kept as a string because the performance samples below are matched back to
            ' these entries by IDProcess.ToString().
            dmlProcess.processID = objWMI_Instance("ProcessID").ToString()
            dmlProcess.processParentID = objWMI_Instance("ParentProcessID").ToString()
            'now add the process instance to the collection...
            m_processColl.Add(dmlProcess)
        Next

        'get the current memory allocation for each process
        'and update the collection as you iterate through 
        'the process collection...
        m_queryCollection = getWMICollection("SELECT * FROM Win32_PerfRawData_PerfProc_Process")
        Dim ProcessMemory As Long
        For Each objWMI_Instance As ManagementObject In m_queryCollection
            'iterate through each process instance and grab
            'the each process's memory usage in Kilobytes...
            ProcessMemory = Long.Parse(objWMI_Instance("WorkingSet").ToString())

            ' Assigning the Double quotient to a Long rounds to the nearest even integer on a tie.
            ' 1,536 bytes gives 1.5, stored as 2. 2,560 bytes gives 2.5, stored as 2.
            ProcessMemory = ProcessMemory / 1024

            N1 = Long.Parse(objWMI_Instance("PercentProcessorTime").ToString())

            D1 = Long.Parse(objWMI_Instance("Timestamp_Sys100NS").ToString())

            'get the processID of the current process...
            strProcessID = objWMI_Instance("IDProcess").ToString()

            'now, update the processcollection's corresponding 
            'process object with the current process memory allocation...
            m_processColl.SetCPUAndMemory1(strProcessID, ProcessMemory, N1, D1)
        Next

        'Sleep a second then do it again so we can calculate percentages
        System.Threading.Thread.Sleep(1000)

        m_queryCollection = getWMICollection("SELECT * FROM Win32_PerfRawData_PerfProc_Process")

        For Each objWMI_Instance As ManagementObject In m_queryCollection
            'iterate through each process instance and grab
            'the each process's memory usage in Kilobytes...
            ProcessMemory = Long.Parse(objWMI_Instance("WorkingSet").ToString())
            ProcessMemory = ProcessMemory / 1024
            N2 = Long.Parse(objWMI_Instance("PercentProcessorTime").ToString())
            D2 = Long.Parse(objWMI_Instance("Timestamp_Sys100NS").ToString())
            'get the processID of the current process...
            strProcessID = objWMI_Instance("IDProcess").ToString()
            'now, update the processcollection's corresponding 
            'process object with the current process memory allocation...
            m_processColl.SetCPUAndMemory2(strProcessID, ProcessMemory, N2, D2)
        Next

        'Now calculate the percentage
        Dim PercentageOfTotal As Double = 0.0
        Dim SystemIdleTime As Long = 0
        For Each dmlProcess As CRProcessInfo In m_processColl
            ' The timestamp difference is the elapsed interval between the two samples. Long
            ' divided by Long with "/" yields a Double, so a zero interval would give NaN or
            ' Infinity rather than an error. This check forces such a process to 0 instead.
            If 0 = (dmlProcess.D2 - dmlProcess.D1) Then
                dmlProcess.processCPUPercent = 0.0
            Else
                ' CPU share is the change in the raw processor-time counter over the change in the
                ' timestamp, times 100. For example, a counter rise of 2,500,000 over a timestamp
                ' rise of 10,000,000 gives 25.
                dmlProcess.processCPUPercent = ((dmlProcess.N2 - dmlProcess.N1) / (dmlProcess.D2 - dmlProcess.D1)) * 100
                'The System Idle Process causes every thing to add up to more than 100
                If dmlProcess.processID <> "0" Then
                    ' Process ID "0" is left out of the total because its value is overwritten
                    ' below with the computed idle time.
                    PercentageOfTotal += dmlProcess.processCPUPercent
                End If
            End If
        Next
        'Calculate the System Idle time
        SystemIdleTime = 100 - PercentageOfTotal
        ' The summed shares can exceed 100, which would make idle time negative, so it is floored
        ' at zero.
        If SystemIdleTime < 0 Then SystemIdleTime = 0
        m_processColl.SetSystemIdleTime("0", SystemIdleTime)
    End Sub

    'this method accepts a query string and returns a WMI
    'entity based on the query...
    Private Function getWMICollection(ByVal stringQuery As String) As Management.ManagementObjectCollection

        Dim objWMI_Collection As ManagementObjectCollection = Nothing

        'release the previous collection before it is replaced...
        If m_queryCollection IsNot Nothing Then
            m_queryCollection.Dispose()
            m_queryCollection = Nothing
        End If

        'create all the necessary objects to get access to the WMI layer...
        Dim strWMIScope As String = "\\localhost\root\cimv2"
        Dim cxOptions As New Management.ConnectionOptions()
        Dim msTargetScope As New Management.ManagementScope(strWMIScope, cxOptions)
        Dim objWMIQuery As New Management.ObjectQuery(stringQuery)
        Dim msWMISearcher As New Management.ManagementObjectSearcher(msTargetScope, objWMIQuery)

        'run the query...
        Try
            ' When the query fails, a message box is shown and the error is passed on to the
            ' caller.
            objWMI_Collection = msWMISearcher.Get()
        Catch e As Exception
            MsgBox(e.Message)
            Throw
        End Try

        'and then return the collection as a whole...
        Return objWMI_Collection
    End Function

    'this method returns a formatted string that 
    'represents this system's current specs, system date/time, version, etc....
    Private Function QuerySystemInfo() As String

        'these are local variables to this method...
        Dim strBuff As String
        Dim strNewline As String = Environment.NewLine
        Dim objWMI_Instance As ManagementObject
        Dim total As Double

        'the final output string...
        Dim strOutput As New System.Text.StringBuilder

        'get and format the operating system info...
        m_queryCollection = getWMICollection("SELECT * FROM Win32_OperatingSystem")
        For Each objWMI_Instance In m_queryCollection
            ' Each field has its own Try, so a missing or failing property drops only its own line
            ' and the rest of the report is still built.
            Try : strOutput.Append("Operating System: " + objWMI_Instance("Caption") + strNewline) : Catch : End Try
            Try : strOutput.Append("Version: " + objWMI_Instance("Version") + strNewline) : Catch : End Try
            Try : strOutput.Append("Manufacturer: " + objWMI_Instance("Manufacturer") + strNewline) : Catch : End Try
            Try : strOutput.Append("Computer Name: " + objWMI_Instance("csname") + strNewline) : Catch : End Try
            Try : strOutput.Append("Windows Directory: " + objWMI_Instance("WindowsDirectory") + strNewline) : Catch : End Try
            Try : strOutput.Append("Serial Number: " + objWMI_Instance("SerialNumber") + strNewline) : Catch : End Try
            strOutput.Append(strNewline)
        Next

        'get and format the computer system info...
        m_queryCollection = getWMICollection("SELECT * FROM Win32_ComputerSystem")
        For Each objWMI_Instance In m_queryCollection
            Try : strOutput.Append("Computer Manufacturer: " + objWMI_Instance("Manufacturer") + strNewline) : Catch : End Try
            Try : strOutput.Append("Computer Model: " + objWMI_Instance("model") + strNewline) : Catch : End Try
            Try : strOutput.Append("System Type: " + objWMI_Instance("SystemType") + strNewline) : Catch : End Try
            Try : strOutput.Append("Domain: " + objWMI_Instance("Domain") + strNewline) : Catch : End Try
            Try : strOutput.Append("User Name: " + objWMI_Instance("UserName") + strNewline) : Catch : End Try
            strOutput.Append(strNewline)
        Next

        'get and format the processor info...
        m_queryCollection = getWMICollection("SELECT * FROM Win32_processor")
        For Each objWMI_Instance In m_queryCollection
            Try : strOutput.Append("Manufacturer: " + objWMI_Instance("Manufacturer") + strNewline) : Catch : End Try
            Try : strOutput.Append("Computer Processor: " + objWMI_Instance("Caption") + strNewline) : Catch : End Try
            Try
                ' MaxClockSpeed below 1000 is printed as is with "Mhz". Otherwise it is divided by
                ' 1000, so 2400 prints as "2.4 Ghz".
                If Integer.Parse(objWMI_Instance("MaxClockSpeed").ToString()) < 1000 Then
                    strBuff = Integer.Parse(objWMI_Instance("MaxClockSpeed").ToString()) & " Mhz"
                Else
                    strBuff = (Integer.Parse(objWMI_Instance("MaxClockSpeed").ToString()) / 1000) & " Ghz"
                End If
                strOutput.Append("CPU Speed: " + strBuff + strNewline)
            Catch
            End Try
            strOutput.Append(strNewline)
        Next

        'get and format the memory configuration...
        Try
        m_queryCollection = getWMICollection("SELECT * FROM Win32_LogicalMemoryConfiguration")
        For Each objWMI_Instance In m_queryCollection
            Try
                ' The value (WMI gives kilobytes) is grouped with commas. 2,097,152 prints as
                ' "2,097,152K".
                total = Long.Parse(objWMI_Instance("TotalPageFileSpace").ToString())
                strBuff = Format(total, "###,##0") + "K"
                strOutput.Append("Total Page File Space: " & strBuff & strNewline)
            Catch
            End Try

            Try
                total = Long.Parse(objWMI_Instance("TotalVirtualMemory").ToString())
                strBuff = Format(total, "###,##0") + "K"
                strOutput.Append("Total Virtual Memory: " & strBuff & strNewline)
            Catch
            End Try

            Try
                total = Long.Parse(objWMI_Instance("TotalPhysicalMemory").ToString())
                strBuff = Format(total, "###,##0") + "K"
                strOutput.Append("Total Physical Memory: " & strBuff & strNewline)
            Catch
            End Try
            strOutput.Append(strNewline)
        Next
        Catch
        End Try

        'get and format the bios info...
        m_queryCollection = getWMICollection("SELECT * FROM Win32_bios")
        For Each objWMI_Instance In m_queryCollection
            Try : strOutput.Append("BIOS: " + objWMI_Instance("Caption") + strNewline) : Catch : End Try
            Try : strOutput.Append("BIOS Version: " + objWMI_Instance("version") + strNewline) : Catch : End Try
            strOutput.Append(strNewline)
        Next

        'get and format the timezone info...
        m_queryCollection = getWMICollection("SELECT * FROM Win32_timezone")
        For Each objWMI_Instance In m_queryCollection
            Try : strOutput.Append("Time Zone: " + objWMI_Instance("Caption") + strNewline) : Catch : End Try
            strOutput.Append(strNewline)
        Next

        'finally, return the info to the user...
        Return strOutput.ToString()
    End Function

End Class
