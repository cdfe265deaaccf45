Imports System.Windows.Forms


Public Class ReportPropertiesForm

#Region "Attributes and Properties"

    ''' <summary>
    ''' Only builds the designer layout; this class adds no behaviour of its own.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region

End Class
