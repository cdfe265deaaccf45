Imports System.IO

Namespace CRDocument

    ''' <summary>
    ''' Text-file helpers of the server and the client (both import XDoc.CRDocument): the server's sample of a text
    ''' file (SENDSAMPLETEXTFILE).
    ''' </summary>
    Public Class TextHelperFunctions

        ''' <summary>
        ''' The first NumRecords lines of a text file read in the given encoding (the system's default when none is given),
        ''' fewer when the file is shorter.
        ''' </summary>
        Public Function GetSampleData(ByVal FileName As String, ByVal FileEncoding As System.Text.Encoding, ByVal NumRecords As Long) As String()
            Dim lines As New List(Of String)
            Using reader As New StreamReader(FileName, If(FileEncoding, System.Text.Encoding.Default))
                Dim line As String = reader.ReadLine()
                While line IsNot Nothing AndAlso lines.Count < NumRecords
                    lines.Add(line)
                    line = reader.ReadLine()
                End While
            End Using
            Return lines.ToArray()
        End Function

    End Class

End Namespace
