<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBookSaveValidation
    Inherits TemplateQueryDesigner.BaseForm.baseForm

End Class
