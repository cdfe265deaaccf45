' The query designer's own Form type; it adds nothing to the framework form.
Option Strict On
Public Class Form
    Inherits RSI.Framework.UI.Form

End Class
