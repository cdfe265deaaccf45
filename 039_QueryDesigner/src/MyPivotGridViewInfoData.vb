' Grid data object whose only change is that CreateViewInfo returns MyPivotGridViewInfo, linking
' the control to the Tab handling.
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.XtraPivotGrid.ViewInfo

Public Class MyPivotGridViewInfoData
    Inherits PivotGridViewInfoData

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal control As IViewInfoControl)
        MyBase.New(control)
    End Sub

    Protected Overrides Function CreateViewInfo() As PivotGridViewInfo
        Return New MyPivotGridViewInfo(Me)
    End Function

End Class
