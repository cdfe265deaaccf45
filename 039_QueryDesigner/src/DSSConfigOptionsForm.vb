Imports NorteVo

Public Class DSSConfigOptionsForm
    Dim m_Status As Boolean
    Dim m_Directory As String
    Public Sub New(ByVal DirectoryToSaveTo As String)

        ' This call is required by the designer.
        InitializeComponent()

        m_Status = False
        m_Directory = DirectoryToSaveTo
        ' Add any initialization after the InitializeComponent() call.


    End Sub

    Private Sub DSSConfigOptionsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' True only when OK saved the configuration file; otherwise False.
    ''' </summary>
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Create new or update the config.dat file.

        ' Create a new configuration functions class to work with the data files...
        Dim configFunctions As New DSSConfigurationFunctions(m_Directory)
        Dim bError As Boolean = False

        Try
            ' Save it out, with the default settings for a new workbook package...
            If txtPassword.Text.Trim <> "" Then
                ' A password of only spaces counts as blank and none is set, but a non-blank one
                ' is passed untrimmed, so its outer spaces are kept.
                configFunctions.ConfigSettings.SetCheckSum(txtPassword.Text)
            End If
            configFunctions.ConfigSettings.CanExport = chkCanExport.Checked
            configFunctions.ConfigSettings.CanPPT = chkCanPPT.Checked
            configFunctions.ConfigSettings.CanClipboard = chkCanCopy.Checked
            configFunctions.ConfigSettings.CanPrint = chkCanPrint.Checked

            ' Write the config file out.
            configFunctions.WriteConfigFile()

        Catch ex As Exception
            bError = True
            bsMessageBox(ex.Message, bsMsgBox.Buttons.MsgBoxOK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            If Not configFunctions Is Nothing Then
                configFunctions.Cleanup()
                configFunctions = Nothing
            End If
        End Try

        ' On failure the form stays open with entries intact so the user can retry; Status becomes
        ' True only after the file was written.
        If Not bError Then
            ' Close the form.
            m_Status = True
            Me.Close()
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Just close.
        m_Status = False
        Me.Close()
    End Sub
End Class
