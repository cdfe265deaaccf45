''' <summary>
''' One favourite report: its folder (GroupName), name, server path, comment, place in the list (Ordinal) and
''' OwnershipType ("OWNER" for the user's own reports), which the constructor takes as ReportType.
''' </summary>
<Serializable()> _
Public Class FavoriteReportObject
    Public GroupName As String = ""
    Public OwnershipType As String = ""
    Public ReportName As String = ""
    Public ReportPath As String = ""
    Public Comment As String = ""
    Public Ordinal As Integer = 0

    Public Sub New()
    End Sub

    Public Sub New(ByVal GroupName As String, ByVal ReportType As String, ByVal ReportName As String, ByVal ReportPath As String, ByVal Comment As String, ByVal Ordinal As Integer)
        Me.GroupName = GroupName
        Me.OwnershipType = ReportType
        Me.ReportName = ReportName
        Me.ReportPath = ReportPath
        Me.Comment = Comment
        Me.Ordinal = Ordinal
    End Sub

    Public Function Clone() As FavoriteReportObject
        Return CType(Me.MemberwiseClone(), FavoriteReportObject)
    End Function
End Class
