' Shows a status line and a percentage bar during long work and lets the caller poll for
' cancellation. The caller sets LabelText and PercentValue as work proceeds and checks
' IsCancelled; the Cancel button or closing the window sets the flag, and each Load clears it.
Imports System.ComponentModel

Public Class ProgressHost
    Inherits System.Windows.Forms.Form

    Private CancelFlag As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Property LabelText() As String
        Get
            Return lblStatusText.Text
        End Get
        Set(ByVal Value As String)
            lblStatusText.Text = Value
        End Set
    End Property

    Public Property PercentValue() As Integer
        Get
            Return ProgressBar.Value
        End Get
        Set(ByVal Value As Integer)
            ' Input is clamped to 0..100 first, so 150 shows as 100 and -5 as 0.
            If Value > 100 Then
                Value = 100
            End If
            If Value < 0 Then
                Value = 0
            End If
            ProgressBar.Value = Value
        End Set
    End Property

    Public ReadOnly Property IsCancelled() As Boolean
        Get
            Return CancelFlag
        End Get
    End Property

    Public Sub CloseWindow()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        CancelFlag = True
    End Sub

    Private Sub ProgressHost_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CancelFlag = False
    End Sub


    ''' <summary>
    ''' Closing by any route counts as cancel, so a polling loop stops once the window is gone.
    ''' </summary>
    Private Sub ProgressHost_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        CancelFlag = True
    End Sub
End Class
