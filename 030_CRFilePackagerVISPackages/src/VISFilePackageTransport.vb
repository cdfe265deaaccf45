' Serializable holder pairing package bytes in a MemoryStream with the selected job path, domain
' and name.
Imports System
Imports System.IO

<Serializable()> _
Public Class VISFilePackageTransport

#Region "Public Data"
  Public ms As MemoryStream = Nothing

  Public SelectedJobPath As String
  Public SelectedAppDomain As String
  Public SelectedJobName As String
#End Region

End Class
