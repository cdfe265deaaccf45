' Keeps free-text notes and integer highlight levels for string keys in two database tables whose
' names the caller supplies. Alongside them it holds two in-memory hashtables that record which
' keys have notes or highlights, so a key can be checked without a query. The constructor connects
' at once, and Connect calls ValidateTable, which creates either table when it is missing and
' upgrades an older notes table in place. BuildKeyLookup fills both lookups from the tables.
' SetHighlight keeps the highlight lookup and its table in step, while notes are read as a
' DataTable by GetCommentsData and written back by SaveData according to each row's state. Table
' maintenance reports errors through the Log text and a message box instead of throwing, but the
' insert and update helpers throw, so their failures reach the caller.
Imports BrasaZa.DatabaseClasses
Imports NorteVo.Globals

Public Class CellAttributes

    ''' <summary>
    ''' DBI creates the connection held in DB. Cleanup closes both, and the properties below can
    ''' replace either one.
    ''' </summary>
    Private DBI As BrasaZa.DatabaseClasses.DBInstance
    Private DB As Common.DbConnection
    Private DBConnectionObject As DBInstance.DatabaseClasses.ConnectionObject
    ''' <summary>
    ''' Gates ValidateTable, the lookup builders, the delete helpers and GetCommentsData. Only
    ''' Connect or the IsConnected setter change it.
    ''' </summary>
    Private m_IsConnected As Boolean = False
    Private m_CommentsTableName As String
    Private m_HighlightsTableName As String


    Private NL As String = vbCrLf
    ''' <summary>
    ''' Accumulates a text transcript of the DDL statements, errors and separator lines written by
    ''' the table maintenance methods.
    ''' </summary>
    Private Log As String

    ''' <summary>
    ''' Maps each key that has notes to a boxed 0. Only the presence of a key matters, never its
    ''' value.
    ''' </summary>
    Private m_CommentsKeyLookup As Hashtable
    ''' <summary>
    ''' Maps each highlighted key to its level. A stored 0 still counts as present for
    ''' DoesHighlightsKeyExist.
    ''' </summary>
    Private m_HighlightsKeyLookup As Hashtable
    Private m_UserName As String

    Public Event UpdateStatus(ByVal msg As String, ByVal perc As Integer)

