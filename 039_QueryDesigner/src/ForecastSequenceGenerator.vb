' Hands out increasing integer IDs from a one-column table, FCST_SEQUENCE, which holds a single
' counter row. ValidateTable is meant to run first: it looks for the table, then creates and seeds
' it or repairs its row count. GetNextId then increments the counter and reads it back in one
' transaction. Each operation opens its own instance and connection into the shared fields, and
' Cleanup in its Finally closes them, so the calls run one after another and never nest. Errors
' are swallowed throughout, so GetNextId reports failure only by returning -1.
Imports BrasaZa.DatabaseClasses

''' <summary>
''' Class for generating a sequence of numbers; for the Forecast Function
''' </summary>
Public Class ForecastSequenceGenerator

#Region ""
    ''' <summary>
    ''' Wrapper instance and its open connection, set by whichever operation is running.
    ''' RunInTransaction reads ForecastDB from here, so it works only while an operation holds it
    ''' open.
    ''' </summary>
    Dim ForecastDBI As BrasaZa.DatabaseClasses.DBInstance
    Dim ForecastDB As Common.DbConnection


    ''' <summary>
    ''' The Connection Properties for the Database
    ''' </summary>
    Dim ForecastDbConnectionObject As ConnectionObject


#End Region


    ''' <summary>
    ''' Constructor for the Class
    ''' </summary>
    Public Sub New(ByVal connObj As ConnectionObject)
        ' If this is Nothing, every operation does nothing and GetNextId returns -1.
        Me.ForecastDbConnectionObject = connObj

    End Sub


    ''' <summary>
    ''' Can be called when nothing is open, because both fields are checked first. Errors from
    ''' Dispose are ignored. Both fields are reset to Nothing so the next operation opens a fresh
    ''' connection.
    ''' </summary>
    Public Sub Cleanup()
        If Not ForecastDB Is Nothing Then
            ForecastDB.Close()
            Try
                ForecastDB.Dispose()
            Catch ex As Exception

            End Try
            ForecastDB = Nothing
        End If

        If Not ForecastDBI Is Nothing Then
            ForecastDBI.Close()
            ForecastDBI = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Returns the next available numeric ID from the Forecast Sequence Table
    ''' </summary>
    Public Function GetNextId() As Integer
        ' Stays -1 when there is no connection object, when any step throws, or when the read
        ' returns null.
        Dim nextId As Integer = -1
        Dim SQL As String = ""
        Dim updSQL As String = ""

        Try
            If Not ForecastDbConnectionObject Is Nothing Then

                ForecastDBI = New BrasaZa.DatabaseClasses.DBInstance(ForecastDbConnectionObject.BuildConnectString(), ForecastDbConnectionObject.ConnectionType)
                ForecastDB = ForecastDBI.Connect()

                ' The UPDATE raises every row, so the MAX equals the new value only while the
                ' table holds one row. For example, a stored 1000 becomes 1001, and 1001 is
                ' returned.
                updSQL = "UPDATE FCST_SEQUENCE SET ID = ID + 1"
                SQL = "SELECT MAX(ID) As ID FROM FCST_SEQUENCE"


                ' Both statements share one transaction, so the SELECT sees this call's increment.
                ' Its scalar is the value returned, because it runs last.
                Dim idObj As Object = RunInTransaction(120, updSQL, SQL)
                If Not idObj Is Nothing AndAlso Not IsDBNull(idObj) Then
                    nextId = CInt(idObj)
                End If


            End If

        Catch ex As Exception

        Finally
            Cleanup()

        End Try


        Return nextId
    End Function
    ''' <summary>
    ''' Makes Sure there is a SEQUENCE Table and a record within the table
    ''' </summary>
    Public Sub ValidateTable()
        ' A new table is seeded during creation, so only an existing table needs its row count
        ' repaired.
        If Not DoesSequenceTableExist() Then
            CreateSequenceTable()
        Else
            ValidateSequenceHasOneRecord()
        End If
    End Sub

    ''' <summary>
    ''' Checks for the Existence of the Sequence Table
    ''' </summary>
    Private Function DoesSequenceTableExist() As Boolean
        Dim bReturn As Boolean = False
        Dim tObj As TableObject
        Dim rTables As TableCollection

        Try
            If Not ForecastDbConnectionObject Is Nothing Then

                ForecastDBI = New BrasaZa.DatabaseClasses.DBInstance(ForecastDbConnectionObject.BuildConnectString(), ForecastDbConnectionObject.ConnectionType)
                ForecastDB = ForecastDBI.Connect()

                ' Names are compared in upper case against FCST_SEQUENCE. A null name is treated
                ' as empty so ToUpper cannot throw.
                rTables = ForecastDBI.GetTables("*")
                If Not rTables Is Nothing Then
                    For Each tObj In rTables
                        If tObj.SimpleTableName Is Nothing Then tObj.SimpleTableName = ""
                        If tObj.SimpleTableName.ToUpper = "FCST_SEQUENCE" Then
                            bReturn = True
                            Exit For
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            ' Any failure counts as a missing table, which sends ValidateTable down the create
            ' path.
            bReturn = False
        Finally
            Cleanup()
            rTables = Nothing
            tObj = Nothing
        End Try

        Return bReturn
    End Function


    ''' <summary>
    ''' Creates the Table for tracking Forecasts
    ''' </summary>
    Private Sub CreateSequenceTable()
        Dim rCnt As Integer
        Dim SQL As String = ""
        Dim errMsg As String = ""
        Dim dt As DataTable


        Try
            If Not ForecastDbConnectionObject Is Nothing Then


                ForecastDBI = New BrasaZa.DatabaseClasses.DBInstance(ForecastDbConnectionObject.BuildConnectString(), ForecastDbConnectionObject.ConnectionType)
                ForecastDB = ForecastDBI.Connect()

                Try
                    ' Any exception from the CREATE is swallowed, so the seeding step below still
                    ' runs.
                    SQL = "CREATE TABLE FCST_SEQUENCE( ID   INTEGER)"
                    ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, errMsg)
                Catch ex As Exception

                End Try

                rCnt = 0
                SQL = "SELECT COUNT(*) As RECS FROM FCST_SEQUENCE"

                dt = ForecastDBI.RunQuery(SQL, 120, errMsg)
                If Not dt Is Nothing AndAlso dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0)(0)) Then
                    rCnt = CInt(dt.Rows(0)(0))
                End If

                ' Seeds 1000 only into an empty table. The first GetNextId after this returns
                ' 1001.
                If rCnt = 0 Then
                    SQL = "INSERT INTO FCST_SEQUENCE VALUES(1000)"
                    ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, errMsg)
                End If

            End If

        Catch ex As Exception

        Finally
            Cleanup()

        End Try
    End Sub

    ''' <summary>
    ''' Verifies that there is only 1 record within the FCST_SEQUENCE table
    ''' </summary>
    Private Sub ValidateSequenceHasOneRecord()
        Dim rCnt As Integer
        Dim SQL As String = ""
        Dim errMsg As String = ""
        Dim dt As DataTable
        Dim maxId As Integer

        Try
            If Not ForecastDbConnectionObject Is Nothing Then

                ForecastDBI = New BrasaZa.DatabaseClasses.DBInstance(ForecastDbConnectionObject.BuildConnectString(), ForecastDbConnectionObject.ConnectionType)
                ForecastDB = ForecastDBI.Connect()


                rCnt = 0
                SQL = "SELECT COUNT(*) As RECS FROM FCST_SEQUENCE"

                dt = ForecastDBI.RunQuery(SQL, 120, errMsg)
                If Not dt Is Nothing AndAlso dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0)(0)) Then
                    rCnt = CInt(dt.Rows(0)(0))
                End If

                ' An existing but empty table gets the same 1000 seed as a new one.
                If rCnt = 0 Then
                    SQL = "INSERT INTO FCST_SEQUENCE VALUES(1000)"
                    ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, errMsg)
                End If

                ' Extra rows are collapsed into one row holding the largest ID, so the counter
                ' never moves backward. For example, rows 1005 and 1010 become a single row 1010.
                ' If the MAX read fails, maxId stays 0.
                If rCnt > 1 Then

                    ' get the max
                    SQL = "SELECT MAX(ID) As ID FROM FCST_SEQUENCE"

                    dt = ForecastDBI.RunQuery(SQL, 120, errMsg)
                    If Not dt Is Nothing AndAlso dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0)(0)) Then
                        maxId = CInt(dt.Rows(0)(0))
                    End If

                    ' delete then insert a new one with the max
                    SQL = "DELETE FROM FCST_SEQUENCE"
                    Dim insSQL As String = "INSERT INTO FCST_SEQUENCE VALUES(" & maxId.ToString & ")"
                    ' The DELETE and INSERT share one transaction; an exception before Commit
                    ' leaves both uncommitted rather than emptying the table.
                    RunInTransaction(30, SQL, insSQL)

                End If

            End If

        Catch ex As Exception

        Finally
            Cleanup()

        End Try

    End Sub

    ''' <summary>
    ''' Needs ForecastDB already open. Runs the statements in order on one command inside one
    ''' transaction and returns the ExecuteScalar result of the last one. It commits only if every
    ''' statement succeeds, and exceptions pass up to the caller's Catch.
    ''' </summary>
    Private Function RunInTransaction(ByVal timeout As Integer, ByVal ParamArray sqls() As String) As Object
        Dim result As Object = Nothing
        Using tx As Common.DbTransaction = ForecastDB.BeginTransaction()
            Using cmd As Common.DbCommand = ForecastDB.CreateCommand()
                cmd.Transaction = tx
                cmd.CommandTimeout = timeout
                For Each s As String In sqls
                    cmd.CommandText = s
                    result = cmd.ExecuteScalar()
                Next
            End Using
            tx.Commit()
        End Using
        Return result
    End Function


End Class
