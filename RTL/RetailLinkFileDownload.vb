''' <summary>One report that a RetailLink step downloads: where to, whether to unzip it, what to do with it and
''' what to put before its file name (the job documentation lists them).</summary>
Public Class RetailLinkFileDownload
    Public Property ReportName() As String = ""
    Public Property DownloadFolder() As String = ""
    Public Property AutoUnzipTheFile() As Boolean
    Public Property DownloadType() As String = ""
    Public Property PrependReportNameWith() As String = ""
End Class
