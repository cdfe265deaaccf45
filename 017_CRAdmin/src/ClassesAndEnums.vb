''' <summary>
''' Holds a label, an image index and a callback for one trigger entry, with the callback assigned
''' separately from construction; the enum lists location choices for a tooltip.
''' </summary>
Public Class TriggerListItem
    ''' <summary>
    ''' Any method with an event-handler shape of sender and EventArgs can be stored as Action.
    ''' </summary>
    Delegate Sub OnAction(ByVal sender As Object, ByVal e As EventArgs)
    Private _Display As String
    Private _ImageIndex As Integer
    Private _Action As OnAction
    Public Property Display() As String
        Get
            Return _Display
        End Get
        Set(ByVal value As String)
            _Display = value
        End Set
    End Property
    Public Property ImageIndex() As Integer
        Get
            Return _ImageIndex
        End Get
        Set(ByVal value As Integer)
            _ImageIndex = value
        End Set
    End Property
    Public Property Action() As OnAction
        Get
            Return _Action
        End Get
        Set(ByVal value As OnAction)
            _Action = value
        End Set
    End Property
    ''' <summary>
    ''' Action is not set here and stays Nothing until assigned through its property.
    ''' </summary>
    Public Sub New(ByVal display As String, ByVal imgindex As Integer)
        Me.Display = display
        Me.ImageIndex = imgindex
    End Sub

End Class

Public Enum ToolTipLocation
    Auto
    MousePointer
    CustomScreen
    CustomClient
End Enum
