''' <summary>
''' Bundles a DataObject with a grid name string; the constructor stores both as given, and both
''' fields stay publicly writable.
''' </summary>
Public Class GridCopyObject
    Public Data As DataObject
    Public FromGrid As String

    Sub New(ByVal d As DataObject, ByVal fGrid As String)
        Me.Data = d
        Me.FromGrid = fGrid
    End Sub

End Class
