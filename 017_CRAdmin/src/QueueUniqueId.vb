
''' <summary>
''' Hands out increasing integer ids through a small text file, QUEUEUID.DAT, kept in the
''' application base directory, which holds the last id issued. The constructor seeds the file with
''' 1 when it is missing. GetNextId opens the file exclusively, reads the number, writes back one
''' more and returns that value. GetLockedFileHandle performs the exclusive open with one-second
''' retries, and Cleanup closes the writer and stream fields that these methods share between calls.
''' </summary>
Public Class QueueUniqueId

    '***************************************************************************
    'Private Member Variables
    '***************************************************************************
    Private m_Filename As String
    ''' <summary>
    ''' Sets the maximum number of one-second retries for the exclusive open. With 30,
    ''' GetLockedFileHandle gives up after its 31st failed attempt, about 31 seconds.
    ''' </summary>
    Private m_FileTimeout As Integer


    Private infile_stream As System.IO.FileStream
    Private sw As System.IO.StreamWriter

    Public Sub New()
        Dim temp_ini As String = System.AppDomain.CurrentDomain.BaseDirectory

        If temp_ini(temp_ini.Length - 1) <> "\" Then
            temp_ini += "\"
        End If

        Me.m_Filename = temp_ini & "QUEUEUID.DAT"
        Me.m_FileTimeout = 30

        ' An existing file keeps its number, so ids continue across runs.
        If Not System.IO.File.Exists(Me.m_Filename) Then
            WriteFile()
            Cleanup()
        End If

    End Sub

    ''' <summary>
    ''' Closing the writer also closes the stream it wraps. The second check covers a stream that
    ''' was opened with no writer, as after a read or a failed write.
    ''' </summary>
    Public Sub Cleanup()
        If Me.sw IsNot Nothing Then
            Me.sw.Close()
            Me.sw = Nothing
        End If

        If Me.infile_stream IsNot Nothing Then
            Me.infile_stream.Close()
            Me.infile_stream = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Returns the new id, e.g. a file holding 41 yields 42 and is rewritten as 42. Returns 0 when
    ''' the lock cannot be had or a step fails, and the file then keeps its old number wherever it
    ''' can be restored.
    ''' </summary>
    Public Function GetNextId() As Integer
        Dim UniqueId As Integer
        Dim sOriginal As String
        Dim bReturn As Boolean = True

        'Make sure the connection states are closed
        Cleanup()

        Try
            If GetLockedFileHandle(System.IO.FileMode.Open, System.IO.FileAccess.ReadWrite) Then
                If Me.infile_stream IsNot Nothing Then
                    Dim sr As New System.IO.StreamReader(Me.infile_stream)
                    sOriginal = sr.ReadLine
                    UniqueId = CInt(sOriginal)
                    sr = Nothing

                    UniqueId += 1

                    ' Truncating also moves the position back to 0, so the new number is written
                    ' from the start even though the reader has advanced past the old line.
                    Me.infile_stream.SetLength(0)
                    Me.sw = New System.IO.StreamWriter(Me.infile_stream)
                    Me.sw.WriteLine(UniqueId)
                    Me.sw.Flush()
                    Me.infile_stream.Flush()
                    bReturn = True
                Else
                    '**********************************************
                    'Handle Error
                    '**********************************************
                    bReturn = False
                End If
            End If
        Catch GetIdEx As Exception
            '**********************************************
            'Handle Error
            '**********************************************
            bReturn = False
            UniqueId = 0
            ' Drops the writer without flushing so its buffered output cannot land after the
            ' restore, then rewrites the text that was first read.
            If sOriginal IsNot Nothing AndAlso Me.infile_stream IsNot Nothing Then
                Try
                    Me.sw = Nothing
                    Me.infile_stream.SetLength(0)
                    Dim restore_sw As New System.IO.StreamWriter(Me.infile_stream)
                    restore_sw.WriteLine(sOriginal)
                    restore_sw.Flush()
                    Me.infile_stream.Flush()
                Catch restoreEx As Exception
                End Try
            End If
        Finally
            Cleanup()
        End Try

        Return UniqueId
    End Function

    ''' <summary>
    ''' Writes 1 only into an empty file, so a file filled between the existence check and this open
    ''' is left as it is. With a fresh file, the first GetNextId returns 2.
    ''' </summary>
    Private Function WriteFile() As Boolean
        Dim rc As Boolean = False
        Try
            Cleanup()
            If GetLockedFileHandle(System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Write) Then
                If Me.infile_stream.Length = 0 Then
                    Me.sw = New System.IO.StreamWriter(Me.infile_stream)
                    Me.sw.WriteLine(1)
                    Me.sw.Flush()
                    Me.infile_stream.Flush()
                End If
                rc = True
            Else
                rc = False
            End If
        Catch init_ex As Exception
            '**********************************************
            'Handle Error
            '**********************************************
            rc = False
        Finally
            Cleanup()
        End Try

        Return rc
    End Function


    Private Function GetLockedFileHandle(ByVal fm As System.IO.FileMode, _
                                         ByVal fa As System.IO.FileAccess) As Boolean
        Dim try_again As Boolean = True
        Dim lock_acquired As Boolean = False
        Dim sleep_counter As Integer = 0
        While try_again
            Try
                ' FileShare.None makes the open fail while any other handle, in any process, holds
                ' the file. Every kind of failure, including a missing file in Open mode, is
                ' retried the same way until the timeout.
                Me.infile_stream = New System.IO.FileStream(Me.m_Filename, fm, fa, System.IO.FileShare.None)
                lock_acquired = True
                try_again = False
            Catch ex As Exception
                '**********************************************
                'Handle Error
                '**********************************************
                Me.infile_stream = Nothing
                try_again = True
            Finally
                If Not lock_acquired Then
                    sleep_counter += 1
                    System.Threading.Thread.Sleep(1000) 'milliseconds

                    If sleep_counter > Me.m_FileTimeout Then
                        '**********************************************
                        'Handle Error
                        '**********************************************
                        try_again = False
                    End If
                Else
                    try_again = False
                End If
            End Try
        End While

        If Me.infile_stream Is Nothing Then
            'Double check - must have a good lock
            lock_acquired = False
        End If

        Return lock_acquired
    End Function


End Class
