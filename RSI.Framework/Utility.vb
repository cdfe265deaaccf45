Imports System.IO
Imports System.Xml

''' <summary>
''' The framework's helpers: settings kept as key/value pairs in XML files (the application's beside the program, the
''' user's under the user's application data folder), reading one node out of an XML text, and checking a value.
''' </summary>
Public NotInheritable Class Utility

    Private Sub New()
    End Sub

    Private Shared ReadOnly Property AppSettingsFile As String
        Get
            Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RSI.Framework.Settings.xml")
        End Get
    End Property

    Private Shared ReadOnly Property UserSettingsFile As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "RSI.Framework", "UserSettings.xml")
        End Get
    End Property

    Public Shared Sub SaveSetting(ByVal Key As String, ByVal Value As Object)
        WriteSetting(AppSettingsFile, Key, Value)
    End Sub

    Public Shared Sub SaveUserSetting(ByVal Key As String, ByVal Value As Object)
        WriteSetting(UserSettingsFile, Key, Value)
    End Sub

    ''' <summary>The application setting of that key, or "" when it was never saved.</summary>
    Friend Shared Function GetSetting(ByVal Key As String) As String
        Dim doc As XmlDocument = LoadSettings(AppSettingsFile)
        Dim node As XmlElement = FindSetting(doc, Key)
        Return If(node Is Nothing, "", node.GetAttribute("value"))
    End Function

    Private Shared Function LoadSettings(ByVal FileName As String) As XmlDocument
        Dim doc As New XmlDocument
        If File.Exists(FileName) Then
            doc.Load(FileName)
        Else
            doc.AppendChild(doc.CreateElement("settings"))
        End If
        Return doc
    End Function

    Private Shared Function FindSetting(ByVal doc As XmlDocument, ByVal Key As String) As XmlElement
        For Each node As XmlElement In doc.DocumentElement.SelectNodes("setting")
            If node.GetAttribute("key") = Key Then Return node
        Next
        Return Nothing
    End Function

    Private Shared Sub WriteSetting(ByVal FileName As String, ByVal Key As String, ByVal Value As Object)
        Dim doc As XmlDocument = LoadSettings(FileName)
        Dim node As XmlElement = FindSetting(doc, Key)
        If node Is Nothing Then
            node = doc.CreateElement("setting")
            node.SetAttribute("key", Key)
            doc.DocumentElement.AppendChild(node)
        End If
        node.SetAttribute("value", If(Value Is Nothing, "", Value.ToString))
        Directory.CreateDirectory(Path.GetDirectoryName(FileName))
        doc.Save(FileName)
    End Sub

    ''' <summary>
    ''' The first element of that name in the XML text: its inner XML (CDATA sections kept) when InnerXml is True, else
    ''' its text. "" when there is none.
    ''' </summary>
    Public Shared Function GetXMLNode(ByVal Xml As String, ByVal NodeName As String, ByVal InnerXml As Boolean) As String
        Dim doc As New XmlDocument
        doc.LoadXml(Xml)
        Dim nodes As XmlNodeList = doc.GetElementsByTagName(NodeName)
        If nodes.Count = 0 Then Return ""
        Return If(InnerXml, nodes(0).InnerXml, nodes(0).InnerText)
    End Function

    ''' <summary>Throws when Value is the invalid value given.</summary>
    Public Shared Sub CheckForInvalidValue(ByVal Value As Integer, ByVal InvalidValue As Integer)
        If Value = InvalidValue Then Throw New ArgumentException("Invalid value: " & Value)
    End Sub

End Class
