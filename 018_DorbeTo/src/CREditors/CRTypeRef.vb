' Holder tying a type string to an assembly, its name, a root type name, and parent and child
' System.Type values; it has no behavior and is not serializable.
Imports VIS.CodingWindow
Imports VIS.CodingWindow.TextEditor.Document

Namespace CREditors
Public Class CRTypeRef
    Public RootTypeName As String
    Public Assem As Reflection.Assembly
    Public AssemName As String
    Public TypeString As String '  eg   System.INET.Sockets.Socket
    Public ChildType As System.Type
    Public ParentType As System.Type
End Class
End Namespace
