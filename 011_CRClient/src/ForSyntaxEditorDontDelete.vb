''' <summary>
''' Declares an empty public class with no fields, methods or members.
''' </summary>
Public Class ForSyntaxEditorDontDelete

End Class
