' Hands out integers from a counter kept in a one-column database table, much like a database
' sequence. Connect builds a DBInstance from the connection object, opens a connection and makes
' sure the table exists, creating it and seeding it with 1 if needed. CurVal reads the stored ID,
' SetVal overwrites it and NextVal adds an increment and reads the result back. Every value method
' uses the shared DBI and DBConn fields, so Connect must run first and Cleanup releases both.
' Failures mostly show up as -1 rather than as exceptions.
Option Strict On
Option Explicit On

Imports System.Data
Imports System.Data.Common
Imports BrasaZa.DatabaseClasses

''' <summary>
''' Provides a database centric sequence generator ala Oracle
''' </summary>
Public Class SequenceGeneratorDB

    Dim DBI As DatabaseClasses.DBInstance
    Dim DBConn As System.Data.Common.DbConnection
    Dim DBConnectionObject As ConnectionObject
    ''' <summary>
    ''' Set only by Connect or the property; ValidateTable returns False and CreateTable skips its
    ''' CREATE statement while this is False.
    ''' </summary>
    Dim m_IsConnected As Boolean = False
    Dim m_TableName As String
    Dim NL As String = vbNewLine

    Sub New(ByVal ConnObject As ConnectionObject, ByVal TableName As String)
        DBConnectionObject = ConnObject
        m_TableName = TableName
    End Sub

    Public Property DBInstance() As DatabaseClasses.DBInstance
        Get
            Return DBI
        End Get
        Set(ByVal value As DatabaseClasses.DBInstance)
            DBI = value
        End Set
    End Property

    Public Property DbConnObject() As System.Data.Common.DbConnection
        Get
            Return DBConn
        End Get
        Set(ByVal value As System.Data.Common.DbConnection)
            DBConn = value
        End Set
    End Property

    Public Property IsConnected() As Boolean
        Get
            Return m_IsConnected
        End Get
        Set(ByVal value As Boolean)
            m_IsConnected = value
        End Set
    End Property

    Public Property ConnectionObject() As ConnectionObject
        Get
            Return DBConnectionObject
        End Get
        Set(ByVal value As ConnectionObject)
            DBConnectionObject = value
        End Set
    End Property

    ''' <summary>
    ''' Closes the connection before disposing it, then closes the DBInstance; both fields are
    ''' cleared, so calling this twice does nothing the second time.
    ''' </summary>
    Public Sub Cleanup()
        If Not DBConn Is Nothing Then
            DBConn.Close()
            Try
                DBConn.Dispose()
            Catch ex As Exception
            End Try
            DBConn = Nothing
        End If
        If Not DBI Is Nothing Then
            DBI.Close()
            DBI = Nothing
        End If
    End Sub

    Public Sub Connect()
        DBI = New DatabaseClasses.DBInstance(DBConnectionObject.BuildConnectString, DBConnectionObject.ConnectionType)
        DBConn = DBI.Connect
        ' A connection that is still Connecting also counts as connected, so table validation may
        ' start before it is fully open.
        If DBConn.State = ConnectionState.Connecting Or DBConn.State = ConnectionState.Open Then
            m_IsConnected = True
            ValidateTable()
        End If
    End Sub

    ''' <summary>
    ''' Returns False when not connected, True when the table already exists, and otherwise whatever
    ''' CreateTable reports.
    ''' </summary>
    Public Function ValidateTable() As Boolean
        If m_IsConnected Then
            If Not DBI.DoesTableExist(m_TableName) Then
                Return CreateTable()
            End If
        Else
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The return value comes only from the CREATE step: any message marks failure, and the seeding
    ''' INSERT runs only when there was none, with its own message not checked.
    ''' </summary>
    Public Function CreateTable() As Boolean
        Dim cMessageOut As String = ""
        Dim bReturn As Boolean = True
        Dim sSQL As String = ""
        sSQL &= "CREATE TABLE " & m_TableName & NL
        sSQL &= "(" & NL
        sSQL &= "   ID  INTEGER" & NL
        sSQL &= ")" & NL
        If m_IsConnected Then
            DBI.RunNonQuery(DBConn, sSQL, 60, cMessageOut)
        End If
        ' RunNonQuery may leave the message as Nothing, so it is normalised before Trim is called.
        If cMessageOut Is Nothing Then cMessageOut = ""
        If Not cMessageOut.Trim = "" Then
            bReturn = False
        Else
            sSQL = ""
            sSQL = "INSERT INTO " & m_TableName & " VALUES(1)"
            DBI.RunNonQuery(DBConn, sSQL, 60, cMessageOut)
        End If
        Return bReturn
    End Function

    ''' <summary>
    ''' Returns the value read back through CurVal after the update, so a caller sees what is
    ''' stored, not just the number passed in; -1 on any exception.
    ''' </summary>
    Public Function SetVal(ByVal value As Integer) As Integer
        Dim cMessageOut As String = ""
        Dim iReturn As Integer = -1
        Try
            Dim sSQL As String = "UPDATE " & m_TableName & " SET ID = " & value.ToString
            iReturn = DBI.RunNonQuery(DBConn, sSQL, 60, cMessageOut)
            iReturn = CurVal()
        Catch ex As Exception
        End Try
        Return iReturn
    End Function

    Public Function CurVal() As Integer
        Dim cMessageOut As String = ""
        Dim dr As DbDataReader
        Dim iReturn As Integer = -1
        dr = Nothing
        Try
            Dim sSQL As String = "SELECT ID FROM " & m_TableName
            dr = DBI.RunQueryGetReader(sSQL, 60, cMessageOut)
            If Not dr Is Nothing Then
                ' Only the first row is read; the table is expected to hold a single counter row.
                dr.Read()
                If Not IsDBNull(dr.Item("ID")) Then
                    iReturn = CInt(dr.Item("ID"))
                End If
            End If
        Catch ex As Exception
        Finally
            If Not dr Is Nothing Then
                dr.Close()
                dr = Nothing
            End If
        End Try
        Return iReturn
    End Function

    ''' <summary>
    ''' Returns the new counter value, or -1 if the UPDATE reports a message or throws.
    ''' </summary>
    Public Function NextVal(ByVal IncrementBy As Integer) As Integer

        Dim cMessageOut As String = ""
        Dim NewVal As Integer = -1
        Dim CurVal As Integer = -1
        Dim nTries As Integer = 0
        Dim nMaxTries As Integer = 100

        Try
            Dim sSQL As String = "UPDATE " & m_TableName & " SET ID = ID + " & IncrementBy.ToString
            Dim sSQL2 As String = "SELECT ID FROM " & m_TableName
            Dim bDone As Boolean = False
            ' Each pass reads the value, adds IncrementBy and reads again; if the result is not
            ' the old value plus IncrementBy, it tries again with a fresh increment. After 100
            ' mismatches the last value read is returned.
            While bDone = False
                CurVal = Me.CurVal
                DBI.RunNonQuery(DBConn, sSQL, 60, cMessageOut)
                If Not cMessageOut Is Nothing AndAlso Not cMessageOut.Trim = "" Then
                    NewVal = -1
                    Exit While
                End If
                NewVal = Me.CurVal
                If NewVal = CurVal + IncrementBy Then
                    bDone = True
                    Exit While
                Else
                    nTries += 1
                    If nTries >= nMaxTries Then
                        bDone = True
                    End If
                End If
            End While
        Catch ex As Exception
        End Try

        Return NewVal

    End Function

    ''' <summary>
    ''' Reserves a block. With a stored value of 10 and IncrementBy 5, NextValue becomes 11, then
    ''' the second call adds 6, so Ceiling becomes 17.
    ''' </summary>
    Public Sub NextVal(ByVal IncrementBy As Integer, ByRef NextValue As Integer, ByRef Ceiling As Integer)
        NextValue = NextVal(1)
        Ceiling = NextVal(IncrementBy + 1)
    End Sub

End Class
