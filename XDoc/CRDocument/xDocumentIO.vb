Imports System.IO
Imports System.Text
Imports System.Xml.Serialization

Namespace CRDocument

    ''' <summary>Saves a job design to its XML design file and reads it back; writes text files (generated code).</summary>
    Public Class xDocumentIO

        Private Shared ReadOnly Serializer As New XmlSerializer(GetType(XDocument))

        ''' <summary>Writes the design as XML to FileName.</summary>
        Public Sub SerializeDocToFile(ByVal Doc As XDocument, ByVal FileName As String)
            Using w As New StreamWriter(FileName, False, New UTF8Encoding(False))
                Serializer.Serialize(w, Doc)
            End Using
            Doc.DocumentChanged = False
        End Sub

        ''' <summary>Reads a design from its XML file; Nothing when the file is missing or is not a design.</summary>
        Public Function DeserializeDocFromFile(ByVal FileName As String) As XDocument
            If Not File.Exists(FileName) Then Return Nothing
            Try
                Using r As New StreamReader(FileName)
                    Return Attach(CType(Serializer.Deserialize(r), XDocument))
                End Using
            Catch ex As InvalidOperationException
                Return Nothing
            End Try
        End Function

        Private Shared Function Attach(ByVal Doc As XDocument) As XDocument
            For Each o As CRObjectIcon In Doc.CRObjectArray
                o.Document = Doc
            Next
            Doc.DocumentChanged = False
            Return Doc
        End Function

        ''' <summary>Writes Text to FileName, replacing it.</summary>
        Public Sub DumpTextToFile(ByVal FileName As String, ByVal Text As String)
            Dim dir As String = Path.GetDirectoryName(Path.GetFullPath(FileName))
            If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
            File.WriteAllText(FileName, Text)
        End Sub
    End Class

End Namespace
