''' <summary>
''' Password dialog that guards the permission flags. On OK it rereads cfg.dat from the given folder
''' and verifies the typed password. On success it copies the four flags into a new DSSConfiguration
''' exposed as DSSConfig, sets Status to True and closes. A wrong password or an exception shows a
''' message and leaves the dialog open. Cancel closes it with Status False; callers read Status and
''' DSSConfig after it closes.
''' </summary>
Public Class DSSGetPassword
    Private m_Status As Boolean
    Private m_Directory As String
    Private m_DSSConfig As DSSConfiguration
    Public Sub New(ByVal DirectoryToReadFrom As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_Status = False
        m_Directory = DirectoryToReadFrom
    End Sub

    Private Sub DSSGetPassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property
    Public Property DSSConfig() As DSSConfiguration
        Get
            Return m_DSSConfig
        End Get
        Set(ByVal Value As DSSConfiguration)
            m_DSSConfig = Value
        End Set
    End Property
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim DSSConfigFunctions As New DSSConfigurationFunctions(m_Directory)
        Dim MsgToShow As String = ""
        Dim Results As Boolean = False
        Try
            DSSConfigFunctions.ReadConfigfile()
            Dim Results2 As Boolean = DSSConfigFunctions.ConfigSettings.VerifyCheckSum(txtPassword.Text)
            If Not Results2 Then
                NorteVo.Globals.bsMessageBox("Invalid Password", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                ' Here Results True means failure, which keeps the dialog open for another
                ' attempt.
                Results = True
                Exit Try
            Else
                ' Only the four flags are copied; the new object's CheckSum stays at its blank
                ' default, so the encrypted password is not passed to the caller.
                m_DSSConfig = New DSSConfiguration
                m_DSSConfig.CanClipboard = DSSConfigFunctions.ConfigSettings.CanClipboard
                m_DSSConfig.CanExport = DSSConfigFunctions.ConfigSettings.CanExport
                m_DSSConfig.CanPPT = DSSConfigFunctions.ConfigSettings.CanPPT
                m_DSSConfig.CanPrint = DSSConfigFunctions.ConfigSettings.CanPrint
            End If
        Catch ex As Exception
            Results = True
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            ' Closes any stream the successful read left open.
            If Not DSSConfigFunctions Is Nothing Then
                DSSConfigFunctions.Cleanup()
                DSSConfigFunctions = Nothing
            End If
        End Try
        If Not Results Then
            m_Status = True
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub
End Class
