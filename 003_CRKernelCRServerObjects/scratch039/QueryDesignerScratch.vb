' SCRATCH, to go once 039 builds (see QueryDesignerScratch.vbproj): the names of 039's classes that 003 calls, with
' the members it calls. None of them does 039's work: each call says that 039 is not in the build yet.
Public Class AlertEmailConfiguration
    Public SMTPServer, UserName, Password, Port, SendFrom, DisplayAs, SubjectLine As String
End Class

Public Class AlertEmailConfigurationFiles
    Public Sub New()
        Throw New NotSupportedException(Missing)
    End Sub
    Public Property ConfigSettings As AlertEmailConfiguration
    Public Property HeaderHTML As String
    Public Property BodyHTML As String
    Public Property FooterHTML As String
    Public Sub WriteConfigFile()
    End Sub
    Public Sub SaveHTMLTemplateCode(ByVal HeaderHTML As String, ByVal BodyHTML As String, ByVal FooterHTML As String)
    End Sub
    Public Sub Cleanup()
    End Sub
    Friend Const Missing As String = "The query designer (039) is not in the build yet."
End Class

Public Class AlertEmailBuilder
    Public Sub New(ByVal owner As Object)
        Throw New NotSupportedException(AlertEmailConfigurationFiles.Missing)
    End Sub
    Public Sub SetSMTPConnectionInfo(ByVal server As String, ByVal user As String, ByVal pwd As String, ByVal port As String, ByVal from As String, ByVal displayAs As String, ByVal subject As String)
    End Sub
    Public Function SendAlertEmail(ByVal body As String, ByVal plain As String, ByVal subject As String) As String
        Return Nothing
    End Function
End Class

Namespace Documents
    Public Class DatasetDocument
        Public Property DesignName As String
    End Class

    Public Class DatasetDocumentManager
        Public Sub New()
            Throw New NotSupportedException(AlertEmailConfigurationFiles.Missing)
        End Sub
        Public Property Document As DatasetDocument
        Public Function DeserializeFromText(ByVal XMLText As String) As DatasetDocument
            Return Nothing
        End Function
    End Class

    Public Class DatasetJobCompiler
        Public Enum InstanceLocations
            Cache
        End Enum
        Public Enum CodeTypes
            Cache
        End Enum
        Public Property Document As DatasetDocument
        Public Property InstanceLocation As InstanceLocations
        Public Property LastCodeRun As String
        Public Property ErrorString As String
        Public Function GenerateCode(ByVal file As String, ByVal dir As String, ByVal kind As CodeTypes, ByVal codeStore As String, ByVal user As String, ByVal job As String, ByVal assemblies As String) As Boolean
            Throw New NotSupportedException(AlertEmailConfigurationFiles.Missing)
        End Function
    End Class
End Namespace
