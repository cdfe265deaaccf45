' Declares the public PropertiesControl class with an empty body.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraVerticalGrid.Events

Public Class PropertiesControl

End Class
