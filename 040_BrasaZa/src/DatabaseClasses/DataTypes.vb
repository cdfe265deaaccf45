' Property-grid editors that open a modal dialog to edit a string value. Each EditValue converts
' the incoming value with CStr, preloads the dialog with it, shows the dialog and then checks its
' Status. It returns the dialog's result only when Status is True. Otherwise it returns the
' original string unchanged. Both editors report no paint-value support, so the grid draws no
' preview beside the value.
Namespace DatabaseClasses
Public Class UITypeEditor_GetDataType
    Inherits System.Drawing.Design.UITypeEditor

    Public Overloads Overrides Function GetEditStyle(ByVal Context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return System.Drawing.Design.UITypeEditorEditStyle.Modal
    End Function

    Public Overloads Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        Dim _Selection As New DataTypesSelect
        Dim _RetVal As String

        ' Starting from the original value means that a cancelled dialog hands back exactly what
        ' came in.
        _RetVal = CStr(value)
        _Selection.SelectedItem = CStr(value)

        _Selection.ShowDialog()
        ' Any outcome other than a True Status keeps the incoming value.
        If _Selection.Status Then
            _RetVal = _Selection.SelectedItem
        End If
        _Selection.Dispose()
        Return _RetVal
    End Function

    Public Overloads Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return False
    End Function
End Class

Public Class UITypeEditor_RTFTextEditor
    Inherits System.Drawing.Design.UITypeEditor

    Public Overloads Overrides Function GetEditStyle(ByVal Context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return System.Drawing.Design.UITypeEditorEditStyle.Modal
    End Function

    Public Overloads Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        Dim _Editor As New TextEditorPopup
        Dim _RetVal As String
        Dim test_value As String = ""

        _RetVal = CStr(value)

        test_value = CStr(value)
        ' CStr of Nothing gives Nothing, so the null test comes first. A value containing "{" goes
        ' to RTFValue, which falls back to plain text if loading fails. Any other value, such as
        ' "abc", goes to TextValue.
        If test_value IsNot Nothing AndAlso test_value.Contains("{") = True Then
            _Editor.RTFValue = CStr(value)
        Else
            _Editor.TextValue = CStr(value)
        End If
        _Editor.ShowDialog()
        If _Editor.Status Then
            ' The result is always read back as RTF markup, so plain text that went in comes back
            ' as RTF after OK.
            _RetVal = _Editor.RTFValue
        End If
        _Editor.Dispose()
        Return _RetVal
    End Function

    Public Overloads Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return False
    End Function

End Class
End Namespace
