' Admin form that opens the metadata repository, application domain, user management and code
' store dialogs, and edits two settings in the client config file. On load it reads both settings
' into the radio groups and disables the metadata and code store links when the matching licence
' scheme in Globals.ClientSchemes is VO_OFF. Each open action runs its gates in order: first a
' role or design-access check against the shared Globals role objects, then the same licence
' scheme check where one applies, and only then shows the dialog modally. Every config read or
' write builds a fresh CRConfigFile and calls Cleanup on it when done.
Partial Public Class Admin
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub Admin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' All four controls are switched on first, so only the licence checks below can turn
            ' them off.
            lblCodeStore.Enabled = True
            llCodeStore.Enabled = True
            llFileStructureMetaData.Enabled = True
            Label1.Enabled = True

            Dim cS As SmartX.VelleRio.VISScheme
            ' Any error while reading the config is swallowed, and the radio groups keep whatever
            ' selection they already had.
            With New CRAppConfig.CR.CRConfigFile
                Try
                    If .ConfigSettings.ObjectDblClickOpensColumnLayout = True Then
                        ' Index 0 stands for True and index 1 for False, the same mapping the
                        ' SelectedIndexChanged handlers use when writing back. Assigning
                        ' SelectedIndex here can run those handlers, which write the value back to
                        ' the config file.
                        Me.rdoObjectDoubleClick.SelectedIndex = 0
                    Else
                        Me.rdoObjectDoubleClick.SelectedIndex = 1
                    End If

                    If .ConfigSettings.ShowStartup = True Then
                        Me.rdoOnAppStartupStartWindow.SelectedIndex = 0
                    Else
                        Me.rdoOnAppStartupStartWindow.SelectedIndex = 1
                    End If
                Catch ex As Exception
                    'dont care
                Finally
                    ' Cleanup sits in Finally so it is reached even when reading a setting throws.
                    .Cleanup()
                End Try
            End With

            ' Only an existing scheme set to VO_OFF disables a feature. No ClientSchemes, or no
            ' METADATA scheme, leaves the links enabled. Both the link and Label1 are disabled
            ' because either one opens the metadata dialog.
            If Not Globals.ClientSchemes Is Nothing Then
                cS = Nothing
                cS = Globals.ClientSchemes.GetScheme("METADATA")
                If Not cS Is Nothing Then
                    If cS.OnOff = SmartX.VelleRio.VISScheme.OnOffTypes.VO_OFF Then
                        llFileStructureMetaData.Enabled = False
                        Label1.Enabled = False
                    End If
                End If
            End If
            If Not Globals.ClientSchemes Is Nothing Then
                cS = Nothing
                cS = Globals.ClientSchemes.GetScheme("CODESTORE")
                If Not cS Is Nothing Then
                    If cS.OnOff = SmartX.VelleRio.VISScheme.OnOffTypes.VO_OFF Then
                        lblCodeStore.Enabled = False
                        llCodeStore.Enabled = False
                    End If
                End If
            End If


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The link and its caption label both route to ShowFileStructureMetaData, so the checks live
    ''' in one place.
    ''' </summary>
    Private Sub llFileStructureMetaData_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llFileStructureMetaData.LinkClicked
        ShowFileStructureMetaData()
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        ShowFileStructureMetaData()
    End Sub

    Private Sub ShowFileStructureMetaData()
        Try
            ' Security is checked before licensing, so a user with no design access sees the
            ' Security message even when the licence lacks metadata support.
            If Me.NumAppDomainsWithDesignAccess() = 0 Then
                MsgBox("You do not have Design access to any Application Domains", MsgBoxStyle.Information, "Security")
                Exit Sub
            End If
            If Not Globals.ClientSchemes Is Nothing Then
                Dim cS As SmartX.VelleRio.VISScheme
                cS = Nothing
                cS = Globals.ClientSchemes.GetScheme("METADATA")
                If Not cS Is Nothing Then
                    If cS.OnOff = SmartX.VelleRio.VISScheme.OnOffTypes.VO_OFF Then
                        MsgBox("The current license does not support the Metadata repository functionality", MsgBoxStyle.Exclamation, "License Manager")
                        Exit Sub
                    End If
                End If
            End If

            ' This dialog takes the global ServerWaitTime, while ShowCodeStore reads its timeout
            ' from the config file instead.
            With New XDoc.CRDocument.FSMetaData(Globals.MyConnection, Globals.ServerWaitTime, Globals.MyCurrentRoles, False)
                .ShowDialog()
            End With

        Catch ex As Exception
            ' Any failure, including one raised inside the dialog, is shown as a message and not
            ' propagated.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Metadata")
        End Try
    End Sub

    ''' <summary>
    ''' Counts the application domains where CanUserDesignIn answers Yes, skipping domains
    ''' whose name is Nothing. For example, three domains with one unnamed and two granted give 2.
    ''' The result is 0 when MyCurrentRoles is Nothing.
    ''' </summary>
    Public Function NumAppDomainsWithDesignAccess() As Long
        Dim num As Long = 0
        Dim ad As CRAdmin.CRAdmin.CRApplicationDomain

        ' One CRSecurityCheck built from the current roles answers the question for every domain
        ' in the loop.
        If Not Globals.MyCurrentRoles Is Nothing Then
            With New CRUsersRoles.CRAdmin.CRSecurityCheck(Globals.MyCurrentRoles)
                If Not Globals.AppDomains Is Nothing Then
                    For Each ad In Globals.AppDomains
                        ' Unnamed domains are skipped before CanUserDesignIn is asked, and only a
                        ' Yes answer adds to the count.
                        If Not ad.m_ApplicationDomainName Is Nothing Then
                            If .CanUserDesignIn(ad.m_ApplicationDomainName) = CRUsersRoles.CRAdmin.CRSecurityCheck.SecurityAnswers.Yes Then
                                num = num + 1
                            End If
                        End If
                    Next
                Else
                    If .IsUserAnAdministrator = CRUsersRoles.CRAdmin.CRSecurityCheck.SecurityAnswers.Yes Then
                        num = 1
                    Else
                        num = 0
                    End If
                    num = 0
                End If
            End With
        End If
        Return num
    End Function

    Private Sub llAppDomains_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llAppDomains.LinkClicked
        ShowAppDomains()
    End Sub

    Private Sub lblAppDomains_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAppDomains.Click
        ShowAppDomains()
    End Sub

    Private Sub ShowAppDomains()
        ' Admin status comes from the user list entry for CurrentUsername, not from MyCurrentRoles
        ' as the design-access checks do.
        If Not Globals.MyUserRoles.Users.Item(Globals.CurrentUsername).IsAdmin Then
            MsgBox("You must be an Administrator to access the Application Domains", MsgBoxStyle.Exclamation, "Security")
            Exit Sub
        End If

        With New CreateAppDom()
            .ShowDialog()
        End With
    End Sub
    Private Sub lblUserAdmin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUserAdmin.Click
        ShowUserRoles()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ShowUserRoles()
    End Sub

    Private Sub ShowUserRoles()

        ' This is the same administrator gate as ShowAppDomains, with its own message.
        If Not Globals.MyUserRoles.Users.Item(Globals.CurrentUsername).IsAdmin Then
            MsgBox("You must be an Administrator to access User Management", MsgBoxStyle.Exclamation, "Security")
            Exit Sub
        End If

        With New UserRoles()
            .ShowDialog()
        End With

    End Sub

    Private Sub lblCodeStore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCodeStore.Click
        ShowCodeStore()
    End Sub

    Private Sub llCodeStore_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llCodeStore.LinkClicked
        ShowCodeStore()
    End Sub
    Private Sub ShowCodeStore()
        Try
            Dim secondsWait As Integer
            With New CRAppConfig.CR.CRConfigFile
                ' The timeout is read once from the config file and passed to CodeStoreAdmin
                ' below.
                secondsWait = .ConfigSettings.ServerTimeout
                .Cleanup()
            End With
            With New CRUsersRoles.CRAdmin.CRSecurityCheck(Globals.MyCurrentRoles)
                ' Only a No answer blocks access. Any other answer lets the user through
                ' to the licence check.
                If .DoesUserHaveAnyDesignCapability = CRUsersRoles.CRAdmin.CRSecurityCheck.SecurityAnswers.No Then
                    MsgBox("You must have Design access to use CodeStore", MsgBoxStyle.Information, "Security")
                    Exit Sub
                End If
            End With

            ' The licence check comes after the design check, in the same order as
            ' ShowFileStructureMetaData.
            If Not Globals.ClientSchemes Is Nothing Then
                Dim cS As SmartX.VelleRio.VISScheme
                cS = Nothing
                cS = Globals.ClientSchemes.GetScheme("CODESTORE")
                If Not cS Is Nothing Then
                    If cS.OnOff = SmartX.VelleRio.VISScheme.OnOffTypes.VO_OFF Then
                        MsgBox("The current license does not support the Code Store functionality", MsgBoxStyle.Exclamation, "License Manager")
                        Exit Sub
                    End If
                End If
            End If

            With New XDoc.CRDocument.CodeStoreAdmin(Globals.MyConnection, _
                                                    secondsWait, _
                                                    Globals.MyCurrentRoles)
                .ShowDialog()
                ' The dialog is disposed explicitly after it closes. An exception from ShowDialog
                ' skips Dispose and goes to the message below.
                .Dispose()
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Code Store")
        End Try

    End Sub

    ''' <summary>
    ''' Listeners receive the new double-click choice, where True means a double-click opens the
    ''' column layout.
    ''' </summary>
    Public Event ObjectDoubleClickOptionChanged(ByVal val As Boolean)
    Private Sub rdoObjectDoubleClick_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoObjectDoubleClick.SelectedIndexChanged
        With New CRAppConfig.CR.CRConfigFile
            Try
                If rdoObjectDoubleClick.SelectedIndex = 0 Then
                    .ConfigSettings.ObjectDblClickOpensColumnLayout = True
                Else
                    .ConfigSettings.ObjectDblClickOpensColumnLayout = False
                End If

                ' The event fires before WriteConfigFile, so listeners get the new value even if
                ' the write then fails and its error is swallowed.
                RaiseEvent ObjectDoubleClickOptionChanged(.ConfigSettings.ObjectDblClickOpensColumnLayout)

                .WriteConfigFile()
            Catch ex As Exception

            Finally
                .Cleanup()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Writes the startup window choice at once. Unlike the double-click option, no event is
    ''' raised.
    ''' </summary>
    Private Sub rdoOnAppStartupStartWindow_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoOnAppStartupStartWindow.SelectedIndexChanged
        With New CRAppConfig.CR.CRConfigFile
            Try
                If rdoOnAppStartupStartWindow.SelectedIndex = 0 Then
                    .ConfigSettings.ShowStartup = True
                Else
                    .ConfigSettings.ShowStartup = False
                End If

                .WriteConfigFile()
            Catch ex As Exception

            Finally
                .Cleanup()
            End Try
        End With
    End Sub

End Class
