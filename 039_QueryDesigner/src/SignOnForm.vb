Imports NorteVo

''' <summary>
''' Signs the user on to the web service before the main window opens. The service's address is AppConfig's
''' WebServerDescriptorTemplate with the server name in place of %ServerName%; the last server and user are kept in
''' AppConfigDP.xml. A refused sign-on or an unreachable service is shown on this form, which stays open.
''' </summary>
Public Class SignOnForm

    Private m_SignOn As ValidateUserHelper

    ''' <summary>The accepted sign-on (URL, user, separator, worlds); Nothing until OK has succeeded.</summary>
    Public ReadOnly Property SignOn() As ValidateUserHelper
        Get
            Return m_SignOn
        End Get
    End Property

    Private Sub SignOnForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ac As New ForecastAppConfig
        txtServer.Text = ac.ConfigSettings.LastServer
        txtUserName.Text = ac.ConfigSettings.LastUser
        ac.Cleanup()
        lblError.Text = ""
        ActiveControl = txtPassword
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim ac As New ForecastAppConfig
        Dim helper As New ValidateUserHelper
        Dim errs As String = ""

        lblError.Text = ""
        Cursor = Cursors.WaitCursor
        Try
            If helper.ValidateBlueSkyUser(ac.ConfigSettings.WebServerDescriptorTemplate.Replace("%ServerName%", txtServer.Text.Trim), _
                                          txtUserName.Text.Trim, txtPassword.Text, errs) Then
                ac.ConfigSettings.LastServer = txtServer.Text.Trim
                ac.ConfigSettings.LastUser = txtUserName.Text.Trim
                ac.WriteConfigFile()
                m_SignOn = helper
                DialogResult = DialogResult.OK
            Else
                lblError.Text = errs
            End If
        Finally
            ac.Cleanup()
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
