''' <summary>
''' Holds the node text, tag and relative path of an entry, and Nodes starts as an empty ArrayList
''' for each instance.
''' </summary>
Public Class VISDirectoryInfo
    Public Node As String = ""
    Public Tag As String = ""
    Public RelativePath As String
    Public Nodes As New ArrayList
End Class
