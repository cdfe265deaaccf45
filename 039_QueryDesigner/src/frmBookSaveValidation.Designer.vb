<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBookSaveValidation
    Inherits QueryDesigner.Form

End Class
