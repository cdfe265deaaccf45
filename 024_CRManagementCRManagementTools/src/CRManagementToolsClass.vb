' Holds per-process figures and a machine snapshot in forms that .NET serialization can carry.
' CRProcessInfo stores one process's identifiers, paired counters, CPU share and byte count, and
' writes them by key name through ISerializable. CRProcessInfoCollection keeps these in a typed
' list that is searched by the processID string for lookup, updates and removal.
' CRSystemInfoObject bundles such a collection with a DataTable and host strings. Both
' ISerializable classes read back the same key names they write, so renaming a key in only one
' place breaks round trips.
Option Strict On

Imports System
Imports System.Runtime.Serialization

''' <summary>
''' With Serializable plus ISerializable, formatters call GetObjectData to write and the
''' (SerializationInfo, StreamingContext) constructor to read, instead of copying fields
''' automatically.
''' </summary>
<Serializable()> Public Class CRProcessInfo
    Implements ISerializable

    Public processName As String
    Public processID As String
    Public processParentID As String
    ''' <summary>
    ''' N1 with D1 and N2 with D2 are filled as pairs by SetCPUAndMemory1 and SetCPUAndMemory2 of
    ''' the collection, each pair taking one call's CPU count and time slice.
    ''' </summary>
    Public N1 As Int64
    Public N2 As Int64
    Public D1 As Int64
    Public D2 As Int64
    Public processCPUPercent As Double
    Public processBytes As Int64

    ''' <summary>
    ''' Strings start empty and numbers at zero, so a fresh entry has no Nothing fields, unlike a
    ''' deserialized one whose string entry failed to read.
    ''' </summary>
    Public Sub New()
        processName = ""
        processID = ""
        processParentID = ""
        processCPUPercent = 0
        processBytes = 0
        N1 = 0
        N2 = 0
        D1 = 0
        D2 = 0
    End Sub

    ''' <summary>
    ''' Each field is read in its own Try, so a missing or mistyped entry resets only that field,
    ''' strings to Nothing and numbers to 0, while the rest still load.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Try
            processName = CStr(info.GetValue("processName", GetType(String)))
        Catch ex As Exception
            processName = Nothing
        End Try
        Try
            processID = CStr(info.GetValue("processID", GetType(String)))
        Catch ex As Exception
            processID = Nothing
        End Try
        Try
            processParentID = CStr(info.GetValue("processParentID", GetType(String)))
        Catch ex As Exception
            processParentID = Nothing
        End Try
        Try
            N1 = CLng(info.GetValue("N1", GetType(Int64)))
        Catch ex As Exception
            N1 = 0
        End Try
        Try
            N2 = CLng(info.GetValue("N2", GetType(Int64)))
        Catch ex As Exception
            N2 = 0
        End Try
        Try
            D1 = CLng(info.GetValue("D1", GetType(Int64)))
        Catch ex As Exception
            D1 = 0
        End Try
        Try
            D2 = CLng(info.GetValue("D2", GetType(Int64)))
        Catch ex As Exception
            D2 = 0
        End Try
        Try
            processCPUPercent = CDbl(info.GetValue("processCPUPercent", GetType(Double)))
        Catch ex As Exception
            processCPUPercent = 0
        End Try
        Try
            processBytes = CLng(info.GetValue("processBytes", GetType(Int64)))
        Catch ex As Exception
            processBytes = 0
        End Try
    End Sub


    ''' <summary>
    ''' Key names here must match those read in the constructor; processCPUPercent is stored as
    ''' Double, and the counters and byte count as Int64.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        info.AddValue("processName", processName)
        info.AddValue("processID", processID)
        info.AddValue("processParentID", processParentID)
        info.AddValue("N1", N1)
        info.AddValue("N2", N2)
        info.AddValue("D1", D1)
        info.AddValue("D2", D2)
        info.AddValue("processCPUPercent", processCPUPercent)
        info.AddValue("processBytes", processBytes)
    End Sub
End Class

''' <summary>
''' XmlInclude lets XmlSerializer recognise CRProcessInfo items inside this untyped CollectionBase
''' list.
''' </summary>
<Serializable(), Xml.Serialization.XmlInclude(GetType(CRProcessInfo))> Public Class CRProcessInfoCollection
    Inherits CollectionBase
    ''' <summary>
    ''' DirectCast throws InvalidCastException for any object other than a CRProcessInfo, so this
    ''' overload adds only that type.
    ''' </summary>
    Public Sub Add(ByVal Value As Object)
        InnerList.Add(DirectCast(Value, CRProcessInfo))
    End Sub

    ''' <summary>
    ''' Returns the same reference it stored, so a caller can add an entry and keep editing it in
    ''' one step.
    ''' </summary>
    Public Function Add(ByVal Value As CRProcessInfo) As CRProcessInfo
        Dim x As CRProcessInfo
        x = Value
        InnerList.Add(x)
        Return x
    End Function

    Public Function ProcessCount() As Integer
        Return InnerList.Count
    End Function

    ''' <summary>
    ''' The index is positional and zero based; a value outside 0 to Count minus one throws from the
    ''' underlying list.
    ''' </summary>
    Default Public Property Item(ByVal idx As Integer) As CRProcessInfo
        Get
            Return DirectCast(InnerList(idx), CRProcessInfo)
        End Get
        Set(ByVal Value As CRProcessInfo)
            InnerList(idx) = Value
        End Set
    End Property

    ''' <summary>
    ''' Linear search by processID that does not stop at a match, so with duplicate IDs the last one
    ''' wins: distinct entries with IDs "7", "9", "7" give index 2. No match returns Nothing.
    ''' </summary>
    Public Function ItemData(ByVal Index As String) As CRProcessInfo
        Dim x As Integer = -1
        Dim y As CRProcessInfo
        For Each y In InnerList
            If y.processID = Index Then
                x = InnerList.IndexOf(y)
            End If
        Next
        If x < 0 Then
            Return Nothing
        End If
        y = DirectCast(InnerList(x), CRProcessInfo)
        Return y
    End Function

    ''' <summary>
    ''' Writes CPUPerc straight into processCPUPercent of the first entry whose processID equals
    ''' Index, then stops; an unknown ID changes nothing.
    ''' </summary>
    Public Sub SetSystemIdleTime(ByVal Index As String, ByVal CPUPerc As Double)
        Dim y As CRProcessInfo
        For Each y In InnerList
            If y.processID = Index Then
                y.processCPUPercent = CPUPerc
                Exit Sub
            End If
        Next

    End Sub

    ''' <summary>
    ''' Only the first matching ID is updated: lCPU goes to N1, timeSlice to D1, and lMem overwrites
    ''' processBytes.
    ''' </summary>
    Public Sub SetCPUAndMemory1(ByVal Index As String, ByVal lMem As Int64, ByVal lCPU As Int64, ByVal timeSlice As Int64)
        Dim y As CRProcessInfo
        For Each y In InnerList
            If y.processID = Index Then
                y.N1 = lCPU
                y.D1 = timeSlice
                y.processBytes = lMem
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills the second pair, N2 and D2, so processBytes ends up holding whichever of the two calls
    ''' ran last.
    ''' </summary>
    Public Sub SetCPUAndMemory2(ByVal Index As String, ByVal lMem As Int64, ByVal lCPU As Int64, ByVal timeSlice As Int64)
        Dim y As CRProcessInfo
        For Each y In InnerList
            If y.processID = Index Then
                y.N2 = lCPU
                y.D2 = timeSlice
                y.processBytes = lMem
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' IndexOf compares with Equals, which CRProcessInfo does not override, so the match is by
    ''' reference and the returned item is the object passed in.
    ''' </summary>
    Public Function ItemData(ByVal prc As CRProcessInfo) As CRProcessInfo
        Dim x As Integer
        x = InnerList.IndexOf(prc)
        Return DirectCast(InnerList(x), CRProcessInfo)
    End Function

    Public Function IndexOf(ByVal prc As CRProcessInfo) As Integer
        Return InnerList.IndexOf(prc)
    End Function

    Public Sub Remove(ByVal prc As CRProcessInfo)
        InnerList.Remove(prc)
    End Sub

    ''' <summary>
    ''' Uses the same last-match search as ItemData(String), then removes and returns that entry;
    ''' with no matching ID it returns Nothing and leaves the list unchanged.
    ''' </summary>
    Public Function Remove(ByVal Index As String) As CRProcessInfo
        Dim x As Integer = -1
        Dim y As CRProcessInfo
        For Each y In InnerList
            If y.processID = Index Then
                x = InnerList.IndexOf(y)
            End If
        Next
        If x < 0 Then
            Return Nothing
        End If
        y = DirectCast(InnerList(x), CRProcessInfo)
        If Not y Is Nothing Then
            InnerList.Remove(y)
        End If

        Return y
    End Function

    ''' <summary>
    ''' Removes by value from InnerList rather than by position; an out-of-range Index throws before
    ''' anything is removed.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        Dim x As CRProcessInfo
        x = DirectCast(InnerList(Index), CRProcessInfo)
        If Not x Is Nothing Then
            InnerList.Remove(x)
        End If
    End Sub
