Namespace Global.Microsoft.VisualBasic.XML

    ''' <summary>The framework's XML text helpers, under the namespace its callers name.</summary>
    Public NotInheritable Class Util

        Private Sub New()
        End Sub

        ''' <summary>The text without its CDATA markers: "&lt;![CDATA[5]]&gt;" gives "5"; other text is returned as it is.</summary>
        Public Shared Function CdataStrip(ByVal Text As String) As String
            If Text Is Nothing Then Return ""
            Return Text.Replace("<![CDATA[", "").Replace("]]>", "")
        End Function

    End Class

End Namespace