#Region "Classes Properties and Methods"

    ''' <summary>
    ''' Connects before returning, so the tables are created or upgraded as part of construction. If
    ''' DBI.Connect throws, the exception leaves New.
    ''' </summary>
    Public Sub New(ByVal ConnObject As DBInstance.DatabaseClasses.ConnectionObject, ByVal CommentsTableName As String, ByVal HighlightsTableName As String, ByVal UserName As String)
        DBConnectionObject = ConnObject
        m_CommentsTableName = CommentsTableName
        m_HighlightsTableName = HighlightsTableName
        m_UserName = UserName

        Connect()

    End Sub

    ''' <summary>
    ''' Closes the connection before disposing it and ignores any exception from Dispose. Both
    ''' fields are set to Nothing, so a second call does nothing.
    ''' </summary>
    Public Sub Cleanup()
        If DB IsNot Nothing Then
            DB.Close()
            Try
                DB.Dispose()
            Catch ex As System.Exception
            End Try

            DB = Nothing
        End If
        If (DBI IsNot Nothing) Then
            DBI.Close()
            DBI = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Exposes the instance that Cleanup will close. Assigning a different one changes what Cleanup
    ''' closes.
    ''' </summary>
    Public Property DBInstance() As BrasaZa.DatabaseClasses.DBInstance
        Get
            Return DBI
        End Get
        Set(ByVal Value As BrasaZa.DatabaseClasses.DBInstance)
            DBI = Value
        End Set
    End Property

    Public Property DbConn() As Common.DbConnection
        Get
            Return DB
        End Get
        Set(ByVal Value As Common.DbConnection)
            DB = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter bypasses Connect, so setting True makes the guarded methods run against whatever
    ''' DB currently holds.
    ''' </summary>
    Public Property IsConnected() As Boolean
        Get
            Return m_IsConnected
        End Get
        Set(ByVal Value As Boolean)
            m_IsConnected = Value
        End Set
    End Property

    Public Property ConnectionObject() As DBInstance.DatabaseClasses.ConnectionObject
        Get
            Return DBConnectionObject
        End Get
        Set(ByVal Value As DBInstance.DatabaseClasses.ConnectionObject)
            DBConnectionObject = Value
        End Set
    End Property

    Public ReadOnly Property UserName() As String
        Get
            Return m_UserName
        End Get
    End Property

    ''' <summary>
    ''' Each call builds a new DBInstance from the connection object's connect string and type and
    ''' overwrites both DBI and DB.
    ''' </summary>
    Public Sub Connect()
        DBI = New BrasaZa.DatabaseClasses.DBInstance(DBConnectionObject.BuildConnectString(), DBConnectionObject.ConnectionType)
        DB = DBI.Connect()

        ' A connection that is still Connecting counts as connected. Any other state leaves
        ' m_IsConnected unchanged and skips table validation. Or evaluates both sides, which is
        ' harmless here.
        If DB.State = ConnectionState.Connecting Or DB.State = ConnectionState.Open Then
            m_IsConnected = True
            ValidateTable()
        End If


    End Sub

    ''' <summary>
    ''' Returns False only when not connected. When connected it returns True even if building a
    ''' table failed, because the build methods show their errors rather than returning them. The
    ''' highlights table is only checked for existence, never for its columns.
    ''' </summary>
    Public Function ValidateTable() As Boolean
        If m_IsConnected Then
            If Not DBI.DoesTableExist(m_CommentsTableName) Then
                RebuildCommentsTable(False)
            Else
                ValidateCommentsColumns()
            End If
            If Not DBI.DoesTableExist(m_HighlightsTableName) Then
                RebuildHighlightsTable(False)
            End If
        Else
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' With ForceRebuild False and the table present, nothing changes except the log separator.
    ''' When forced, the table is rebuilt only if the DROP reports no error, so a failed drop leaves
    ''' the old table and its data in place.
    ''' </summary>
    Public Sub RebuildCommentsTable(ByVal ForceRebuild As Boolean)
        Dim cmd, Errs As String
        cmd = ""
        Errs = ""

        Try
            If DBI.DoesTableExist(m_CommentsTableName) Then
                If ForceRebuild Then
                    'Try to drop the table
                    cmd = "DROP TABLE " & m_CommentsTableName
                    Log &= NL & "Executing: " & cmd & " in RebuildCommentsTable()" & NL
                    DBI.RunNonQuery(DB, cmd, 30, Errs)
                    ' RunNonQuery may leave Errs as Nothing, so it is normalised to an empty
                    ' string before Trim, which would otherwise throw a NullReferenceException.
                    ' The same guard follows every RunNonQuery call in this class.
                    If Errs Is Nothing Then Errs = ""
                    If Not Errs.Trim = "" Then
                        Log &= NL & "[RebuildCommentsTable]: " & Errs
                        bsMessageBox(Errs, , , "Errors")
                    Else
                        BuildCommentsTable()
                    End If
                End If
            Else
                'The table didn't exist in the dictionary, so just create it
                BuildCommentsTable()
            End If
        Catch ex As Exception
            Log &= NL & "Exception in RebuildCommentsTable: " & NL & ex.Message & NL
            bsMessageBox(ex.Message, , , "Error")
        End Try

        Log &= NL & "----------------------------------------------------------" & NL

    End Sub

    ''' <summary>
    ''' Does nothing when the table is missing. A failed DROP is logged and shown, never thrown.
    ''' </summary>
    Public Sub DropCommentsTable()
        Dim cmd, Errs As String
        cmd = ""
        Errs = ""

        Try
            If DBI.DoesTableExist(m_CommentsTableName) Then
                'Try to drop the table
                cmd = "DROP TABLE " & m_CommentsTableName
                Log &= NL & "Executing: " & cmd & " in DropCommentsTable()" & NL
                DBI.RunNonQuery(DB, cmd, 30, Errs)
                If Errs Is Nothing Then Errs = ""
                If Not Errs.Trim = "" Then
                    Log &= NL & "[DropCommentsTable]: " & Errs
                    bsMessageBox(Errs, , , "Errors")
                End If

            End If

        Catch ex As Exception
            Log &= NL & "Exception in DropCommentsTable: " & NL & ex.Message & NL
            bsMessageBox(ex.Message, , , "Error")
        End Try
        Log &= NL & "----------------------------------------------------------" & NL
    End Sub

    ''' <summary>
    ''' Describes the five notes columns as a FileStructureCollection, which produces the CREATE
    ''' TABLE text for the current connection type. The index is then built on KEYID because every
    ''' read and delete here filters by KEYID.
    ''' </summary>
    Public Sub BuildCommentsTable()
        Dim tbl As DBInstance.DatabaseClasses.FileStructureCollection
        Dim fld As DBInstance.DatabaseClasses.FileStructure
        Dim SQL As String = ""
        Dim Errors As String = ""
        Dim Errs As String = ""

        Try
            tbl = New DBInstance.DatabaseClasses.FileStructureCollection

            fld = New DBInstance.DatabaseClasses.FileStructure
            fld.ActualColumnName = "KEYID"
            fld.AliasColumnName = "KEYID"
            fld.SimpleColumnName = "KEYID"
            ' 500 characters, the same width used for KEYID in the highlights table, since both
            ' tables are keyed by the same strings.
            fld.ColumnSize = 500
            fld.Datatype = "VARCHAR"
            tbl.Add(fld)

            fld = New DBInstance.DatabaseClasses.FileStructure
            fld.ActualColumnName = "ORDINAL"
            fld.AliasColumnName = "ORDINAL"
            fld.SimpleColumnName = "ORDINAL"
            fld.ColumnSize = 10
            fld.Datatype = "INTEGER"
            tbl.Add(fld)

            fld = New DBInstance.DatabaseClasses.FileStructure
            fld.ActualColumnName = "MCOMMENT"
            fld.AliasColumnName = "MCOMMENT"
            fld.SimpleColumnName = "MCOMMENT"
            fld.ColumnSize = 2000
            fld.Datatype = "VARCHAR"
            tbl.Add(fld)


            fld = New DBInstance.DatabaseClasses.FileStructure
            fld.ActualColumnName = "DATESTAMP"
            fld.AliasColumnName = "DATESTAMP"
            fld.SimpleColumnName = "DATESTAMP"
            fld.ColumnSize = 21
            fld.Datatype = "DATETIME"
            tbl.Add(fld)

            fld = New DBInstance.DatabaseClasses.FileStructure
            fld.ActualColumnName = "USERNAME"
            fld.AliasColumnName = "USERNAME"
            fld.SimpleColumnName = "USERNAME"
            fld.ColumnSize = 50
            fld.Datatype = "VARCHAR"
            tbl.Add(fld)


            If tbl IsNot Nothing Then
                SQL = tbl.BuildCreateTableStatement(m_CommentsTableName, DBConnectionObject.ConnectionType)
            End If

            Log &= NL & "Generated in BuildCommentsTable: " & NL & SQL & NL

            ' An error from CREATE TABLE is shown, but the index statement still runs and will
            ' usually report its own error as well.
            DBI.RunNonQuery(DB, SQL, 30, Errors)
            If Errors Is Nothing Then Errors = ""
            If Not Errors.Trim = "" Then
                Log &= NL & "Errors: " & NL & Errors & NL
                bsMessageBox(Errors, , , "Errors")
            End If

            ' For a table named NOTES this yields "CREATE INDEX NOTES_ID_IDX ON NOTES(KEYID)". The
            ' index name grows with the table name.
            SQL = "CREATE INDEX " & m_CommentsTableName & "_ID_IDX ON " & m_CommentsTableName & "(KEYID)"


            Log &= NL & "Create Index: " & NL & SQL & NL
            DBI.RunNonQuery(DB, SQL, 30, Errors)
            If Errors Is Nothing Then Errors = ""
            If Not Errors.Trim = "" Then
                Log &= NL & "Errors: " & NL & Errors & NL
                bsMessageBox(Errors, , , "Errors")
            End If

        Catch ex As Exception
            Log &= NL & "Exception in BuildCommentsTable: " & NL & ex.Message & NL
            bsMessageBox(ex.Message, , , "Error")
        End Try

        Log &= NL & "----------------------------------------------------------" & NL
    End Sub

    ''' <summary>
    ''' Upgrades a notes table that has the older COMMENT column but no MCOMMENT. A table with
    ''' neither column is left untouched. If adding the column reports an error it is shown and the
    ''' copy is skipped. Exceptions are caught here, so a failed upgrade does not stop construction.
    ''' </summary>
    Public Sub ValidateCommentsColumns()
        Dim CommentExists As Boolean = False
        Dim MCommentExists As Boolean = False
        Dim schema As DBInstance.DatabaseClasses.FileStructureCollection
        Dim fld As DBInstance.DatabaseClasses.FileStructure
        Dim SQL As String = ""
        Dim Errs As String = ""

        Try

            ' A Nothing schema means no change is attempted.
            schema = DBI.GetTableSchema(m_CommentsTableName)
            If Not schema Is Nothing Then

                For Each fld In schema
                    ' Column names are compared in upper case so that mixed-case names reported by
                    ' the schema still match.
                    If fld.SimpleColumnName.ToUpper() = "COMMENT" Then
                        CommentExists = True
                    End If
                    If fld.SimpleColumnName.ToUpper() = "MCOMMENT" Then
                        MCommentExists = True
                    End If
                Next

                ' A table that already has MCOMMENT needs no upgrade, whatever else it contains.
                If MCommentExists Then Exit Sub

                'If the MComment column doesn't exist but the Comment column does, add the MComment column, and populate it with the value from the Comment column
                If Not MCommentExists And CommentExists Then

                    ' Oracle needs VARCHAR2 in ALTER TABLE. Every other connection type gets
                    ' VARCHAR.
                    If DBConnectionObject.ConnectionType = Global.DBInstance.DatabaseClasses.ConnectionTypes.Oracle Then
                        SQL = "ALTER TABLE " & m_CommentsTableName & " ADD MCOMMENT VARCHAR2(2000)"
                    Else
                        SQL = "ALTER TABLE " & m_CommentsTableName & " ADD MCOMMENT VARCHAR(2000)"
                    End If
                    DBI.RunNonQuery(DB, SQL, 30, Errs)
                    If Errs Is Nothing Then Errs = ""
                    If Not Errs.Trim = "" Then
                        Log &= NL & "[ValidateCommentsColumns]: " & Errs
                        bsMessageBox(Errs, , , "Errors")
                        Exit Sub
                    End If

                    'Populate it with existing comment for all the comments made so far
                    SQL = "UPDATE " & m_CommentsTableName & " SET MCOMMENT = COMMENT"
                    ' Copies the old column into the new one for every existing row. It is given 4
                    ' * 60 = 240 seconds because it touches the whole table.
                    DBI.RunNonQuery(DB, SQL, 4 * 60, Errs)
                End If
            End If
        Catch

        End Try


    End Sub

    ''' <summary>
    ''' Same rules as RebuildCommentsTable, applied to the highlights table: nothing happens unless
    ''' the table is missing or ForceRebuild is True, and a rebuild runs only after a drop that
    ''' reports no error.
    ''' </summary>
    Public Sub RebuildHighlightsTable(ByVal ForceRebuild As Boolean)
        Dim cmd, Errs As String
        cmd = ""
        Errs = ""

        Try
            If DBI.DoesTableExist(m_HighlightsTableName) Then
                If ForceRebuild Then
                    'Try to drop the table
                    cmd = "DROP TABLE " & m_HighlightsTableName
                    Log &= NL & "Executing: " & cmd & " in RebuildHighlightsTable()" & NL
                    DBI.RunNonQuery(DB, cmd, 30, Errs)
                    If Errs Is Nothing Then Errs = ""
                    If Not Errs.Trim = "" Then
                        Log &= NL & "[RebuildHighlightsTable]: " & Errs
                        bsMessageBox(Errs, , , "Errors")
                    Else
                        BuildHighlightsTable()
                    End If
                End If
            Else
                'The table didn't exist in the dictionary, so just create it
                BuildHighlightsTable()
            End If
        Catch ex As Exception
            Log &= NL & "Exception in RebuildCommentsTable: " & NL & ex.Message & NL
            bsMessageBox(ex.Message, , , "Error")
        End Try

        Log &= NL & "----------------------------------------------------------" & NL

    End Sub

    ''' <summary>
    ''' Does nothing when the table is missing. A failed DROP is logged and shown, never thrown.
    ''' </summary>
    Public Sub DropHighlightsTable()
        Dim cmd, Errs As String
        cmd = ""
        Errs = ""

        Try
            If DBI.DoesTableExist(m_HighlightsTableName) Then
                'Try to drop the table
                cmd = "DROP TABLE " & m_HighlightsTableName
                Log &= NL & "Executing: " & cmd & " in DropHighlightsTable()" & NL
                DBI.RunNonQuery(DB, cmd, 30, Errs)
                If Errs Is Nothing Then Errs = ""
                If Not Errs.Trim = "" Then
                    Log &= NL & "[DropHighlightsTable]: " & Errs
                    bsMessageBox(Errs, , , "Errors")
                End If

            End If

        Catch ex As Exception
            Log &= NL & "Exception in DropHighlightsTable: " & NL & ex.Message & NL
            bsMessageBox(ex.Message, , , "Error")
        End Try
        Log &= NL & "----------------------------------------------------------" & NL
    End Sub

    ''' <summary>
    ''' Builds the two-column highlights table and its KEYID index, with the same error handling as
    ''' BuildCommentsTable.
    ''' </summary>
    Public Sub BuildHighlightsTable()
        Dim tbl As DBInstance.DatabaseClasses.FileStructureCollection
        Dim fld As DBInstance.DatabaseClasses.FileStructure
        Dim SQL As String = ""
        Dim Errors As String = ""
        Dim Errs As String = ""

        Try
            tbl = New DBInstance.DatabaseClasses.FileStructureCollection

            fld = New DBInstance.DatabaseClasses.FileStructure
            fld.ActualColumnName = "KEYID"
            fld.AliasColumnName = "KEYID"
            fld.SimpleColumnName = "KEYID"
            fld.ColumnSize = 500
            fld.Datatype = "VARCHAR"
            tbl.Add(fld)

            fld = New DBInstance.DatabaseClasses.FileStructure
            fld.ActualColumnName = "HIGHLIGHT"
            fld.AliasColumnName = "HIGHLIGHT"
            fld.SimpleColumnName = "HIGHLIGHT"
            fld.ColumnSize = 5
            fld.Datatype = "INTEGER"
            tbl.Add(fld)

            If tbl IsNot Nothing Then
                SQL = tbl.BuildCreateTableStatement(m_HighlightsTableName, DBConnectionObject.ConnectionType)
            End If

            Log &= NL & "Generated in BuildHighlightsTable: " & NL & SQL & NL

            DBI.RunNonQuery(DB, SQL, 30, Errors)
            If Errors Is Nothing Then Errors = ""
            If Not Errors.Trim = "" Then
                Log &= NL & "Errors: " & NL & Errors & NL
                bsMessageBox(Errors, , , "Errors")
            End If

            SQL = "CREATE INDEX " & m_HighlightsTableName & "_ID_IDX ON " & m_HighlightsTableName & "(KEYID)"


            Log &= NL & "Create Index: " & NL & SQL & NL
            DBI.RunNonQuery(DB, SQL, 30, Errors)
            If Errors Is Nothing Then Errors = ""
            If Not Errors.Trim = "" Then
                Log &= NL & "Errors: " & NL & Errors & NL
                bsMessageBox(Errors, , , "Errors")
            End If

        Catch ex As Exception
            Log &= NL & "Exception in BuildHighlightsTable: " & NL & ex.Message & NL
            bsMessageBox(ex.Message, , , "Error")
        End Try

        Log &= NL & "----------------------------------------------------------" & NL
    End Sub

#End Region

#Region "Hashtable Methods"

    ''' <summary>
    ''' Replaces both lookups with fresh copies loaded from the tables. Keys added earlier only in
    ''' memory through the Add methods are lost unless they are also in the database.
    ''' </summary>
    Public Sub BuildKeyLookup()
        BuildCommentsKeyLookup()
        BuildHighlightsKeyLookup()

    End Sub

    ''' <summary>
    ''' Reads the distinct KEYIDs of the notes table into a new lookup.
    ''' </summary>
    Public Sub BuildCommentsKeyLookup()
        Dim SQL As String
        Dim Errs As String
        Dim dbreader As Common.DbDataReader = Nothing
        SQL = ""
        Errs = ""
        Dim KeyId As String = ""

        Try

            m_CommentsKeyLookup = Nothing
            ' The lookup is recreated before the connection check, so when not connected the
            ' result is an empty lookup rather than stale keys.
            m_CommentsKeyLookup = New System.Collections.Hashtable

            If m_IsConnected Then

                ' GROUP BY returns one row per key, even when a key has several notes.
                SQL = "SELECT KEYID FROM " & m_CommentsTableName & " GROUP BY KEYID"

                dbreader = DBI.RunQueryGetReader(SQL, 60, Errs)
                ' If no reader comes back, the lookup simply stays empty.
                If dbreader IsNot Nothing Then
                    Do While dbreader.Read = True
                        If Not IsDBNull(dbreader("KEYID")) = True Then
                            KeyId = CStr(dbreader("KEYID"))
                            ' The Hashtable indexer returns Nothing for a missing key, so it
                            ' serves as an existence test. The guard stops Add from throwing on a
                            ' duplicate key.
                            If m_CommentsKeyLookup.Item(KeyId) Is Nothing Then
                                m_CommentsKeyLookup.Add(KeyId, 0)
                            End If
                        End If
                    Loop
                End If

            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        Finally
            If dbreader IsNot Nothing Then
                ' The reader is closed in Finally so that an exception while reading does not
                ' leave it open on the connection.
                dbreader.Close()
                dbreader = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Loads every key with its highlight level into a new lookup. When the connection is down, the
    ''' lookup ends up empty.
    ''' </summary>
    Public Sub BuildHighlightsKeyLookup()
        Dim SQL As String
        Dim Errs As String
        Dim dbreader As Common.DbDataReader = Nothing
        SQL = ""
        Errs = ""
        Dim KeyId As String = ""
        Dim Highlight As Integer = 0

        Try

            m_HighlightsKeyLookup = Nothing
            m_HighlightsKeyLookup = New System.Collections.Hashtable

            If m_IsConnected Then

                ' There is no GROUP BY here. If several rows share a key, the first row read
                ' supplies the value and later ones are skipped by the guard below.
                SQL = "SELECT KEYID, HIGHLIGHT FROM " & m_HighlightsTableName

                dbreader = DBI.RunQueryGetReader(SQL, 60, Errs)
                If dbreader IsNot Nothing Then
                    Do While dbreader.Read = True
                        If Not IsDBNull(dbreader("KEYID")) = True Then
                            KeyId = CStr(dbreader("KEYID"))
                            ' Reset for each row, so a NULL HIGHLIGHT becomes 0 instead of
                            ' carrying over the previous row's level.
                            Highlight = 0
                            If Not IsDBNull(dbreader("HIGHLIGHT")) = True Then
                                Highlight = CInt(dbreader("HIGHLIGHT"))
                            End If
                            If m_HighlightsKeyLookup.Item(KeyId) Is Nothing Then
                                m_HighlightsKeyLookup.Add(KeyId, Highlight)
                            End If
                        End If
                    Loop
                End If

            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        Finally
            If dbreader IsNot Nothing Then
                dbreader.Close()
                dbreader = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Answers from memory only, so it reflects the last BuildCommentsKeyLookup plus any Add or
    ''' Remove calls since. Key must not be Nothing, because the Hashtable indexer throws
    ''' ArgumentNullException for a null key.
    ''' </summary>
    Public Function DoesCommentKeyExist(ByVal Key As String) As Boolean
        Dim ReturnValue As Boolean = False

        ' Creates the lookup on first use, so a check made before any build returns False instead
        ' of failing.
        If m_CommentsKeyLookup Is Nothing Then m_CommentsKeyLookup = New System.Collections.Hashtable()

        If m_CommentsKeyLookup IsNot Nothing Then
            If m_CommentsKeyLookup.Item(Key) IsNot Nothing Then
                ReturnValue = True
            End If
        End If

        Return ReturnValue

    End Function

    ''' <summary>
    ''' Returns True for any key in the highlight lookup, including one loaded from the table with
    ''' level 0.
    ''' </summary>
    Public Function DoesHighlightsKeyExist(ByVal Key As String) As Boolean
        Dim ReturnValue As Boolean = False

        If m_HighlightsKeyLookup Is Nothing Then m_HighlightsKeyLookup = New System.Collections.Hashtable()

        If m_HighlightsKeyLookup IsNot Nothing Then
            If m_HighlightsKeyLookup.Item(Key) IsNot Nothing Then
                ReturnValue = True
            End If
        End If

        Return ReturnValue

    End Function

    ''' <summary>
    ''' Returns 0 both for a missing key and for a key stored with level 0, so the result alone
    ''' cannot tell them apart.
    ''' </summary>
    Public Function GetHighlight(ByVal Key As String) As Integer
        Dim Highlight As Integer = 0
        Dim tmp As Object

        If m_HighlightsKeyLookup Is Nothing Then m_HighlightsKeyLookup = New System.Collections.Hashtable()

        If m_HighlightsKeyLookup IsNot Nothing Then
            tmp = m_HighlightsKeyLookup.Item(Key)
            If tmp IsNot Nothing Then
                ' CInt unboxes the stored value. Every value put in this lookup is an Integer.
                Highlight = CInt(tmp)
            End If
        End If

        Return Highlight

    End Function

    ''' <summary>
    ''' Level 0 clears the highlight: the key leaves the lookup and all of its rows are deleted. Any
    ''' other level is written to memory and then to the table, for example SetHighlight("A", 3) on
    ''' a new key sets the lookup entry, the UPDATE touches 0 rows, and an INSERT follows.
    ''' </summary>
    Public Sub SetHighlight(ByVal Key As String, ByVal Highlight As Integer)
        Dim tmp As Object = Nothing

        If m_HighlightsKeyLookup Is Nothing Then m_HighlightsKeyLookup = New System.Collections.Hashtable()

        If Highlight = 0 Then
            Me.RemoveKeyFromHighlightsLookup(Key)
            Me.DeleteRecordsFromHighlights(Key)
        Else
            If m_HighlightsKeyLookup IsNot Nothing Then
                ' Assigning through the indexer adds the key when it is missing and replaces the
                ' value when it is present.
                m_HighlightsKeyLookup.Item(Key) = Highlight
            Else
                m_HighlightsKeyLookup.Add(Key, Highlight)
            End If

            ' Exceptions thrown by the insert inside SetHighlightInDatabase are not caught, so
            ' they leave SetHighlight after the lookup has already changed.
            SetHighlightInDatabase(Key, Highlight)

        End If

    End Sub

    ''' <summary>
    ''' Touches memory only, and never overwrites a level already stored for the key, unlike
    ''' SetHighlight.
    ''' </summary>
    Public Sub AddKeyToHighlightsLookup(ByVal Key As String, ByVal Highlight As Integer)
        If m_HighlightsKeyLookup Is Nothing Then m_HighlightsKeyLookup = New System.Collections.Hashtable()
        If m_HighlightsKeyLookup.Item(Key) Is Nothing Then
            m_HighlightsKeyLookup.Add(Key, Highlight)
        End If

    End Sub

    ''' <summary>
    ''' Touches memory only. The table rows stay until DeleteRecordsFromHighlights runs.
    ''' </summary>
    Public Sub RemoveKeyFromHighlightsLookup(ByVal Key As String)
        If m_HighlightsKeyLookup Is Nothing Then m_HighlightsKeyLookup = New System.Collections.Hashtable()
        If m_HighlightsKeyLookup.Item(Key) IsNot Nothing Then
            m_HighlightsKeyLookup.Remove(Key)
        End If

    End Sub

    ''' <summary>
    ''' Touches memory only and records a key as having notes. Adding a key that is already present
    ''' has no effect.
    ''' </summary>
    Public Sub AddKeyToCommentsLookup(ByVal Key As String)
        If m_CommentsKeyLookup Is Nothing Then m_CommentsKeyLookup = New System.Collections.Hashtable()
        If m_CommentsKeyLookup.Item(Key) Is Nothing Then
            m_CommentsKeyLookup.Add(Key, 0)
        End If

    End Sub

    ''' <summary>
    ''' Touches memory only. Removing a key that is not present has no effect.
    ''' </summary>
    Public Sub RemoveKeyFromCommentsLookup(ByVal Key As String)
        If m_CommentsKeyLookup Is Nothing Then m_CommentsKeyLookup = New System.Collections.Hashtable()
        If m_CommentsKeyLookup.Item(Key) IsNot Nothing Then
            m_CommentsKeyLookup.Remove(Key)
        End If

    End Sub