End Class

<Serializable()> Public Class CRSystemInfoObject
    Implements ISerializable

    Public ProcessInformation As CRProcessInfoCollection = Nothing
    Public ActiveProcessDataTable As DataTable = Nothing
    Public SystemInformation As String = ""

    Public DNSName As String = ""
    Public IPAddress As String = ""

    Public Sub New()

    End Sub

    ''' <summary>
    ''' On any read failure each field falls back to its declared default: Nothing for the
    ''' collection and the table, empty for the strings.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Try
            ProcessInformation = New CRProcessInfoCollection
            ProcessInformation = DirectCast(info.GetValue("ProcessInformation", GetType(CRProcessInfoCollection)), CRProcessInfoCollection)
        Catch ex As Exception
            ProcessInformation = Nothing
        End Try
        Try
            ActiveProcessDataTable = New DataTable
            ActiveProcessDataTable = DirectCast(info.GetValue("ActiveProcessDataTable", GetType(DataTable)), DataTable)
        Catch ex As Exception
            ActiveProcessDataTable = Nothing
        End Try
        Try
            SystemInformation = CStr(info.GetValue("SystemInformation", GetType(String)))
        Catch ex As Exception
            SystemInformation = ""
        End Try
        Try
            DNSName = CStr(info.GetValue("DNSName", GetType(String)))
        Catch ex As Exception
            DNSName = ""
        End Try
        Try
            IPAddress = CStr(info.GetValue("IPAddress", GetType(String)))
        Catch ex As Exception
            IPAddress = ""
        End Try
    End Sub

    ''' <summary>
    ''' Nested objects are handed to the formatter, which writes the collection and its
    ''' CRProcessInfo items through their own Serializable support.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        info.AddValue("ProcessInformation", ProcessInformation)
        info.AddValue("ActiveProcessDataTable", ActiveProcessDataTable)
        info.AddValue("SystemInformation", SystemInformation)
        info.AddValue("DNSName", DNSName)
        info.AddValue("IPAddress", IPAddress)
    End Sub
End Class
