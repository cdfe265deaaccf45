' Serves the code store held in CRCs.xml in the application base folder. A list request loads its
' items and sends them back as a PROCESSCODESTORELIST command. Add, edit and delete requests
' change the file and then call the list handler, so the client receives the refreshed list. Each
' handler first reads the server timeout from the init file and passes it to a short-lived
' CRCodeStoreFunctions, which a Finally block cleans up whether or not the work succeeds. Failures
' go back to the client through CRServer_SendError rather than being thrown.
Imports PelreTo.PririRia
Imports CRAdmin.CRAdmin
Imports CREvaluator.CREvaluationCode
Imports System.IO
Imports System.Threading

Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core

Imports CRKernel.CRServerObjects.DebugServer

Partial Public Class CRServer
    Inherits PelreTo.PririRia.SmartConnection
    Implements PelreTo.PririRia.IServer, PelreTo.PririRia.IServerFactory

    ''' <summary>
    ''' The argument is not read, which lets the add, edit and delete handlers call this with
    ''' Nothing after a change.
    ''' </summary>
    Private Sub ProcessRequestCodeStoreList(ByVal obj As Object)

        Dim csf As CRCodeStoreFunctions = Nothing

        Dim pc As CRProcessCommand
        Dim AppDomainPath As String
        Dim CRSrv As CRServerInit.CR.CRServerInitFile = Nothing
        Dim TimeOut As Integer = 600

        ' The timeout comes from the server init file with a floor of 30: a configured 10 becomes
        ' 30 while 120 is kept, and any failure reading the file leaves 600. Cleanup runs inside
        ' the Try on success, so the Finally only cleans up when an exception came before CRSrv
        ' was set to Nothing.
        Try
            CRSrv = New CRServerInit.CR.CRServerInitFile
            TimeOut = CRSrv.ConfigSettings.ServerTimeout
            CRSrv.Cleanup()
            CRSrv = Nothing

            If TimeOut < 30 Then TimeOut = 30
        Catch
            TimeOut = 600
        Finally
            If Not CRSrv Is Nothing Then
                CRSrv.Cleanup()
                CRSrv = Nothing
            End If
        End Try

        Try
            AppDomainPath = System.AppDomain.CurrentDomain.BaseDirectory
            ' Adds a trailing backslash when the base directory lacks one, so appending the file
            ' name gives a path inside that folder instead of a name glued onto the folder name.
            If AppDomainPath(AppDomainPath.Length - 1) <> "\" Then
                AppDomainPath = AppDomainPath & "\"
            End If


            csf = New CRCodeStoreFunctions(AppDomainPath & "CRCs.xml", TimeOut)

            csf.LoadCodeStoreItems()

            ' A Nothing item list after loading is treated as an unreadable store and reported as
            ' an error, instead of sending an empty list.
            If Not csf.CodeStoreItems Is Nothing Then

                pc = New CRProcessCommand("PROCESSCODESTORELIST", CRProcessCommand.CRCommandState.Complete)
                pc.ObjectToProcess = csf.CodeStoreItems

                Me.Send(pc)
            Else
                CRServer_SendError("Error reading Code Store File.  No Code Store Functions exist", 0, "ProcessRequestCodeStoreList", "c. Attempting to Load Code Store List", "")

            End If


        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, "ProcessRequestCodeStoreList", "c. Attempting to Load Code Store List", "")

        Finally
            If Not csf Is Nothing Then
                csf.Cleanup()
                csf = Nothing
            End If
        End Try

    End Sub

    Private Sub ProcessAddCodeStoreItem(ByVal obj As Object)

        Dim csf As CRCodeStoreFunctions = Nothing
        Dim cei As CREvaluatorInterface
        Dim AppDomainPath As String
        Dim CRSrv As CRServerInit.CR.CRServerInitFile = Nothing
        Dim TimeOut As Integer = 600

        Try
            CRSrv = New CRServerInit.CR.CRServerInitFile
            TimeOut = CRSrv.ConfigSettings.ServerTimeout
            CRSrv.Cleanup()
            CRSrv = Nothing

            If TimeOut < 30 Then TimeOut = 30
        Catch
            TimeOut = 600
        Finally
            If Not CRSrv Is Nothing Then
                CRSrv.Cleanup()
                CRSrv = Nothing
            End If
        End Try


        ' Anything other than a CREvaluatorInterface is refused with an error and nothing is
        ' written.
        If TypeOf obj Is CREvaluatorInterface Then

            Try

                cei = CType(obj, CREvaluatorInterface)

                AppDomainPath = System.AppDomain.CurrentDomain.BaseDirectory
                If AppDomainPath(AppDomainPath.Length - 1) <> "\" Then
                    AppDomainPath = AppDomainPath & "\"
                End If

                csf = New CRCodeStoreFunctions(AppDomainPath & "CRCs.xml", TimeOut)

                ' This is the same call the edit handler makes, so adding and editing an item
                ' behave alike.
                csf.CreateOrReplaceCodeStoreItem(cei)

                ' The store object is cleaned up and cleared before the list is reloaded. The
                ' Finally then does not clean it again, and the list handler works with its own
                ' fresh instance on the same file.
                csf.Cleanup()
                csf = Nothing

                ProcessRequestCodeStoreList(Nothing)
            Catch ex As Exception
                CRServer_SendError(FormatEx(ex), 0, "ProcessAddCodeStoreItem", "c. Attempting to Add Code Store Item", "")

            Finally
                If Not csf Is Nothing Then
                    csf.Cleanup()
                    csf = Nothing
                End If
            End Try
        Else
            CRServer_SendError("Expecting CREvaluatorInterface", 0, "ProcessAddCodeStoreItem", "a. Checking for valid CREvaluatorInterface in ProcessAddCodeStoreItem", "")

        End If

    End Sub

    Private Sub ProcessEditCodeStoreItem(ByVal obj As Object)

        Dim csf As CRCodeStoreFunctions = Nothing
        Dim cei As CREvaluatorInterface
        Dim AppDomainPath As String
        Dim CRSrv As CRServerInit.CR.CRServerInitFile = Nothing
        Dim TimeOut As Integer = 600

        Try
            CRSrv = New CRServerInit.CR.CRServerInitFile
            TimeOut = CRSrv.ConfigSettings.ServerTimeout
            CRSrv.Cleanup()
            CRSrv = Nothing

            If TimeOut < 30 Then TimeOut = 30
        Catch
            TimeOut = 600
        Finally
            If Not CRSrv Is Nothing Then
                CRSrv.Cleanup()
                CRSrv = Nothing
            End If
        End Try

        If TypeOf obj Is CREvaluatorInterface Then
            Try

                cei = CType(obj, CREvaluatorInterface)

                AppDomainPath = System.AppDomain.CurrentDomain.BaseDirectory
                If AppDomainPath(AppDomainPath.Length - 1) <> "\" Then
                    AppDomainPath = AppDomainPath & "\"
                End If


                csf = New CRCodeStoreFunctions(AppDomainPath & "CRCs.xml", TimeOut)

                csf.CreateOrReplaceCodeStoreItem(cei)

                csf.Cleanup()
                csf = Nothing

                ' Sends the refreshed list as the reply to an edit; an exception inside that call
                ' is caught and reported by the list handler itself.
                ProcessRequestCodeStoreList(Nothing)

            Catch ex As Exception
                CRServer_SendError(FormatEx(ex), 0, "ProcessEditCodeStoreItem", "c. Attempting to Edit Code Store Item", "")

            Finally
                If Not csf Is Nothing Then
                    csf.Cleanup()
                    csf = Nothing
                End If
            End Try

        Else
            CRServer_SendError("Expecting CREvaluatorInterface", 0, "ProcessEditCodeStoreItem", "a. Checking for valid CREvaluatorInterface in ProcessEditCodeStoreItem", "")
        End If
    End Sub
    Private Sub ProcessDeleteCodeStoreItem(ByVal obj As Object)
        Dim csf As CRCodeStoreFunctions = Nothing
        Dim cei As CREvaluatorInterface
        Dim AppDomainPath As String
        Dim CRSrv As CRServerInit.CR.CRServerInitFile = Nothing
        Dim TimeOut As Integer = 600

        Try
            CRSrv = New CRServerInit.CR.CRServerInitFile
            TimeOut = CRSrv.ConfigSettings.ServerTimeout
            CRSrv.Cleanup()
            CRSrv = Nothing

            If TimeOut < 30 Then TimeOut = 30

        Catch
            TimeOut = 600
        Finally
            If Not CRSrv Is Nothing Then
                CRSrv.Cleanup()
                CRSrv = Nothing
            End If
        End Try

        If TypeOf obj Is CREvaluatorInterface Then

            Try

                cei = CType(obj, CREvaluatorInterface)


                AppDomainPath = System.AppDomain.CurrentDomain.BaseDirectory
                If AppDomainPath(AppDomainPath.Length - 1) <> "\" Then
                    AppDomainPath = AppDomainPath & "\"
                End If


                csf = New CRCodeStoreFunctions(AppDomainPath & "CRCs.xml", TimeOut)

                ' Only FunctionName is read from the incoming object, and the item is removed by
                ' that name.
                csf.RemoveCodeStoreItem(cei.FunctionName)

                csf.Cleanup()
                csf = Nothing

                ProcessRequestCodeStoreList(Nothing)
            Catch ex As Exception
                CRServer_SendError(FormatEx(ex), 0, "ProcessDeleteCodeStoreItem", "c. Attempting to Delete Code Store Item", "")

            Finally
                If Not csf Is Nothing Then
                    csf.Cleanup()
                    csf = Nothing
                End If
            End Try
        Else
            CRServer_SendError("Expecting CREvaluatorInterface", 0, "ProcessDeleteCodeStoreItem", "a. Checking for valid CREvaluatorInterface in ProcessDeleteCodeStoreItem", "")
        End If

    End Sub
End Class
