''' <summary>
''' Holds four public fields describing a security object, and Clone copies each of them into a new
''' instance.
''' </summary>
Public Class SecurityObject
    ''' <summary>
    ''' The string fields start empty rather than Nothing.
    ''' </summary>
    Public ObjectId As Integer = -1
    Public ObjectType As String = ""
    Public ObjectName As String = ""
    Public ObjectDesc As String = ""

    Public Function Clone() As SecurityObject
        Dim obj As New SecurityObject
        obj.ObjectId = Me.ObjectId
        obj.ObjectType = Me.ObjectType
        obj.ObjectName = Me.ObjectName
        obj.ObjectDesc = Me.ObjectDesc
        Return obj
    End Function
End Class