#End Region

#Region "DataTable Methods"

    ''' <summary>
    ''' Builds a one-row table that matches the notes table columns. The placeholder row has ORDINAL
    ''' 0, an empty note, the current time and the current user. GetCommentsData then accepts
    ''' changes, so the row is Unchanged and SaveData skips it until it is edited.
    ''' </summary>
    Private Function CreateNewDataTable(ByVal Key As String) As DataTable
        Dim newDt As DataTable = New DataTable("Attributes")
        Dim Col As DataColumn
        Col = New DataColumn("KEYID", GetType(String))
        newDt.Columns.Add(Col)
        Col = New DataColumn("ORDINAL", GetType(Integer))
        newDt.Columns.Add(Col)
        Col = New DataColumn("MCOMMENT", GetType(String))
        newDt.Columns.Add(Col)
        Col = New DataColumn("DATESTAMP", GetType(Date))
        newDt.Columns.Add(Col)
        Col = New DataColumn("USERNAME", GetType(String))
        newDt.Columns.Add(Col)

        Dim newRow As DataRow = newDt.NewRow()
        newRow("KEYID") = Key
        newRow("ORDINAL") = 0
        newRow("MCOMMENT") = ""
        newRow("DATESTAMP") = Now()
        newRow("USERNAME") = m_UserName
        newDt.Rows.Add(newRow)


        Return newDt

    End Function

    ''' <summary>
    ''' Deletes every note for the key and returns the count reported by RunNonQuery, or 0 when not
    ''' connected. The comments lookup is not updated here.
    ''' </summary>
    Public Function DeleteRecordsFromComments(ByVal Key As String) As Integer
        Dim SQL, Errs As String
        Dim Fld As FileStructure

        SQL = ""
        Errs = ""
        Dim ReturnValue As Integer = 0
        Fld = New FileStructure

        If m_IsConnected Then


            SQL = ""

            SQL &= "DELETE FROM " & m_CommentsTableName & " "

            Fld.Datatype = "String"
            ' The key goes through PrepForSQL as a String field for the current connection type
            ' before it is placed in the WHERE clause.
            SQL &= "WHERE (KEYID = " & Fld.PrepForSQL(Key, DBConnectionObject.ConnectionType) & ")"

            ReturnValue = DBI.RunNonQuery(DB, SQL, 120, Errs)
            If Errs Is Nothing Then Errs = ""
            If Not Errs.Trim = "" Then
                bsMessageBox(Errs, , , "Error")
            End If

        End If

        Return ReturnValue


    End Function

    ''' <summary>
    ''' Deletes every highlight row for the key and returns the count reported by RunNonQuery, or 0
    ''' when not connected. SetHighlight(Key, 0) calls it after removing the key from the lookup.
    ''' </summary>
    Public Function DeleteRecordsFromHighlights(ByVal Key As String) As Integer
        Dim SQL, Errs As String
        Dim Fld As FileStructure

        SQL = ""
        Errs = ""
        Dim ReturnValue As Integer = 0
        Fld = New FileStructure

        If m_IsConnected Then


            SQL = ""

            SQL &= "DELETE FROM " & m_HighlightsTableName & " "

            Fld.Datatype = "String"
            SQL &= "WHERE (KEYID = " & Fld.PrepForSQL(Key, DBConnectionObject.ConnectionType) & ")"

            ReturnValue = DBI.RunNonQuery(DB, SQL, 120, Errs)
            If Errs Is Nothing Then Errs = ""
            If Not Errs.Trim = "" Then
                bsMessageBox(Errs, , , "Error")
            End If

        End If

        Return ReturnValue


    End Function

    ''' <summary>
    ''' Deletes the single note identified by key and ordinal. SaveData calls it for rows deleted in
    ''' the grid.
    ''' </summary>
    Public Function DeleteRecordFromComments(ByVal Key As String, ByVal Ordinal As Integer) As Integer
        Dim SQL, Errs As String
        Dim Fld As FileStructure

        SQL = ""
        Errs = ""
        Dim ReturnValue As Integer = 0
        Fld = New FileStructure

        If m_IsConnected Then


            SQL = ""

            SQL &= "DELETE FROM " & m_CommentsTableName & " "

            Fld.Datatype = "String"
            SQL &= "WHERE (KEYID = " & Fld.PrepForSQL(Key, DBConnectionObject.ConnectionType, DBConnectionObject.DefaultDateFormat) & " "

            SQL &= " AND "

            SQL &= "ORDINAL = " & Ordinal.ToString() & ")"

            ReturnValue = DBI.RunNonQuery(DB, SQL, 120, Errs)
            If Errs Is Nothing Then Errs = ""
            If Not Errs.Trim = "" Then
                bsMessageBox(Errs, , , "Error")
            End If

        End If

        Return ReturnValue


    End Function

    ''' <summary>
    ''' Performs an update-or-insert. It updates every row for the key and inserts one only when the
    ''' update reports 0 affected rows. There is no m_IsConnected check here.
    ''' </summary>
    Public Sub SetHighlightInDatabase(ByVal Key As String, ByVal Highlight As Integer)
        Dim SQL, Errs As String
        Dim Fld As FileStructure

        SQL = ""
        Errs = ""
        Fld = New FileStructure
        Dim dt As DataTable = Nothing
        Dim retval As Integer = 0


        Fld.Datatype = "String"

        'Try to do the update
        SQL = ""
        SQL &= "UPDATE " & m_HighlightsTableName & " SET HIGHLIGHT = " & Highlight.ToString() & " "

        Fld.Datatype = "String"
        SQL &= "WHERE (KEYID = " & Fld.PrepForSQL(Key, DBConnectionObject.ConnectionType) & ")"

        retval = DBI.RunNonQuery(DbConn, SQL, 120, Errs)
        If Errs Is Nothing Then Errs = ""
        If Not Errs.Trim = "" Then
            bsMessageBox(Errs, , , "Error")
            ' Returns after an update error so that no insert is attempted on top of a failed
            ' update.
            Exit Sub
        End If

        'If retval is zero, then we need to do an Insert
        If retval = 0 Then
            AddNewHighlightsRecordInDatabase(Key, Highlight)
        End If


    End Sub

    ''' <summary>
    ''' Inserts one note row. USERNAME is always the current user, not a value from the row being
    ''' saved. Any error is thrown rather than shown.
    ''' </summary>
    Public Function AddNewCommentsRecordInDatabase(ByVal KeyId As String, ByVal Ordinal As Integer, ByVal Comment As String, ByVal DateStamp As Date) As Integer
        Dim SQL, Errs As String
        Dim Fld As FileStructure

        Dim ReturnValue As Integer = 0
        SQL = ""
        Errs = ""
        Fld = New FileStructure


        SQL = ""

        SQL &= "INSERT INTO " & m_CommentsTableName & "(KEYID, ORDINAL, MCOMMENT, DATESTAMP, USERNAME) "


        SQL &= "VALUES("

        Fld.Datatype = "String"
        SQL &= Fld.PrepForSQL(KeyId, DBConnectionObject.ConnectionType) & ", "

        SQL &= Ordinal.ToString & ", "

        SQL &= Fld.PrepForSQL(Comment, DBConnectionObject.ConnectionType) & ", "

        Fld.Datatype = "DateTime"
        ' ToShortDateString keeps only the date, so a note stamped at 14:30 is written with no
        ' time of day, formatted according to DefaultDateFormat.
        SQL &= Fld.PrepForSQL(DateStamp.ToShortDateString, DBConnectionObject.ConnectionType, DBConnectionObject.DefaultDateFormat) & ", "

        Fld.Datatype = "String"
        SQL &= Fld.PrepForSQL(m_UserName, DBConnectionObject.ConnectionType)

        SQL &= ")"

        ReturnValue = DBI.RunNonQuery(DbConn, SQL, 120, Errs)
        If Errs Is Nothing Then Errs = ""
        If Not Errs.Trim = "" Then
            Throw New Exception(Errs)
        End If


        Return ReturnValue

    End Function

    ''' <summary>
    ''' Inserts one highlight row and throws on any reported error. SetHighlightInDatabase calls it
    ''' when its update matched nothing.
    ''' </summary>
    Public Function AddNewHighlightsRecordInDatabase(ByVal KeyId As String, ByVal Highlight As Integer) As Integer
        Dim SQL, Errs As String
        Dim Fld As FileStructure

        Dim ReturnValue As Integer = 0
        SQL = ""
        Errs = ""
        Fld = New FileStructure


        SQL = ""

        SQL &= "INSERT INTO " & m_HighlightsTableName & "(KEYID, HIGHLIGHT) "


        SQL &= "VALUES("

        Fld.Datatype = "String"
        SQL &= Fld.PrepForSQL(KeyId, DBConnectionObject.ConnectionType) & ", "

        SQL &= Highlight.ToString

        SQL &= ")"

        ReturnValue = DBI.RunNonQuery(DbConn, SQL, 120, Errs)
        If Errs Is Nothing Then Errs = ""
        If Not Errs.Trim = "" Then
            Throw New Exception(Errs)
        End If


        Return ReturnValue

    End Function

    ''' <summary>
    ''' Rewrites the note, date and user of the row matched by key and ordinal, and returns the
    ''' affected count. SaveData treats 0 as meaning no such row exists and inserts instead.
    ''' </summary>
    Public Function UpdateCommentsRecordInDatabase(ByVal KeyId As String, ByVal Ordinal As Integer, ByVal Comment As String, ByVal DateStamp As Date) As Integer
        Dim SQL, Errs As String
        Dim Fld As FileStructure
        Dim ReturnValue As Integer = 0
        SQL = ""
        Errs = ""
        Fld = New FileStructure


        SQL = ""

        SQL &= "UPDATE " & m_CommentsTableName
        SQL &= " SET "

        Fld.Datatype = "String"
        SQL &= "MCOMMENT = " & Fld.PrepForSQL(Comment, DBConnectionObject.ConnectionType) & ", "

        Fld.Datatype = "DateTime"
        ' As in the insert, only the date part of DateStamp is written.
        SQL &= "DATESTAMP = " & Fld.PrepForSQL(DateStamp.ToShortDateString, DBConnectionObject.ConnectionType, DBConnectionObject.DefaultDateFormat) & ", "

        Fld.Datatype = "String"
        SQL &= "USERNAME = " & Fld.PrepForSQL(m_UserName, DBConnectionObject.ConnectionType) & " "


        Fld.Datatype = "String"
        SQL &= "WHERE (KEYID = " & Fld.PrepForSQL(KeyId, DBConnectionObject.ConnectionType)

        SQL &= " AND "

        SQL &= "ORDINAL = " & Ordinal.ToString & ")"


        ReturnValue = DBI.RunNonQuery(DbConn, SQL, 120, Errs)
        If Errs Is Nothing Then Errs = ""
        If Not Errs.Trim = "" Then
            Throw New Exception(Errs)
        End If


        Return ReturnValue

    End Function

    ''' <summary>
    ''' Sets the level on every row for the key and throws on any reported error. The return value
    ''' is the count from RunNonQuery.
    ''' </summary>
    Public Function UpdateHighlightsRecordInDatabase(ByVal KeyId As String, ByVal Highlight As Integer) As Integer
        Dim SQL, Errs As String
        Dim Fld As FileStructure
        Dim ReturnValue As Integer = 0
        SQL = ""
        Errs = ""
        Fld = New FileStructure


        SQL = ""

        SQL &= "UPDATE " & m_HighlightsTableName
        SQL &= " SET "

        SQL &= "HIGHLIGHT = " & Highlight.ToString
        SQL &= " "

        Fld.Datatype = "String"
        SQL &= "WHERE (KEYID = " & Fld.PrepForSQL(KeyId, DBConnectionObject.ConnectionType) & ")"

        ReturnValue = DBI.RunNonQuery(DbConn, SQL, 120, Errs)
        If Errs Is Nothing Then Errs = ""
        If Not Errs.Trim = "" Then
            Throw New Exception(Errs)
        End If


        Return ReturnValue

    End Function

    ''' <summary>
    ''' Returns the notes for a key ordered by ORDINAL, or Nothing when not connected. With AutoAdd,
    ''' an empty result or a failed query yields the placeholder table instead. Without AutoAdd, an
    ''' empty result is returned as an empty table and a failed query as Nothing.
    ''' </summary>
    Public Function GetCommentsData(ByVal Key As String, ByVal AutoAdd As Boolean) As DataTable
        Dim SQL, Errs As String
        Dim Fld As FileStructure

        Dim dt As DataTable = Nothing
        Dim dc As DataColumn = Nothing

        SQL = ""
        Errs = ""
        Fld = New FileStructure

        If m_IsConnected Then

            SQL = ""

            SQL &= "SELECT KEYID, ORDINAL, MCOMMENT, DATESTAMP, USERNAME FROM " & m_CommentsTableName & " "

            Fld.Datatype = "String"
            SQL &= "WHERE (KEYID = " & Fld.PrepForSQL(Key, DBConnectionObject.ConnectionType, DBConnectionObject.DefaultDateFormat) & ") "

            SQL &= "ORDER BY ORDINAL"

            dt = DBI.RunQuery(SQL, 120, Errs)
            If Errs Is Nothing Then Errs = ""
            If Not Errs.Trim = "" Then
                bsMessageBox(Errs, , , "Error")
                ' The partial result is discarded, so the error case falls through to the AutoAdd
                ' check below.
                dt = Nothing
            End If

            If dt IsNot Nothing Then
                'Handle the case when no comments were found for this key
                If dt.Rows.Count = 0 Then
                    If AutoAdd Then
                        dt = CreateNewDataTable(Key)
                    End If
                End If
            End If

            If dt Is Nothing Then
                If AutoAdd Then
                    dt = CreateNewDataTable(Key)
                End If

            End If


        End If

        If dt IsNot Nothing Then
            ' Clears ReadOnly on every column so that the caller can edit any field of the
            ' returned rows.
            For Each dc In dt.Columns
                dc.ReadOnly = False
            Next
            ' Marks all rows Unchanged, so the row states later seen by SaveData reflect only the
            ' edits made after this call.
            dt.AcceptChanges()
        End If


        Return dt

    End Function

    ''' <summary>
    ''' Writes the edits in a table from GetCommentsData back to the database. Deleted rows become
    ''' deletes, Added and Modified rows become an update with an insert as fallback, and Unchanged
    ''' rows are skipped. It does not accept changes on dt, so the caller decides when rows count as
    ''' saved.
    ''' </summary>
    Public Sub SaveData(ByVal dt As DataTable)
        Dim KeyId As String = ""
        Dim Ordinal As Integer = 0
        Dim Comment As String = ""
        Dim DateStamp As Date = Now()
        Dim UserName As String = ""
        Dim dr As DataRow = Nothing
        Dim Version As DataRowVersion

        If dt Is Nothing Then Return
        If dt.Rows.Count = 0 Then Return

        For Each dr In dt.Rows
            KeyId = ""
            Ordinal = 0
            Comment = ""
            ' Each field is reset for every row, so a NULL column falls back to its default
            ' instead of the previous row's value. DATESTAMP defaults to the current time.
            DateStamp = Now()
            UserName = ""
            Version = DataRowVersion.Default
            ' A deleted row's current values cannot be read (ADO.NET throws
            ' DeletedRowInaccessibleException), so its Original version supplies the key and
            ' ordinal that identify the row to delete.
            If dr.RowState = DataRowState.Deleted Then Version = DataRowVersion.Original
            If Not IsDBNull(dr("KEYID", Version)) Then KeyId = CStr(dr("KEYID", Version))
            If Not IsDBNull(dr("ORDINAL", Version)) Then Ordinal = CInt(dr("ORDINAL", Version))
            If Not IsDBNull(dr("MCOMMENT", Version)) Then Comment = CStr(dr("MCOMMENT", Version))
            If Not IsDBNull(dr("DATESTAMP", Version)) Then DateStamp = CDate(dr("DATESTAMP", Version))
            If Not IsDBNull(dr("USERNAME", Version)) Then UserName = CStr(dr("USERNAME", Version))
            If dr.RowState = DataRowState.Deleted Then DeleteRecordFromComments(KeyId, Ordinal)
            If dr.RowState = DataRowState.Added Or dr.RowState = DataRowState.Modified Then
                ' An Added row whose key and ordinal already exist in the table is updated rather
                ' than inserted twice. Exceptions from the update or insert leave SaveData at
                ' once, so later rows in the loop are not written.
                If UpdateCommentsRecordInDatabase(KeyId, Ordinal, Comment, DateStamp) = 0 Then
                    AddNewCommentsRecordInDatabase(KeyId, Ordinal, Comment, DateStamp)
                End If
            End If
        Next


    End Sub

#End Region

End Class
