Option Explicit On
Option Strict Off
''' <summary>
''' Adds no code. Its base class, baseForm, is set in the designer half.
''' </summary>
Friend Class frmBookSaveValidation

End Class
