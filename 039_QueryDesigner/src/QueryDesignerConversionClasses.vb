' Plain data holders with public fields and defaults; the Reports and Fields lists are untyped
' ArrayLists, so callers must cast each item when reading it back.
Imports DevExpress.Utils.Controls
Imports DevExpress.Utils

Public Class ConversionAttributes
    Public Reports As New ArrayList
End Class

Public Class ConversionReport
    Public TabIndex As Integer = -1
    Public Fields As New ArrayList
End Class

Public Class ConversionField
    Public FieldName As String = ""
    Public Caption As String = ""
    Public FormatString As String = ""
    Public IsVisible As Boolean = True
    Public VisibleIndex As Integer = 0
    Public FormatType As DevExpress.Utils.FormatType = DevExpress.Utils.FormatType.None
End Class
