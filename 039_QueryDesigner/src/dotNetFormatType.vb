''' <summary>
''' Holds one format option: a sample string, a format type name, a format string, and test data to
''' format.
''' </summary>
Public Class dotNetFormatType
    Public SampleString As String
    Public FormatType As String
    Public FormatString As String
    Public TestData As Object
    Sub New(ByVal Sample As String, ByVal Formatter As String, ByVal FormatterType As String, ByVal data As Object)
        SampleString = Sample
        FormatType = FormatterType
        FormatString = Formatter
        TestData = data
    End Sub
End Class
