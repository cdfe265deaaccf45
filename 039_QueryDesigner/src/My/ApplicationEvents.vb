Namespace My

    Partial Friend Class MyApplication

        ''' <summary>The sign-on the main window is opened with.</summary>
        Private m_SignOn As NorteVo.ValidateUserHelper

        ''' <summary>No window opens until the user has signed on; a cancelled sign-on ends the program.</summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Dim f As New SignOnForm
            If f.ShowDialog() = DialogResult.OK Then
                m_SignOn = f.SignOn
            Else
                e.Cancel = True
            End If
        End Sub

    End Class

End Namespace
