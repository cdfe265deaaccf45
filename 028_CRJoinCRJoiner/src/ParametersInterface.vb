Imports PelreTo.PririRia

Namespace Global.XDoc.CRDocument

    ''' <summary>
    ''' The job-parameters check that job control opens before a run, under the name it calls: 028's GetParametersForm
    ''' (the job's parameters asked of the server, OK sets Status) with the file that the parameters, as the user
    ''' confirmed them, are saved to before the run.
    ''' </summary>
    Public Class ParametersInterface
        Inherits CRJoin.CRJoiner.GetParametersForm

        Public Enum InteractionStyle
            ValidateInteractively
        End Enum

        Private ReadOnly m_SaveFile As String
        Private ReadOnly m_Conn As SmartConnection
        Private ReadOnly m_Wait As Integer

        Public Sub New(ByVal ParamFile As String, ByVal SaveToFile As String, ByVal Conn As SmartConnection, ByVal WaitTime As Integer)
            MyBase.New(ParamFile, Conn, WaitTime)
            m_SaveFile = SaveToFile
            m_Conn = Conn
            m_Wait = WaitTime
        End Sub

        ''' <summary>ValidateInteractively, the one style, is the form's own way: the user sees the parameters and goes on with OK.</summary>
        Public Sub SetInteractionStyle(ByVal Style As InteractionStyle)
        End Sub

        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            If Status AndAlso Parameters IsNot Nothing Then
                Dim dlg As New CRSendAndWaitForm(m_Conn, m_Wait)
                dlg.SendObject = New CRProcessCommand("ADMIN_SAVEJOBPARAMETERS") With {.ObjectToProcess = New CRSimpleMessage(m_SaveFile) With {.Obj = Parameters}}
                dlg.SendOnShowDialog = True
                dlg.ExpectedReturnCommand = "PROCESSSAVEJOBPARAMETERS"
                dlg.ShowDialog()
                If Not dlg.TimedOutFlag AndAlso TypeOf dlg.ReturnObject Is CRProcessCommand Then ProcessSaveJobParameters(CType(dlg.ReturnObject, CRProcessCommand).ObjectToProcess)
                dlg.Reset(m_Conn, m_Wait)
                dlg.UnHookEvents()
                dlg.Dispose()
            End If
            MyBase.OnFormClosing(e)
        End Sub
    End Class

End Namespace
