Partial Class UserControl
    Inherits RSI.Framework.UI.UserControl

End Class
