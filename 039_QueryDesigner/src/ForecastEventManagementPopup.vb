''' <summary>
''' Hosts the ForecastEventManagement1 control in a form that fades in. The constructor only stores
''' the definition, connection, WHERE clause, scope and history record id; Load passes them to the
''' control and loads its events. OK saves through the control, shows any error text it returns, and
''' then closes. Cancel closes without saving, and Cleanup hands cleanup off to the control.
''' </summary>
Public Class ForecastEventManagementPopup
    Private m_Definition As ForecastDefinition
    Private m_ConnectionObject As DBInstance.DatabaseClasses.ConnectionObject
    Private m_WHERE As String
    Private fgen As ForecastGenerator
    Private m_UsageScope As ForecastEventManagement.Scope
    Private m_HistoryRecordId As Integer

    ''' <summary>
    ''' Stores the arguments so they are available when Load fires; no data is read until the form
    ''' is shown.
    ''' </summary>
    Public Sub New(ByVal Definition As ForecastDefinition, _
                   ByVal ConnObj As DBInstance.DatabaseClasses.ConnectionObject, _
                   ByVal WHEREClause As String, _
                   ByVal UsageScope As ForecastEventManagement.Scope, _
                   ByVal HistoryRecordId As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_Definition = Definition
        m_ConnectionObject = ConnObj
        m_WHERE = WHEREClause
        m_UsageScope = UsageScope
        m_HistoryRecordId = HistoryRecordId
    End Sub

    Private Sub ForecastEventManagementPopup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' initialize and fade in form
        Me.Opacity = 0
        FadeTimer.Enabled = True

        Try

            ' The control is given the stored values before LoadEvents is called.
            ForecastEventManagement1.Initialize(m_Definition, m_ConnectionObject, m_WHERE, m_UsageScope, m_HistoryRecordId)
            ForecastEventManagement1.LoadEvents()

        Catch ex As Exception
            ' On failure the fade stops and the form is shown at once, so the error appears over a
            ' visible form, and OK is disabled so nothing can be saved.
            FadeTimer.Enabled = False
            Me.Opacity = 100
            btnOK.Enabled = False
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Public Sub Cleanup()
        ' clean up any objects
        If Not ForecastEventManagement1 Is Nothing Then ForecastEventManagement1.Cleanup()
    End Sub

    Private Sub FadeTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FadeTimer.Tick
        ' fade in the form
        Dim nNewTransparency = Me.Opacity + (FadeTimer.Interval / 1000 * 2)
        Me.Opacity = nNewTransparency
        FadeTimer.Enabled = Me.Opacity < 1
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim sErrMessage As String = ForecastEventManagement1.SaveEvents()
            ' A Nothing result becomes "" so that Trim below cannot fail, and text that is only
            ' whitespace counts as no errors.
            If sErrMessage Is Nothing Then sErrMessage = ""

            If Not sErrMessage.Trim = "" Then
                Dim vt As New ViewText(sErrMessage)
                vt.Text = "Errors"
                vt.ShowDialog()
            End If

            ' The form closes even after errors are shown; it stays open only if saving throws.
            Me.Close()
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
