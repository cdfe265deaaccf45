Namespace LanreVex
Partial Public Class Security
End Class
End Namespace
