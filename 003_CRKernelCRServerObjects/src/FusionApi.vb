Imports System.IO

''' <summary>
''' The global assembly cache's assemblies (GETCOMPONENTS), by display name. Under Mono the cache is the gac folder
''' beside the runtime's profile folder: gac\&lt;name&gt;\&lt;version&gt;_&lt;culture&gt;_&lt;key token&gt;\&lt;name&gt;.dll.
''' </summary>
Public Class FusionApi

    Public Function GetAssembliesArray() As ArrayList
        Dim list As New ArrayList
        Dim gac As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(Object).Assembly.Location), "..", "gac"))
        If Not Directory.Exists(gac) Then Return list
        For Each nameDir As String In Directory.GetDirectories(gac)
            For Each versionDir As String In Directory.GetDirectories(nameDir)
                Dim parts() As String = Path.GetFileName(versionDir).Split("_"c)
                If parts.Length < 3 Then Continue For
                list.Add(Path.GetFileName(nameDir) & ", Version=" & parts(0) & ", Culture=" & If(parts(1) = "", "neutral", parts(1)) & ", PublicKeyToken=" & parts(2))
            Next
        Next
        list.Sort()
        Return list
    End Function

End Class
