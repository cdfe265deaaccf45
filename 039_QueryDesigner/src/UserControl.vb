' The query designer's own UserControl type; it adds nothing to the framework control.
Option Strict On
Public Class UserControl
    Inherits RSI.Framework.UI.UserControl

End Class
