' Shows the client's license status, taken from shared globals, next to an image chosen by process
' bitness, either as a splash or as a dialog. The constructor flag sets which buttons show and the
' window height before the form loads. On load the status label is filled from the shared
' capability code and the activation text. Timer ticks and clicks on most controls close the
' window, and one button opens the license viewer modally.
Imports CRClient.Globals

Public Class Splash

    ' declare a public boolean, default will be set to true to allow the form to 
    ' show client trial licensing info
    Public AsSplash As Boolean

    Public Sub New(ByVal ShowAsSplash As Boolean)
        InitializeComponent()
        AsSplash = ShowAsSplash
        ' Splash mode hides both buttons and uses the shorter height of 320; dialog mode shows
        ' them, drops TopMost and uses 400.
        If AsSplash Then
            Me.btnViewLicense.Visible = False
            Me.btnClose.Visible = False
            Me.Height = 320
        Else
            Me.btnViewLicense.Visible = True
            Me.btnClose.Visible = True
            Me.TopMost = False
            Me.Height = 400
        End If

        Dim path As String
        path = System.AppDomain.CurrentDomain.BaseDirectory
        ' Adds a trailing backslash so file names can be appended directly, e.g. "C:\App" becomes
        ' "C:\App\".
        If path.Chars(path.Length - 1) <> "\" Then path &= "\"
        Try

            ' IntPtr.Size is 8 in a 64-bit process and 4 in a 32-bit one. If the file is absent or
            ' fails to load, the picture box keeps its designer image.
            If IntPtr.Size = 8 Then
                If System.IO.File.Exists(path & "DesignerSplash64.jpg") Then
                    PictureBox1.Image = Image.FromFile(path & "DesignerSplash64.jpg")
                End If
            Else
                If System.IO.File.Exists(path & "DesignerSplash32.jpg") Then
                    PictureBox1.Image = Image.FromFile(path & "DesignerSplash32.jpg")
                End If
            End If

        Catch ex As System.Exception

        End Try

    End Sub

    Private Sub Splash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' With no activation text set, the label keeps its designer text.
        If ClientActivated IsNot Nothing Then
            Me.lblActivated.Text = ClientActivated
        End If

        ' A capability code not listed here leaves the status label unchanged.
        Select Case ClientCapability
            Case 10
                Me.lblStatus.Text = "Enterprise License"

            Case 20
                Me.lblStatus.Text = "Professional License"

            Case 30
                Me.lblStatus.Text = "Standard License"

            Case 70
                Me.lblStatus.Text = "Home License"

            Case 40
                ' Zero days left still shows a countdown; only negative values switch to the
                ' registration text.
                If ClientTrialDaysLeft >= 0 Then
                    Me.lblStatus.Text = "Trial License - Days remaining: " & ClientTrialDaysLeft
                Else
                    Me.lblStatus.Text = "Trial License - To register, e-mail us at register@vendor.example"
                End If

            Case 50
                Me.lblStatus.Text = "Trial License - To register, e-mail us at register@vendor.example"

            Case 60
                Me.lblStatus.Text = "Trial License - To register, e-mail us at register@vendor.example"

        End Select

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Close()
    End Sub

    Private Sub Panel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The handler's name differs from the control it handles; it closes the window on clicks on
    ''' the activation label.
    ''' </summary>
    Private Sub lblSerialNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblActivated.Click
        Me.Close()
    End Sub

    Private Sub lblStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblStatus.Click
        Me.Close()
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        Me.Close()
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        Me.Close()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Me.Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnViewLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewLicense.Click
        ' ShowDialog blocks here until the license viewer is closed.
        Dim frmLicInfo As New ViewLicense()

        frmLicInfo.ShowDialog()
        frmLicInfo = Nothing

    End Sub
End Class
