' Part of the query-builder user control. The SQLite button copies the grid's bound DataTable into
' a new database file: it builds CREATE TABLE from the column types, turns each row into a literal
' INSERT, runs the INSERTs in transactional batches and reports throughput. Focusing a file node
' in the worlds directory tree shows its name and path. The two save buttons first run the
' quick-query filter check and only then raise events for the hosting form. The options dialog
' copies settings fields in and back out. ParentChildNode pairs two tree-list nodes.
Option Explicit On

Imports System
Imports System.Environment
Imports System.Data
Imports System.Data.Common

Imports System.Data.SQLite
Imports System.Text
Imports System.IO
Imports System.Collections
Imports System.ComponentModel

Imports System.Web.Services
Imports DorbeTo
Imports System.Web.Mail
Imports System.Security.Cryptography
Imports System.Xml.Serialization

Imports NorteVo
Imports BrasaZa
Imports BrasaZa.DatabaseClasses

Imports QueryDesigner.Documents

Imports CyroVia.Visualization

Partial Public Class WorldQueryBuilder
    Inherits System.Windows.Forms.UserControl

#Region " Web Service objects and variables... "

#End Region

#Region " Flags used to signal parent form that certain operations should be done... "

#End Region

    ''' <summary>
    ''' The export works in order: reset the file, create OUTTABLE, insert rows in batches, then
    ''' show the row total and rate. The Finally block closes and compresses the database whenever
    ''' one was opened.
    ''' </summary>
    Private Sub btnToSqlLite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToSqlLite.Click
        Dim RecCount As Integer
        Dim conn As DbConnection
        Dim SQL As String = ""
        Dim sbInsert As StringBuilder
        Dim db As BrasaZa.DatabaseClasses.DBInstance
        Dim ColType As String
        Dim col As DataColumn
        Dim row As DataRow
        Dim Dt As DataTable
        Dim ErrMsg As String
        Dim First As Boolean
        db = Nothing
        First = True
        Dim RecsPerSecond, RowsAffected, BatchSize As Integer
        Dim sbBatch As StringBuilder
        Dim Seconds As Integer
        Dim Comma As String = ""
        ColType = ""
        conn = Nothing
        ErrMsg = ""
        ' Number of INSERT statements collected before each transactional run.
        BatchSize = 100
        Dim TotalRows As Integer
        Dim EndTime, StartTime As TimeSpan
        sbBatch = New StringBuilder
        sbInsert = New StringBuilder
        Dim sbValue As New StringBuilder
        RowsAffected = 0
        RecCount = 0
        TotalRows = 0
        StartTime = Nothing
        EndTime = Nothing

        Try
            ' If the grid is bound to something that is not a DataTable, CType throws and the
            ' outer Catch shows the message.
            Dt = CType(ViewGrid.DataSource, DataTable)
            If Dt Is Nothing Then
                MsgBox("Dt Is Nothing")
                Exit Sub
            End If
            If Dt.Rows.Count = 0 Then
                MsgBox("Dt.Rows.Count = 0")
                Exit Sub
            End If

            ' The old file is removed first so that CREATE TABLE OUTTABLE starts on an empty
            ' database. If the delete fails, the export stops.
            If File.Exists("C:\TEST.DB") Then
                Try
                    File.Delete("C:\TEST.DB")
                    Application.DoEvents()
                Catch ex As Exception
                    MsgBox(ex.Message)
                    Exit Sub
                End Try
            End If

            ' The connection is opened only after the old file has been removed. db stays Nothing
            ' on the earlier exits, so the Finally block skips Close and CompressDatabase for
            ' them.
            db = New BrasaZa.DatabaseClasses.DBInstance("Data Source=c:\TEST.DB;Cache Size=256000;Page Size=2048;Synchronous=Off", ConnectionTypes.SqlLite)
            conn = db.Connect()

            ' The column types map to SQL types. For example, a String column with MaxLength 50
            ' followed by an Int32 column Qty gives CREATE TABLE OUTTABLE ("Name"
            ' VARCHAR(50),"Qty" NUMBER(16,4)). A type not listed gets an empty type name, so the
            ' column is declared by name alone.
            SQL = "CREATE TABLE OUTTABLE ("
            For Each col In Dt.Columns
                If First Then
                    First = False
                    Comma = ""
                Else
                    Comma = ","
                End If
                Select Case col.DataType.Name
                    Case "String"
                        ColType = "VARCHAR(" & col.MaxLength.ToString() & ")"
                    Case "Int32"
                        ColType = "NUMBER(16,4)"
                    Case "Int16"
                        ColType = "NUMBER(16,4)"
                    Case "DateTime"
                        ColType = "DATE"
                    Case "Date"
                        ColType = "DATE"
                    Case "Decimal"
                        ColType = "NUMBER(16,4)"
                    Case "Double"
                        ColType = "NUMBER(16,4)"
                    Case Else
                        ColType = ""
                End Select
                ' Embedded double quotes are doubled so the identifier stays quoted. A column
                ' named a"b becomes "a""b".
                SQL = SQL & Comma & """" & col.ColumnName.Replace("""", """""") & """" & " " & ColType
            Next
            SQL &= ")"
            db.RunNonQuery(conn, SQL, 30, ErrMsg)
            If ErrMsg IsNot Nothing AndAlso ErrMsg.Trim() <> "" Then
                MsgBox(ErrMsg)
                Exit Sub
            End If

            ' The clock starts after the table exists, so the reported rate covers only the
            ' inserts.
            StartTime = New TimeSpan(Now.Ticks)
            First = True
            Comma = ""
            Dim Elapsed As TimeSpan

            For Each row In Dt.Rows
                ' The per-row buffer, First and Comma are reset for every row, so each VALUES list
                ' starts without a leading comma.
                sbInsert.Length = 0
                sbInsert.Append("INSERT INTO OUTTABLE VALUES(")
                First = True
                Comma = ""
                For Each col In Dt.Columns
                    sbValue.Length = 0
                    If First Then
                        First = False
                        Comma = ""
                    Else
                        Comma = ","
                    End If
                    ' This Select matches on the full type name while the one above uses the
                    ' short Name. A type not listed here is written by Case Else as quoted text,
                    ' so every column still gets a value and columns and values stay aligned.
                    Select Case col.DataType.ToString()
                        Case "System.String"
                            If Not IsDBNull(row(col.ColumnName)) Then
                                sbValue.Append(Comma)
                                sbValue.Append("'")
                                ' Single quotes are doubled to keep the literal intact. O'Neil is
                                ' written as 'O''Neil'.
                                sbValue.Append(row(col.ColumnName).ToString().Replace("'", "''"))
                                sbValue.Append("'")
                            Else
                                sbValue.Append(Comma)
                                sbValue.Append("NULL")
                            End If
                        Case "System.Int32", "System.Int16", "System.Decimal", "System.Double"
                            If Not IsDBNull(row(col.ColumnName)) Then
                                sbValue.Append(Comma)
                                ' Invariant culture keeps a period as the decimal point. 1234.5 is
                                ' written as 1234.5 even when the current culture would show
                                ' 1234,5.
                                sbValue.Append(Convert.ToString(row(col.ColumnName), System.Globalization.CultureInfo.InvariantCulture))
                            Else
                                sbValue.Append(Comma)
                                sbValue.Append("NULL")
                            End If
                        Case "System.DateTime", "System.Date"
                            If Not IsDBNull(row(col.ColumnName)) Then
                                sbValue.Append(Comma)
                                sbValue.Append("'")
                                ' Dates are stored as month/day/year text, and any time of day is
                                ' dropped.
                                sbValue.Append(Format(row(col.ColumnName), "MM/dd/yyyy"))
                                sbValue.Append("'")
                            Else
                                sbValue.Append(Comma)
                                sbValue.Append("NULL")
                            End If
                        Case Else
                            If Not IsDBNull(row(col.ColumnName)) Then
                                sbValue.Append(Comma)
                                sbValue.Append("'")
                                sbValue.Append(Convert.ToString(row(col.ColumnName), System.Globalization.CultureInfo.InvariantCulture).Replace("'", "''"))
                                sbValue.Append("'")
                            Else
                                sbValue.Append(Comma)
                                sbValue.Append("NULL")
                            End If
                    End Select
                    sbInsert.Append(sbValue.ToString())
                Next
                ' The trailing semicolon separates the statements when several rows are joined in
                ' sbBatch.
                sbInsert.Append("); ")
                sbBatch.Append(sbInsert.ToString())
                RecCount += 1

                ' Each full batch of 100 INSERTs runs as one transaction. A thrown error stops
                ' the export, while text returned in ErrMsg is only shown and the loop
                ' continues.
                If RecCount >= BatchSize Then
                    Try
                        RowsAffected = db.RunNonQueryInTransaction(conn, sbBatch.ToString(), 30, ErrMsg)
                        If ErrMsg Is Nothing Then
                            ErrMsg = ""
                        End If
                        If ErrMsg.Trim() <> "" Then
                            MsgBox(ErrMsg)
                        End If
                        TotalRows += RowsAffected
                        ' The counter and buffer are cleared only after a batch has run, so each
                        ' row is sent exactly once.
                        RecCount = 0
                        sbBatch.Length = 0
                    Catch ex As Exception
                        MsgBox(ex.Message)
                        Exit Sub
                    End Try
                End If
            Next

            ' This sends the rows left after the last full batch. For example, 250 rows run as two
            ' batches of 100 in the loop and 50 here; exactly 200 rows leave nothing here. An
            ' exception here reaches the outer Catch, so no summary is shown.
            If sbBatch.Length > 0 Then
                RowsAffected = db.RunNonQueryInTransaction(conn, sbBatch.ToString(), 30, ErrMsg)
                If ErrMsg Is Nothing Then
                    ErrMsg = ""
                End If
                If ErrMsg.Trim() <> "" Then
                    MsgBox(ErrMsg)
                End If
                TotalRows += RowsAffected
            End If

            ' Elapsed time is measured from the wall-clock date and time, and clamped
            ' to at least 1 second to avoid dividing by zero. For example, 1000 rows in 4 s
            ' gives 250, and 250 rows in under a second also gives 250.
            EndTime = New TimeSpan(Now.Ticks)
            Elapsed = EndTime.Subtract(StartTime)
            ' CInt rounds to the nearest whole number, with halves going to the even one: 2.5 s
            ' becomes 2 and 3.5 s becomes 4.
            Seconds = CInt(Elapsed.TotalSeconds)
            If Seconds < 1 Then
                Seconds = 1
            End If
            RecsPerSecond = CInt(Math.Round(TotalRows / Seconds, 0))
            MsgBox("Done: Rows=" & TotalRows.ToString() & ", RecsPerSecond=" & RecsPerSecond.ToString())

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Exit Sub inside the Try still runs this block. A failed CREATE TABLE or batch
            ' therefore still closes and compresses the partly written file.
            If db IsNot Nothing Then
                db.Close()
                db.CompressDatabase("C:\TEST.DB")
            End If
            db = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Only nodes whose tag is a file-type BlueSkyDirectoryNode update the two text boxes. Focusing
    ''' a folder or an untagged node leaves the previous selection shown.
    ''' </summary>
    Private Sub WorldsDirTree_FocusedNodeChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles WorldsDirTree.FocusedNodeChanged
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = GetSelectedWorldsDirNode()
        If node IsNot Nothing AndAlso node.Tag IsNot Nothing AndAlso TypeOf node.Tag Is BlueSkyDirectoryNode AndAlso CType(node.Tag, BlueSkyDirectoryNode).Type = BlueSkyDirectoryNode.NodeTypes.File Then
            txtSelectedWorld.Text = CType(node.Tag, BlueSkyDirectoryNode).Name
            txtSelectedWorldPath.Text = CType(node.Tag, BlueSkyDirectoryNode).FullPath
        End If
    End Sub

    ''' <summary>
    ''' The event is raised only when validation returns True. If the user picks Cancel in the
    ''' warning, nothing is saved or run.
    ''' </summary>
    Private Sub btnSaveAndRunButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndRunButton.Click
        If Not ValidateQuickQueryConditions() Then
            Exit Sub
        End If
        RaiseEvent SaveAndRunClickEvent()
    End Sub

    Private Sub btnSaveAndCloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndCloseButton.Click
        If Not ValidateQuickQueryConditions() Then
            Exit Sub
        End If
        RaiseEvent SaveAndCloseClickEvent()
    End Sub

    ''' <summary>
    ''' Returns False only when at least one quick-query condition has no selected values and the
    ''' user picks Cancel. Choosing OK lets the query go ahead even with empty filters.
    ''' </summary>
    Private Function ValidateQuickQueryConditions() As Boolean
        Dim MissingFields As ArrayList
        Dim Msg As String
        Dim ctl As System.Windows.Forms.Control = Nothing
        MissingFields = New ArrayList
        Dim FieldName As String
        Dim FoundMissing As Boolean = False
        Msg = ""
        Dim CrLf As String
        Dim IsValid As Boolean
        Dim qqc As QuickQueryConditionObject
        CrLf = Chr(13) & Chr(10)
        FieldName = ""
        IsValid = True

        Try
            For Each ctl In cScroller.Controls
                If TypeOf ctl Is QuickQueryConditionObject Then
                    qqc = CType(ctl, QuickQueryConditionObject)
                    ' Every QuickQueryConditionObject among cScroller's controls with zero
                    ' selected values is collected. For example, two such fields Region and Brand
                    ' are listed on separate lines in one warning.
                    If qqc.SelectedValues.Count = 0 Then
                        MissingFields.Add(qqc.FieldName)
                        FoundMissing = True
                    End If
                End If
            Next

            If FoundMissing Then
                Msg = ""
                Msg = Msg & "No filter values selected for: " & CrLf & CrLf
                For Each FieldName In MissingFields
                    Msg = Msg & FieldName & CrLf
                Next
                Msg = Msg & CrLf & "An invalid query will be generated if you specified to filter on a field, but did not pick any values. " & CrLf & CrLf & "If you want to fix this issue, click Cancel."
                If NorteVo.Globals.bsMessageBox(Msg, bsMsgBox.Buttons.OKCancel, bsMsgBox.MsgBoxStyle.Exclamation, "Warning") = bsMsgBox.ReturnValues.Cancel Then
                    IsValid = False
                End If
            End If
        Catch ex As Exception
        End Try

        ' Any exception during the scan is swallowed, and the value returned is whatever IsValid
        ' was at that point.
        Return IsValid
    End Function

    ''' <summary>
    ''' Runs on btnQueryProperties clicks. The current settings are copied into the dialog before it
    ''' is shown.
    ''' </summary>
    Private Sub btnExportOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQueryProperties.Click
        Try
            Dim frm As New AddInExcelOptions
            frm.IncludePivotTable = m_BuildPivotTable
            frm.RunViaZENTAVIO = m_RunViaZENTAVIO
            frm.DownloadZENTAVIOLog = m_DownloadZENTAVIOLog
            frm.Description = m_DatasetDescription
            frm.ShowDialog()
            ' Settings are copied back only when the dialog reports Status True. Otherwise the
            ' fields keep their earlier values.
            If frm.Status Then
                m_BuildPivotTable = frm.IncludePivotTable
                m_RunViaZENTAVIO = frm.RunViaZENTAVIO
                m_DownloadZENTAVIOLog = frm.DownloadZENTAVIOLog
                m_DatasetDescription = frm.Description
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub InitWebService()
        ' Checks the ws connection against m_WebServiceDescriptor, using the timeout taken from
        ' the global settings.
        Globals.ValidateWebServiceConnection(ws, m_WebServiceDescriptor, NorteVo.Globals.GetWebServiceTimeoutSeconds(), False)
    End Sub

    Public Enum QueryBuildModes As Integer
        Standard = 0
        Wizard = 1
    End Enum

    Public Delegate Sub SaveAndCloseClickEventEventHandler()
    Public Delegate Sub SaveAndRunClickEventEventHandler()

End Class


''' <summary>
''' Holds a parent and a child tree-list node together. The constructor stores both as given and
''' does not check that the child belongs to the parent.
''' </summary>
Public Class ParentChildNode

    Public ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode
    Public ChildNode As DevExpress.XtraTreeList.Nodes.TreeListNode

    Public Sub New(ByVal Parent As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal Child As DevExpress.XtraTreeList.Nodes.TreeListNode)
        ParentNode = Parent
        ChildNode = Child
    End Sub
End Class
