' Stand-in for WMI (System.Management), which Mono does not implement: the types and members that 024
' (CRManagement.CRManagementTools) calls. A searcher answers "SELECT * FROM <class>" for the classes 024 queries, with
' the properties it reads, taken from this machine when Get is called (Machine.vb). As in WMI, property names are
' not case-sensitive, and reading a property that the instance does not hold throws.
Imports System.Collections.Generic
Imports System.Text.RegularExpressions

Public Class ConnectionOptions
End Class

''' <summary>The namespace searched; the stand-in serves this machine's root\cimv2 only.</summary>
Public Class ManagementScope
    Public Sub New(ByVal path As String, ByVal options As ConnectionOptions)
    End Sub
End Class

Public Class ObjectQuery
    Friend ReadOnly QueryString As String

    Public Sub New(ByVal query As String)
        QueryString = query
    End Sub
End Class

Public Class ManagementObjectSearcher
    Private ReadOnly m_Query As ObjectQuery

    Public Sub New(ByVal scope As ManagementScope, ByVal query As ObjectQuery)
        m_Query = query
    End Sub

    ''' <summary>The instances of the class the query names, read now.</summary>
    Public Function [Get]() As ManagementObjectCollection
        Dim m As Match = Regex.Match(m_Query.QueryString, "^\s*SELECT\s+\*\s+FROM\s+(\w+)\s*$", RegexOptions.IgnoreCase)
        If Not m.Success Then Throw New NotSupportedException("Only SELECT * FROM <class> is answered: " & m_Query.QueryString)
        Return New ManagementObjectCollection(Machine.Instances(m.Groups(1).Value))
    End Function
End Class

Public Class ManagementObjectCollection
    Implements IEnumerable, IDisposable

    Private ReadOnly m_Items As New List(Of ManagementObject)

    Friend Sub New(ByVal instances As List(Of Dictionary(Of String, Object)))
        For Each i As Dictionary(Of String, Object) In instances
            m_Items.Add(New ManagementObject(i))
        Next
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return m_Items.GetEnumerator()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Items.Clear()
    End Sub
End Class

Public Class ManagementObject
    Private ReadOnly m_Properties As Dictionary(Of String, Object)

    Friend Sub New(ByVal properties As Dictionary(Of String, Object))
        m_Properties = properties
    End Sub

    Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
        Get
            Return m_Properties(propertyName)
        End Get
    End Property
End Class
