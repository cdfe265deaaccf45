Imports System.Xml.Serialization
Imports NorteVo

''' <summary>
''' Value type, so an assignment copies all three strings. Changing the copy leaves the original
''' unchanged.
''' </summary>
Public Structure AdjAndUser
    Dim Adjustment As String
    Dim Username As String
    Dim WHERE As String
End Structure

Public Delegate Sub PopupCancelEventHandler(ByVal sender As Object, ByVal e As PopupCancelEventArgs)
Public Delegate Sub PopupClosedEventHandler(ByVal sender As Object, ByVal e As PopupClosedEventArgs)

''' <summary>
''' Passed to a PopupCancelEventHandler before a popup closes; setting Cancel keeps it open.
''' </summary>
Public Class PopupCancelEventArgs
    Inherits System.ComponentModel.CancelEventArgs
End Class

''' <summary>
''' Passed to a PopupClosedEventHandler once a popup has closed.
''' </summary>
Public Class PopupClosedEventArgs
    Inherits System.EventArgs
End Class
