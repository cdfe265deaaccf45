' Lets a string property be edited in a modal rich-text popup from a property grid. Text
' containing "{" is loaded as RTF and any other text as plain text. The popup's RTF output is
' returned only when the popup reports success; otherwise the incoming value comes back unchanged.
Imports System.Drawing.Design

Namespace Documents
Public Class UITypeEditor_RTFTextEditor
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(Context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(context As System.ComponentModel.ITypeDescriptorContext, provider As System.IServiceProvider, value As Object) As Object
        Dim s As String
        Dim ted As New BrasaZa.TextEditorPopup
        s = CType(value, String)
        Dim temp As String
        temp = ""
        temp = CType(value, String)
        ' For example, "{\rtf1 ...}" goes to RTFValue and "Hello" goes to TextValue, while Nothing
        ' falls to the plain-text branch.
        If temp IsNot Nothing AndAlso temp.Contains("{") Then
            ted.RTFValue = CType(value, String)

        Else
            ted.TextValue = CType(value, String)
        End If
        ted.ShowDialog()
        ' After the popup is cancelled, s still holds the original value, so the property is left
        ' as it was.
        If ted.Status = True Then
            s = ted.RTFValue
        End If
        ted.Dispose()

        Return s
    End Function

    Public Overrides Function GetPaintValueSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return False
    End Function
End Class
End Namespace
