' Lets the user view and edit the system.net/defaultProxy section of the executable's
' configuration file through a dialog. On load, IsDefaultProxySettings checks whether the stored
' section differs from the framework defaults, and only then does LoadProxyInfo copy it into the
' controls. ConfigureScreenElements then enables or disables the editors. The OK button writes the
' controls back through SaveProxyInfo, which either removes the section or sets each property,
' then saves and refreshes the cached section. The two mode check boxes are kept opposite by their
' handlers, and Status tells the caller whether a save finished before the form closed.
Imports System.Configuration
Imports System.Net.Configuration
Imports NorteVo

Public Class ProxySettings
    ''' <summary>
    ''' Set to True only after SaveProxyInfo succeeds in btnOK_Click, and to False on Cancel; any
    ''' other way of closing leaves its initial False.
    ''' </summary>
    Dim m_Status As Boolean

    ''' <summary>
    ''' Errors from reading the configuration are shown in a message box, and the form still opens.
    ''' </summary>
    Private Sub ProxySettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' When the stored section matches the defaults, or cannot be read, the controls keep
            ' their designer values and only the enabling step runs.
            If Not IsDefaultProxySettings() Then
                LoadProxyInfo()
            End If

            ConfigureScreenElements()

        Catch ex As Exception

            bsMessageBox(ex.Message, , , "Error")

        End Try

    End Sub

    ''' <summary>
    ''' Read by the caller after the dialog closes to learn whether the settings were saved.
    ''' </summary>
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    ''' <summary>
    ''' Each three-way proxy value maps to a combo index the same way SaveProxyInfo reads it back:
    ''' True is 0, False is 1 and Unspecified is 2. The Boolean result is False only when an
    ''' exception was shown, and the Load handler ignores it.
    ''' </summary>
    Private Function LoadProxyInfo() As Boolean
        Dim cfg As System.Configuration.Configuration
        LoadProxyInfo = True
        Try
            cfg = ConfigurationManager.OpenExeConfiguration(Application.ExecutablePath)

            If cfg IsNot Nothing Then
                Dim sect As System.Net.Configuration.DefaultProxySection = cfg.GetSection("system.net/defaultProxy")

                If sect IsNot Nothing Then
                    ' Changing chkUseDefaultSettings raises its CheckedChanged handler, which also
                    ' sets chkConfigure and reruns ConfigureScreenElements. Setting a box to its
                    ' current value raises no event, so the pair cannot loop.
                    chkUseDefaultSettings.Checked = False
                    chkConfigure.Checked = True

                    chkEnabled.Checked = sect.Enabled

                    chkUseDefaultCredentials.Checked = sect.UseDefaultCredentials

                    If sect.Proxy IsNot Nothing Then
                        ' Example: a stored AutoDetect of False selects index 1. A value outside
                        ' the three cases leaves the current selection.
                        Select Case sect.Proxy.AutoDetect
                            Case System.Net.Configuration.ProxyElement.AutoDetectValues.True
                                cboAutoDetect.SelectedIndex = 0
                            Case System.Net.Configuration.ProxyElement.AutoDetectValues.False
                                cboAutoDetect.SelectedIndex = 1
                            Case System.Net.Configuration.ProxyElement.AutoDetectValues.Unspecified
                                cboAutoDetect.SelectedIndex = 2
                        End Select


                        Select Case sect.Proxy.BypassOnLocal
                            Case System.Net.Configuration.ProxyElement.BypassOnLocalValues.True
                                cboBypassOnLocal.SelectedIndex = 0
                            Case System.Net.Configuration.ProxyElement.BypassOnLocalValues.False
                                cboBypassOnLocal.SelectedIndex = 1
                            Case System.Net.Configuration.ProxyElement.BypassOnLocalValues.Unspecified
                                cboBypassOnLocal.SelectedIndex = 2
                        End Select


                        ' OriginalString gives the address as written in the file rather than a
                        ' normalized form, so a saved address reappears as it was entered.
                        If sect.Proxy.ProxyAddress IsNot Nothing Then
                            If sect.Proxy.ProxyAddress.OriginalString IsNot Nothing Then
                                txtProxyAddress.Text = sect.Proxy.ProxyAddress.OriginalString
                            Else
                                txtProxyAddress.Text = ""
                            End If

                        Else
                            txtProxyAddress.Text = ""
                        End If

                        Select Case sect.Proxy.UseSystemDefault
                            Case System.Net.Configuration.ProxyElement.UseSystemDefaultValues.True
                                cboUseSystemDefault.SelectedIndex = 0
                            Case System.Net.Configuration.ProxyElement.UseSystemDefaultValues.False
                                cboUseSystemDefault.SelectedIndex = 1
                            Case System.Net.Configuration.ProxyElement.UseSystemDefaultValues.Unspecified
                                cboUseSystemDefault.SelectedIndex = 2
                        End Select

                    End If
                End If
            End If

        Catch ex As Exception

            bsMessageBox(ex.Message, , , "Error")
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Returns True on success, and also when the section cannot be obtained, because the result is
    ''' preset. It returns False only when an exception was caught, and in that case btnOK_Click
    ''' keeps the form open.
    ''' </summary>
    Private Function SaveProxyInfo() As Boolean

        Dim cfg, curconfig As System.Configuration.Configuration
        SaveProxyInfo = True

        Try
            cfg = ConfigurationManager.OpenExeConfiguration(Application.ExecutablePath)
            curconfig = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)

            If cfg IsNot Nothing Then
                Dim configSect As System.Net.Configuration.DefaultProxySection = cfg.GetSection("system.net/defaultProxy")
                Dim client As System.Net.Configuration.DefaultProxySection = cfg.GetSection("system.net/defaultProxy")

                ' When the section is missing, nothing is written and the function still returns
                ' True.
                If configSect IsNot Nothing Then
                    ' This clears only the defaultProxy section from the file, so it inherits the
                    ' framework defaults, and refreshes the cached section before returning.
                    If chkUseDefaultSettings.Checked Then
                        cfg.SectionGroups("system.net").Sections.Remove("defaultProxy")
                        curconfig.SectionGroups.Remove("system.net")
                        cfg.Save()
                        ConfigurationManager.RefreshSection("system.net/defaultProxy")
                        My.Settings.Reload()
                        ' Leaves with the preset True, so the other controls are not written in
                        ' this mode.
                        Exit Function
                    End If

                    ' Every value is assigned through both configSect and client, which come from
                    ' the same GetSection call on cfg.
                    configSect.Enabled = chkEnabled.Checked
                    client.Enabled = chkEnabled.Checked
                    configSect.UseDefaultCredentials = chkUseDefaultCredentials.Checked
                    client.UseDefaultCredentials = chkUseDefaultCredentials.Checked

                    ' This is the reverse of the mapping in LoadProxyInfo. An index of -1 (no
                    ' selection) matches no case and leaves the stored value as it was.
                    Select Case cboAutoDetect.SelectedIndex
                        Case 0
                            configSect.Proxy.AutoDetect = System.Net.Configuration.ProxyElement.AutoDetectValues.True
                            client.Proxy.AutoDetect = System.Net.Configuration.ProxyElement.AutoDetectValues.True
                        Case 1
                            configSect.Proxy.AutoDetect = System.Net.Configuration.ProxyElement.AutoDetectValues.False
                            client.Proxy.AutoDetect = System.Net.Configuration.ProxyElement.AutoDetectValues.False
                        Case 2
                            configSect.Proxy.AutoDetect = System.Net.Configuration.ProxyElement.AutoDetectValues.Unspecified
                            client.Proxy.AutoDetect = System.Net.Configuration.ProxyElement.AutoDetectValues.Unspecified
                    End Select


                    Select Case cboBypassOnLocal.SelectedIndex
                        Case 0
                            configSect.Proxy.BypassOnLocal = System.Net.Configuration.ProxyElement.BypassOnLocalValues.True
                            client.Proxy.BypassOnLocal = System.Net.Configuration.ProxyElement.BypassOnLocalValues.True
                        Case 1
                            configSect.Proxy.BypassOnLocal = System.Net.Configuration.ProxyElement.BypassOnLocalValues.False
                            client.Proxy.BypassOnLocal = System.Net.Configuration.ProxyElement.BypassOnLocalValues.False
                        Case 2
                            configSect.Proxy.BypassOnLocal = System.Net.Configuration.ProxyElement.BypassOnLocalValues.Unspecified
                            client.Proxy.BypassOnLocal = System.Net.Configuration.ProxyElement.BypassOnLocalValues.Unspecified
                    End Select


                    If txtProxyAddress.Text.Trim <> "" Then
                        configSect.Proxy.ProxyAddress = New Uri(txtProxyAddress.Text)
                        client.Proxy.ProxyAddress = New Uri(txtProxyAddress.Text)
                    Else
                        configSect.Proxy.ProxyAddress = Nothing
                        client.Proxy.ProxyAddress = Nothing
                    End If

                    Select Case cboUseSystemDefault.SelectedIndex
                        Case 0
                            configSect.Proxy.UseSystemDefault = System.Net.Configuration.ProxyElement.UseSystemDefaultValues.True
                            client.Proxy.UseSystemDefault = System.Net.Configuration.ProxyElement.UseSystemDefaultValues.True
                        Case 1
                            configSect.Proxy.UseSystemDefault = System.Net.Configuration.ProxyElement.UseSystemDefaultValues.False
                            client.Proxy.UseSystemDefault = System.Net.Configuration.ProxyElement.UseSystemDefaultValues.False
                        Case 2
                            configSect.Proxy.UseSystemDefault = System.Net.Configuration.ProxyElement.UseSystemDefaultValues.Unspecified
                            client.Proxy.UseSystemDefault = System.Net.Configuration.ProxyElement.UseSystemDefaultValues.Unspecified
                    End Select

                    ' Writes cfg to the executable's configuration file. RefreshSection then makes
                    ' the next ConfigurationManager read of defaultProxy load from disk rather
                    ' than from the cached copy.
                    cfg.Save()
                    ConfigurationManager.RefreshSection("system.net/defaultProxy")
                    My.Settings.Reload()
                End If

            End If

        Catch ex As Exception
            ' Reports the failure to btnOK_Click so the dialog stays open with the user's input
            ' intact.
            SaveProxyInfo = False
            bsMessageBox(ex.Message, , , "Error")
        End Try

    End Function

    ''' <summary>
    ''' True means the section needs no display: it is missing, unreadable, or holds exactly the
    ''' values checked below. Any exception, including one from a missing Proxy element, also yields
    ''' True, so the load path skips LoadProxyInfo.
    ''' </summary>
    Private Function IsDefaultProxySettings() As Boolean
        Dim cfg As System.Configuration.Configuration
        IsDefaultProxySettings = True
        Try
            cfg = ConfigurationManager.OpenExeConfiguration(Application.ExecutablePath)

            If cfg IsNot Nothing Then
                Dim sect As System.Net.Configuration.DefaultProxySection = cfg.GetSection("system.net/defaultProxy")

                If sect IsNot Nothing Then
                    ' Because the And operator does not short-circuit, every property below is
                    ' read even after one comparison has failed. Example: a section with only a
                    ' proxy address set fails the ProxyAddress test and returns False, so
                    ' LoadProxyInfo shows it.
                    If sect.Enabled And _
                       sect.UseDefaultCredentials = False And _
                       sect.Proxy.AutoDetect = ProxyElement.AutoDetectValues.Unspecified And _
                       sect.Proxy.BypassOnLocal = ProxyElement.BypassOnLocalValues.Unspecified And _
                       sect.Proxy.ProxyAddress Is Nothing And _
                       sect.Proxy.ScriptLocation Is Nothing And _
                       sect.Proxy.UseSystemDefault = ProxyElement.UseSystemDefaultValues.Unspecified Then
                        IsDefaultProxySettings = True
                    Else
                        IsDefaultProxySettings = False
                    End If

                End If
            End If

        Catch ex As Exception
            IsDefaultProxySettings = True
        End Try
    End Function

    ''' <summary>
    ''' Status becomes True and the form closes only when SaveProxyInfo reports success; otherwise
    ''' the form stays open so the input can be corrected.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If Not SaveProxyInfo() Then Exit Sub
        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
            Exit Sub
        End Try

        m_Status = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' The Finally block closes the form even if setting the status were to fail.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try

            m_Status = False

        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")

        Finally
            Me.Close()

        End Try
    End Sub

    ''' <summary>
    ''' This handler and chkConfigure_CheckedChanged keep the two boxes opposite. Each runs
    ''' ConfigureScreenElements in Finally, so the editors match the final state of the boxes.
    ''' </summary>
    Private Sub chkUseDefaultSettings_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseDefaultSettings.CheckedChanged
        Try
            If chkUseDefaultSettings.Checked = True Then
                chkConfigure.Checked = False
            Else
                chkConfigure.Checked = True
            End If

        Catch ex As Exception

        Finally
            ConfigureScreenElements()
        End Try

    End Sub

    Private Sub chkConfigure_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkConfigure.CheckedChanged
        Try
            If chkConfigure.Checked = True Then
                chkUseDefaultSettings.Checked = False
            Else
                chkUseDefaultSettings.Checked = True
            End If

        Catch ex As Exception

        Finally
            ConfigureScreenElements()
        End Try
    End Sub

    ''' <summary>
    ''' All six editors follow chkConfigure: they are enabled when custom settings are being
    ''' configured and disabled when the defaults are used. Exceptions are swallowed, so a failure
    ''' here never reaches the calling handler or Load.
    ''' </summary>
    Private Sub ConfigureScreenElements()
        Try
            If chkConfigure.Checked = True Then
                chkEnabled.Enabled = True
                chkUseDefaultCredentials.Enabled = True
                cboAutoDetect.Enabled = True
                cboBypassOnLocal.Enabled = True
                cboUseSystemDefault.Enabled = True
                txtProxyAddress.Enabled = True
            Else
                chkEnabled.Enabled = False
                chkUseDefaultCredentials.Enabled = False
                cboAutoDetect.Enabled = False
                cboBypassOnLocal.Enabled = False
                cboUseSystemDefault.Enabled = False
                txtProxyAddress.Enabled = False
            End If

        Catch ex As Exception
        End Try
    End Sub

End Class
