' Wraps one external command and its argument string, and runs it either synchronously with its
' standard output captured or detached through the shell. The command, arguments, working
' directory, timeout and tail length are set through the constructor and properties before a run.
' RunAndWait reads them, cuts the captured text to the tail length, and both stores it in Output
' and returns it. RunNoWait starts the program and returns without waiting or reading anything. A
' failure to start surfaces as a new Exception that names the command line and carries the
' original as its inner exception.
Imports System.Diagnostics
Imports System.IO
Imports System.Threading.Tasks

Namespace IxviVio
Public Class RSIProcess
    Private m_Command As String
    Private m_CommandLineArgs As String
    ''' <summary>
    ''' Count of trailing characters RunAndWait keeps from the output; 0 or less keeps all of it.
    ''' </summary>
    Private m_Tail As Integer
    ''' <summary>
    ''' Seconds RunAndWait waits before killing the process; 0 waits without a limit.
    ''' </summary>
    Private m_Timeout As Integer
    Private m_LastOutput As String
    Private m_WorkingDirectory As String

	Public Sub New(ByVal cmd As String, ByVal Args As String)
        m_Command = cmd
        m_CommandLineArgs = Args
        m_Tail = 0
        m_Timeout = 0
        m_LastOutput = ""
        m_WorkingDirectory = ""
	End Sub

	Public Property Command() As String
		Get
			Return m_Command
		End Get
		Set(ByVal Value As String)
			m_Command = Value
		End Set
	End Property

	Public Property CommandLineArgs() As String
		Get
			Return m_CommandLineArgs
		End Get
		Set(ByVal Value As String)
			m_CommandLineArgs = Value
		End Set
    End Property

    Public Property TailOutput() As Integer
        Get
            Return m_Tail
        End Get
        Set(ByVal Value As Integer)
            m_Tail = Value
        End Set
    End Property

    Public Property Timeout() As Integer
        Get
            Return m_Timeout
        End Get
        Set(ByVal Value As Integer)
            m_Timeout = Value
        End Set
    End Property

    Public Property Output() As String
        Get
            Return m_LastOutput
        End Get
        Set(ByVal Value As String)
            m_LastOutput = Value
        End Set
    End Property

    Public Property WorkingDirectory() As String
        Get
            Return m_WorkingDirectory
        End Get
        Set(ByVal Value As String)
            m_WorkingDirectory = Value
        End Set
    End Property

    Public Function RunAndWait() As String
        ' Starts as StreamReader.Null so the Close in the Finally block has a reader to act on
        ' even when the process never started.
        Dim sr As StreamReader = StreamReader.Null
        Dim sOutput As String = ""
        Dim bRetVal As Boolean = False
        Try
            Using myProcess As New Process
            ' ------------------------------------------------------------------------
            ' extract the command into the FileName property; a path built with backslashes takes the
            ' system's separator (Mono on Linux starts a program by no mapped path)
            ' ------------------------------------------------------------------------
            myProcess.StartInfo.FileName = m_Command.Replace("\"c, IO.Path.DirectorySeparatorChar)

            ' ------------------------------------------------------------------------
            ' now set the arguments
            ' ------------------------------------------------------------------------
            myProcess.StartInfo.Arguments = m_CommandLineArgs
            ' Shell execution must be off for standard output to be redirected.
            myProcess.StartInfo.UseShellExecute = False
            myProcess.StartInfo.CreateNoWindow = True
            myProcess.StartInfo.RedirectStandardOutput = True
            ' Nothing is turned into an empty string; an empty or blank value leaves the process
            ' in its default working directory.
            If m_WorkingDirectory Is Nothing Then
                m_WorkingDirectory = ""
            End If
            If Not (m_WorkingDirectory.Trim = "") Then
                myProcess.StartInfo.WorkingDirectory = m_WorkingDirectory
            End If
            myProcess.Start()
            ' With no timeout, the output is read to its end before waiting, so the child cannot
            ' stall on a full pipe while the parent waits for it to exit.
            If 0 = m_Timeout Then
                sr = myProcess.StandardOutput
                sOutput = sr.ReadToEnd
                myProcess.WaitForExit()
            Else
                ' ------------------------------------------------------------------------
                ' exit the loop if we have a timer event
                ' ------------------------------------------------------------------------
                sr = myProcess.StandardOutput
                ' The read starts asynchronously before the timed wait, so output keeps draining
                ' during the wait; the timeout is in seconds, e.g. 5 gives a 5000 ms wait.
                Dim readTask As Task(Of String) = sr.ReadToEndAsync()
                bRetVal = myProcess.WaitForExit(m_Timeout * 1000)
                If bRetVal Then
                    sOutput = readTask.Result
                Else
                    ' Kill throws InvalidOperationException if the process exited between the wait
                    ' and this call, and that case is ignored. The returned text then describes
                    ' the timeout instead of holding program output.
                    Try
                        myProcess.Kill()
                    Catch ex As InvalidOperationException
                    End Try
                    sOutput = "Timed out at " & m_Timeout & " seconds waiting for " & m_Command & " " & m_CommandLineArgs & " to exit."
                End If
            End If
            End Using

        Catch e As Exception
            Throw New Exception("An error occurred running " & m_Command & " " & m_CommandLineArgs, e)
        Finally
            sr.Close()
        End Try
        ' Keeps only the last m_Tail characters: 100 characters with a tail of 30 gives
        ' Substring(70), and output shorter than the tail is left whole.
        If (m_Tail > 0) Then
            Try
                If (sOutput.Length - m_Tail >= 0) Then
                    sOutput = sOutput.Substring(sOutput.Length - m_Tail)
                End If
            Catch ex As Exception
            Finally
            End Try
        End If
        m_LastOutput = sOutput
        Return sOutput
    End Function

    Public Function RunNoWait() As Boolean
        Dim bRetVal As Boolean = True
        Dim myProcess As Process
        Try
            myProcess = New Process
            myProcess.StartInfo.FileName = m_Command
            myProcess.StartInfo.Arguments = m_CommandLineArgs
            ' Shell execution lets the system resolve the command as the shell would, and no
            ' output is captured.
            myProcess.StartInfo.UseShellExecute = True
            If m_WorkingDirectory Is Nothing Then
                m_WorkingDirectory = ""
            End If
            If Not (m_WorkingDirectory.Trim = "") Then
                myProcess.StartInfo.WorkingDirectory = m_WorkingDirectory
            End If
            myProcess.Start()
        Catch e As Exception
            bRetVal = False
            Throw New Exception("An error occurred running " & m_Command & " " & m_CommandLineArgs, e)
        Finally
            ' Disposing releases only this Process object; the started program keeps running.
            If myProcess IsNot Nothing Then myProcess.Dispose()
            myProcess = Nothing
        End Try
        Return bRetVal
    End Function

End Class
End Namespace
