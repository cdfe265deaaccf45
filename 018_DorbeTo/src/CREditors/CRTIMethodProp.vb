' Serializable record pairing a member name with the name of its return type.
Namespace CREditors
<Serializable()> _
Public Class CRTIMethodProp
    Public Name As String
    Public ReturnTypeName As String
End Class
End Namespace
