Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' A small XML file of personal values kept beside the program, such as the last date range of
''' the forecast accuracy report. The values are set through ConfigSettings and written by
''' WriteConfigFile.
''' </summary>
Public Class PersonalizationValuesFile

    Private m_Filename As String
    Private m_ConfigSettings As PersonalizationValues

    Public Sub New(ByVal FileName As String)
        m_Filename = FileName
        m_ConfigSettings = New PersonalizationValues
    End Sub

    Public ReadOnly Property ConfigSettings() As PersonalizationValues
        Get
            Return m_ConfigSettings
        End Get
    End Property

    ''' <summary>
    ''' Replaces the file. Returns False when it cannot be written.
    ''' </summary>
    Public Function WriteConfigFile() As Boolean
        Try
            Using fs As New FileStream(m_Filename, FileMode.Create, FileAccess.Write, FileShare.None)
                Dim s As New XmlSerializer(GetType(PersonalizationValues))
                s.Serialize(fs, m_ConfigSettings)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The file is open only while it is written, so there is no handle left to release; the
    ''' values are dropped.
    ''' </summary>
    Public Sub Cleanup()
        m_ConfigSettings = Nothing
    End Sub

End Class

''' <summary>
''' The values of a PersonalizationValuesFile, as they stand in the XML.
''' </summary>
Public Class PersonalizationValues
    Public Value1 As String = ""
    Public Value2 As String = ""
End Class
