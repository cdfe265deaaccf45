Imports System.IO

' A fresh folder under the temp path for each test, deleted after it.
Public MustInherit Class TempFolderTest
    Implements IDisposable

    Protected ReadOnly m_Dir As String = Path.Combine(Path.GetTempPath(), "srvlib_" & Guid.NewGuid().ToString("N"))

    Protected Sub New()
        Directory.CreateDirectory(m_Dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(m_Dir, True)
    End Sub

End Class
