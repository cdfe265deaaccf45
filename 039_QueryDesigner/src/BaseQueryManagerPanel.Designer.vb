Partial Class BaseQueryManagerPanel
    Inherits RSI.Framework.UI.Panel

    Private components As System.ComponentModel.IContainer

    ' Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
