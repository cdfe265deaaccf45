' Framework panel subclass whose public panelManager field raises events to Handles clauses.
Option Strict Off
Option Explicit On
Imports RSI.Framework.UI
Imports RSI.Framework.Shell

Friend Class BaseQueryManagerPanel
    Inherits RSI.Framework.UI.Panel

    Public WithEvents panelManager As PanelManager
End Class
