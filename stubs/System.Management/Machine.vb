' Part of the WMI stand-in (see Management.vb): the instances of the WMI classes that 024 queries, read from this
' machine when asked: processes from /proc/<pid>/stat, statm (and cmdline), the system from /proc, /etc/os-release,
' /etc/machine-id, /sys and the local time zone. A value whose source this machine lacks (a virtual machine without a
' DMI table, say) is left out of its instance, as WMI leaves out a property it cannot read.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices

Friend Module Machine

    Private Const Dmi As String = "/sys/class/dmi/id/"
    Private Const SC_CLK_TCK As Integer = 2

    <DllImport("libc")>
    Private Function sysconf(ByVal name As Integer) As IntPtr
    End Function

    Friend Function Instances(ByVal wmiClass As String) As List(Of Dictionary(Of String, Object))
        Select Case wmiClass.ToLowerInvariant()
            Case "win32_process" : Return Processes(False)
            Case "win32_perfrawdata_perfproc_process" : Return Processes(True)
            Case "win32_operatingsystem" : Return One(OperatingSystem())
            Case "win32_computersystem" : Return One(ComputerSystem())
            Case "win32_processor" : Return Processors()
            Case "win32_logicalmemoryconfiguration" : Return One(Memory())
            Case "win32_bios" : Return One(Bios())
            Case "win32_timezone" : Return One(TimeZone())
            Case Else : Throw New ArgumentException("Invalid class " & wmiClass)
        End Select
    End Function

    ''' <summary>
    ''' Win32_Process (name, id, parent id) or its raw counters (id, resident memory in bytes, processor time used and the
    ''' time now, both in 100 ns units) for each process in /proc.
    ''' </summary>
    Private Function Processes(ByVal counters As Boolean) As List(Of Dictionary(Of String, Object))
        Dim list As New List(Of Dictionary(Of String, Object))
        Dim now As Long = Date.UtcNow.ToFileTimeUtc()
        Dim per100ns As Long = 10000000L \ sysconf(SC_CLK_TCK).ToInt64()
        For Each dir As String In Directory.GetDirectories("/proc")
            Dim pid As Integer
            If Not Integer.TryParse(Path.GetFileName(dir), pid) Then Continue For
            Dim stat As String = Read(dir & "/stat")
            If stat Is Nothing Then Continue For        ' ended since the listing
            ' "pid (comm) state ppid ...": the name may hold spaces and brackets; f(0) is field 3 of proc(5)
            Dim open As Integer = stat.IndexOf("("c), close As Integer = stat.LastIndexOf(")"c)
            Dim f() As String = stat.Substring(close + 2).Split(" "c)
            Dim p As Dictionary(Of String, Object) = NewInstance()
            If counters Then
                p("IDProcess") = pid
                Dim statm As String = Read(dir & "/statm")
                If statm Is Nothing Then Continue For
                p("WorkingSet") = Long.Parse(statm.Split(" "c)(1)) * Environment.SystemPageSize      ' resident pages
                p("PercentProcessorTime") = (Long.Parse(f(11)) + Long.Parse(f(12))) * per100ns
                p("Timestamp_Sys100NS") = now
            Else
                p("ProcessID") = pid
                p("ParentProcessID") = Integer.Parse(f(1))
                p("Name") = ProcessName(dir, stat.Substring(open + 1, close - open - 1))
            End If
            list.Add(p)
        Next
        Return list
    End Function

    ''' <summary>The kernel keeps a program's name to 15 characters: a longer one is taken from the command line.</summary>
    Private Function ProcessName(ByVal dir As String, ByVal comm As String) As String
        If comm.Length < 15 Then Return comm
        Dim cmd As String = Read(dir & "/cmdline")
        If cmd Is Nothing Then Return comm
        Dim program As String = Path.GetFileName(cmd.Split(ChrW(0))(0))
        Return If(program.StartsWith(comm, StringComparison.Ordinal), program, comm)
    End Function

    Private Function OperatingSystem() As Dictionary(Of String, Object)
        Dim os As Dictionary(Of String, Object) = NewInstance()
        Put(os, "Caption", If(Field(Read("/etc/os-release"), "PRETTY_NAME", "="c), Read("/proc/sys/kernel/ostype")))
        Put(os, "Version", Read("/proc/sys/kernel/osrelease"))
        Put(os, "CSName", Read("/proc/sys/kernel/hostname"))
        Put(os, "SerialNumber", Read("/etc/machine-id"))
        Return os
    End Function

    Private Function ComputerSystem() As Dictionary(Of String, Object)
        Dim cs As Dictionary(Of String, Object) = NewInstance()
        Put(cs, "Manufacturer", Read(Dmi & "sys_vendor"))
        Put(cs, "Model", Read(Dmi & "product_name"))
        Put(cs, "SystemType", Read("/proc/sys/kernel/arch"))
        Put(cs, "Domain", Read("/proc/sys/kernel/domainname"))
        Put(cs, "UserName", Environment.UserName)
        Return cs
    End Function

    ''' <summary>One instance a physical processor (the blocks of /proc/cpuinfo with one physical id); speed in MHz.</summary>
    Private Function Processors() As List(Of Dictionary(Of String, Object))
        Dim list As New List(Of Dictionary(Of String, Object))
        Dim seen As New HashSet(Of String)
        Dim maxKHz As String = Read("/sys/devices/system/cpu/cpu0/cpufreq/cpuinfo_max_freq")
        For Each block As String In Read("/proc/cpuinfo").Split({vbLf & vbLf}, StringSplitOptions.RemoveEmptyEntries)
            If Not seen.Add(If(Field(block, "physical id", ":"c), "0")) Then Continue For
            Dim cpu As Dictionary(Of String, Object) = NewInstance()
            Put(cpu, "Manufacturer", Field(block, "vendor_id", ":"c))
            Put(cpu, "Caption", Field(block, "model name", ":"c))
            Dim mhz As String = If(maxKHz Is Nothing, Field(block, "cpu MHz", ":"c), (Long.Parse(maxKHz) \ 1000).ToString)
            If mhz IsNot Nothing Then cpu("MaxClockSpeed") = CInt(Double.Parse(mhz, CultureInfo.InvariantCulture))
            list.Add(cpu)
        Next
        Return list
    End Function

    ''' <summary>Memory in KB, as WMI gives it: physical, swap (the page file) and both together.</summary>
    Private Function Memory() As Dictionary(Of String, Object)
        Dim info As String = Read("/proc/meminfo")
        Dim kb As Func(Of String, Long) = Function(key) Long.Parse(Field(info, key, ":"c).Split(" "c)(0))
        Dim m As Dictionary(Of String, Object) = NewInstance()
        m("TotalPhysicalMemory") = kb("MemTotal")
        m("TotalPageFileSpace") = kb("SwapTotal")
        m("TotalVirtualMemory") = kb("MemTotal") + kb("SwapTotal")
        Return m
    End Function

    Private Function Bios() As Dictionary(Of String, Object)
        Dim b As Dictionary(Of String, Object) = NewInstance()
        Put(b, "Caption", Read(Dmi & "bios_version"))
        Dim vendor As String = Read(Dmi & "bios_vendor")
        If vendor IsNot Nothing Then b("Version") = vendor & " - " & Read(Dmi & "bios_date")
        Return b
    End Function

    Private Function TimeZone() As Dictionary(Of String, Object)
        Dim tz As TimeZoneInfo = TimeZoneInfo.Local
        Dim z As Dictionary(Of String, Object) = NewInstance()
        z("Caption") = "(UTC" & If(tz.BaseUtcOffset < TimeSpan.Zero, "-", "+") & tz.BaseUtcOffset.ToString("hh\:mm") & ") " & tz.Id
        Return z
    End Function

    Private Function NewInstance() As Dictionary(Of String, Object)
        Return New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    End Function

    Private Function One(ByVal instance As Dictionary(Of String, Object)) As List(Of Dictionary(Of String, Object))
        Return New List(Of Dictionary(Of String, Object)) From {instance}
    End Function

    Private Sub Put(ByVal instance As Dictionary(Of String, Object), ByVal name As String, ByVal value As String)
        If Not String.IsNullOrEmpty(value) Then instance(name) = value
    End Sub

    ''' <summary>A file's text, trimmed; Nothing where this machine has no such file.</summary>
    Private Function Read(ByVal file As String) As String
        Try
            Return IO.File.ReadAllText(file).Trim()
        Catch ex As IOException
            Return Nothing
        Catch ex As UnauthorizedAccessException
            Return Nothing
        End Try
    End Function

    ''' <summary>The value of the line "key<separator>value" of text (quotes taken off), Nothing where there is none.</summary>
    Private Function Field(ByVal text As String, ByVal key As String, ByVal separator As Char) As String
        If text Is Nothing Then Return Nothing
        For Each line As String In text.Split(ChrW(10))
            Dim i As Integer = line.IndexOf(separator)
            If i > 0 AndAlso line.Substring(0, i).Trim() = key Then Return line.Substring(i + 1).Trim().Trim(""""c)
        Next
        Return Nothing
    End Function
End Module
