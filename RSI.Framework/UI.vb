Imports System.Windows.Forms

Namespace UI

    ''' <summary>The framework's window: the query designer's own Form derives from it.</summary>
    Public Class Form
        Inherits System.Windows.Forms.Form
    End Class

    ''' <summary>The framework's control: the query designer's own UserControl derives from it.</summary>
    Public Class UserControl
        Inherits System.Windows.Forms.UserControl
    End Class

    ''' <summary>A panel the shell shows in its work area (the query manager's panels derive from it).</summary>
    Public Class Panel
        Inherits System.Windows.Forms.UserControl
    End Class

End Namespace
