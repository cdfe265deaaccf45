Imports DevExpress.Utils.Serializing
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports System.Windows.Forms
Imports System
Imports DevExpress.Utils.Editors
Imports NorteVo

Namespace Documents

    ''' <summary>
    ''' This class is used to store a Label for a custom axis increment
    ''' </summary>
    <Serializable()>
    Public Class CustomAxisLabel
        ''' <summary>
        ''' Value is the axis position, and DisplayText is the label shown there.
        ''' </summary>
        Public Value As Double = 0.0
        Public DisplayText As String = ""
    End Class

End Namespace
