' Serializable record pairing a type string with a Hashtable; neither field is filled here.
Namespace CREditors
<Serializable()> _
Public Class CRTypeImport
    Public TypeString As String
    Public ListMethods As Hashtable
End Class
End Namespace
