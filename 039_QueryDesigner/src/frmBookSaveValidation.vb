Option Explicit On
Option Strict Off
''' <summary>
''' Adds no code. Its base class, the query designer's Form, is set in the designer half.
''' </summary>
Friend Class frmBookSaveValidation

End Class
