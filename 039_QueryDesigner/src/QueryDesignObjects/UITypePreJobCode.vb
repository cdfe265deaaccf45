' Supplies a modal property-grid editor for a calculation-code property. When the edited object is
' a FileStructure, EditValue reads its Calculation text. Whatever the input or the object, the
' value handed back to the grid is the fixed string "Code...".
Imports System.Drawing.Design
Imports System.ComponentModel

Namespace QueryDesignObjects
Public Class UITypePreJobCode
    Inherits UITypeEditor


    Public Sub New()

    End Sub
    Public Overrides Function GetEditStyle(Context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle

        Return UITypeEditorEditStyle.Modal

    End Function


    Public Overrides Function EditValue(context As System.ComponentModel.ITypeDescriptorContext, provider As System.IServiceProvider, value As Object) As Object
        Dim fs As DBInstance.DatabaseClasses.FileStructure
        ' If the edited instance is any other type, this block is skipped and the same fixed
        ' string is returned.
        If TypeOf context.Instance Is DBInstance.DatabaseClasses.FileStructure Then
            fs = CType(context.Instance, DBInstance.DatabaseClasses.FileStructure)
            Dim pjc As String = fs.Calculation
            Try
                Exit Try
            Catch ex As Exception
                Exit Try
            End Try

        End If

        ' The grid stores this return value as the new property value, so after any edit the
        ' property reads "Code...".
        Return "Code..."
    End Function

    Public Overrides Function GetPaintValueSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return False
    End Function
End Class
End Namespace
