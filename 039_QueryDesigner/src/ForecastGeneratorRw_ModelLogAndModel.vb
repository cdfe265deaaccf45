' Keeps a per-definition log table, named from Me.Def.Id plus "_MODELLOGS", in the forecast
' database, and reads each key's forecast model settings from the matching "_MODELS" table. The
' table maintenance methods need Me.Def set and the forecast database open, and they chain:
' ClearModelLogTable forces RebuildModelLogTable, which drops the table and then calls
' BuildModelLogTable. Every maintenance step appends its SQL and any errors to the shared Me.Log
' text and shows errors in a message box instead of raising them. The model readers take a key's
' row from the models table first, fall back to the definition's settings when there is no row or
' an error occurs, and in SetTheModel fall back to ExpertSelection if that also fails.
Imports System.Text
Imports BrasaZa.DatabaseClasses
Imports System.Data.Common
Imports System.Math
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports QueryDesigner.QueryDesignerForm
Imports BrasaZa
Imports NorteVo

Partial Public Class ForecastGeneratorRw

#Region "Log Table"

    ' builds the model log table when it is missing; drops and rebuilds it when forced
    Public Sub RebuildModelLogTable(ByVal ForceRebuild As Boolean)
        ' Errors is filled by RunNonQuery. SQL failures come back in this string rather than as
        ' exceptions, so each call below checks it.
        Dim SQL As String = ""
        Dim Errors As String = ""

        ' With no definition there is no table name to build, so the method returns quietly. A
        ' closed database, by contrast, throws from outside the Try and reaches the caller.
        If Me.Def Is Nothing Then Exit Sub
        If IsForecastDatabaseOpen() = False Then
            Me.Log = Me.Log & mNL & "Forecast database is not open in RebuildModelLogTable()" & mNL
            Throw New System.Exception("Forecast database is not open")
        End If

        Try
            ' If the table exists and ForceRebuild is False, nothing runs, so an existing table
            ' and its rows are kept.
            If Me.ForecastDBI.DoesTableExist(Me.Def.Id & "_MODELLOGS") = True Then
                If ForceRebuild = True Then
                    SQL = "DROP TABLE " & Me.Def.Id & "_MODELLOGS"
                    Me.Log = Me.Log & mNL & "Executing: " & SQL & " in RebuildModelLogTable()" & mNL
                    Me.ForecastDBI.RunNonQuery(Me.ForecastDB, SQL, 30, Errors)
                    If Errors Is Nothing Then Errors = ""
                    ' The rebuild only goes ahead when the drop reported no errors. A failed drop
                    ' leaves the old table in place and skips BuildModelLogTable.
                    If Errors.Trim <> "" Then
                        Me.Log = Me.Log & mNL & "[RebuildModelLogTable]: " & Errors
                        NorteVo.Globals.bsMessageBox(Errors, , , "Errors")
                    Else
                        Me.BuildModelLogTable()
                    End If
                End If
            Else
                ' A missing table is always built, whatever ForceRebuild says.
                Me.BuildModelLogTable()
            End If

        Catch ex As System.Exception
            Me.Log = Me.Log & mNL & "Exception in RebuildModelLogTable: " & mNL & ex.Message & mNL
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        End Try
        ' A separator line closes this method's entry in Me.Log on every path except the early
        ' exits above.
        Me.Log = Me.Log & mNL & "----------------------------------------------------------" & mNL
    End Sub

    ' drops the model log table
    Public Sub DropModelLogTable()
        ' Drops the table without rebuilding it. The table must therefore be built again before
        ' GetModelLog, DeleteFromModelLogTable or any insert can use it.
        Dim SQL As String = ""
        Dim Errors As String = ""

        If Me.Def Is Nothing Then Exit Sub
        If IsForecastDatabaseOpen() = False Then
            Me.Log = Me.Log & mNL & "Forecast database is not open in DropModelLogTable()" & mNL
            Throw New System.Exception("Forecast database is not open")
        End If

        Try
            ' Checking first means a missing table is not treated as an error. The method then
            ' just writes the separator to the log.
            If Me.ForecastDBI.DoesTableExist(Me.Def.Id & "_MODELLOGS") = True Then
                SQL = "DROP TABLE " & Me.Def.Id & "_MODELLOGS"
                Me.Log = Me.Log & mNL & "Executing: " & SQL & " in DropModelLogTable()" & mNL
                Me.ForecastDBI.RunNonQuery(Me.ForecastDB, SQL, 30, Errors)
                If Errors Is Nothing Then Errors = ""
                If Errors.Trim <> "" Then
                    Me.Log = Me.Log & mNL & "[DropModelLogTable]: " & Errors
                    NorteVo.Globals.bsMessageBox(Errors, , , "Errors")
                End If
            End If
        Catch ex As System.Exception
            Me.Log = Me.Log & mNL & "Exception in DropModelLogTable: " & mNL & ex.Message & mNL
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        End Try
        Me.Log = Me.Log & mNL & "----------------------------------------------------------" & mNL
    End Sub

    ''' <summary>
    ''' Creates the log table and an index on its key column. It assumes the table does not exist
    ''' yet and is normally called by RebuildModelLogTable after that check.
    ''' </summary>
    Public Sub BuildModelLogTable()
        Dim SQL As String = ""
        Dim Errors As String = ""
        Dim tempCol As FileStructure
        Dim tempCFS As FileStructureCollection
        Dim tempIndex As String

        If Me.Def Is Nothing Then Exit Sub
        If IsForecastDatabaseOpen() = False Then
            Me.Log = Me.Log & mNL & "Forecast database is not open in BuildModelLogTable()" & mNL
            Throw New System.Exception("Forecast database is not open")
        End If

        Try
            tempCFS = New FileStructureCollection()

            ' KEYID holds up to 500 characters. GetModelLog and DeleteFromModelLogTable both look
            ' rows up by this column.
            tempCol = New FileStructure
            With tempCol
                .ActualColumnName = "KEYID"
                .AliasColumnName = "KEYID"
                .SimpleColumnName = "KEYID"
                .ColumnSize = 500
                .Datatype = "VARCHAR"
            End With
            tempCFS.Add(tempCol)

            ' LOG holds up to 2048 characters, so each entry stored for a key must fit this width.
            tempCol = New FileStructure
            With tempCol
                .ActualColumnName = "LOG"
                .AliasColumnName = "LOG"
                .SimpleColumnName = "LOG"
                .IncludeDecimals = False
                .ColumnSize = 2048
                .Datatype = "VARCHAR"
            End With
            tempCFS.Add(tempCol)

            If tempCFS IsNot Nothing Then
                ' BuildCreateTableStatement is given the connection type, so the CREATE TABLE text
                ' follows the dialect of the connected database.
                SQL = tempCFS.BuildCreateTableStatement(Me.Def.Id & "_MODELLOGS", m_ConnObject.ConnectionType)
            End If

            Me.Log = Me.Log & mNL & "Generated in BuildModelLogTable: " & mNL & SQL & mNL
            Me.ForecastDBI.RunNonQuery(Me.ForecastDB, SQL, 30, Errors)
            If Errors Is Nothing Then Errors = ""
            If Errors.Trim <> "" Then
                Me.Log = Me.Log & mNL & "Errors: " & mNL & Errors & mNL
                NorteVo.Globals.bsMessageBox(Errors, , , "Errors")
            End If

            ' The index is named from the definition id; for example, Def.Id "F1" gives
            ' "F1_MLKEYID_IDX" on "F1_MODELLOGS(KEYID)". This step runs even when the create step
            ' reported errors, because those errors only produce a message box.
            tempIndex = "CREATE INDEX " & Me.Def.Id & "_MLKEYID_IDX ON " & Me.Def.Id & "_MODELLOGS(KEYID)"
            SQL = tempIndex
            Me.Log = Me.Log & mNL & "Create Index: " & mNL & SQL & mNL
            Me.ForecastDBI.RunNonQuery(Me.ForecastDB, SQL, 30, Errors)
            If Errors Is Nothing Then Errors = ""
            If Errors.Trim <> "" Then
                Me.Log = Me.Log & mNL & "Errors: " & mNL & Errors & mNL
                NorteVo.Globals.bsMessageBox(Errors, , , "Errors")
            End If

        Catch ex As System.Exception
            Me.Log = Me.Log & mNL & "Exception in BuildModelLogTable: " & mNL & ex.Message & mNL
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
        End Try
        Me.Log = Me.Log & mNL & "----------------------------------------------------------" & mNL
    End Sub
    ''' <summary>
    ''' Removes every log row whose KEYID matches, with a 240-second timeout. Exceptions are caught
    ''' and discarded, and the Errors text is not read, so the caller gets no sign of failure
    ''' (including when Me.Def is Nothing).
    ''' </summary>
    Public Sub DeleteFromModelLogTable(ByVal KeyID As String)
        Dim SQL As String = ""
        Dim Errors As String = ""
        Dim tempVal As String = ""

        Try
            SQL = ""
            SQL &= "DELETE FROM " & Me.Def.Id & "_MODELLOGS "
            SQL &= "WHERE KEYID = " & prep(KeyID)
            Me.ForecastDBI.RunNonQuery(Me.ForecastDB, SQL, 240, Errors)

        Catch ex As System.Exception
        End Try

    End Sub
    ''' <summary>
    ''' A forced rebuild drops and recreates the table, which clears all keys. Like
    ''' RebuildModelLogTable, it throws if the forecast database is not open.
    ''' </summary>
    Public Sub ClearModelLogTable()
        RebuildModelLogTable(True)
    End Sub
    ''' <summary>
    ''' Returns only the head of an insert statement, so the caller must append the VALUES part. For
    ''' example, Def.Id "F1" gives "INSERT INTO F1_MODELLOGS(KEYID, LOG) ", and that text is also
    ''' written to Me.Log.
    ''' </summary>
    Public Function BuildModelLogInsertTemplate() As String
        Dim sInsert As String = ""

        sInsert = "INSERT INTO " & Me.Def.Id & "_MODELLOGS("
        sInsert &= "KEYID, "
        sInsert &= "LOG"

        sInsert &= ") "
        If sInsert Is Nothing = False Then Me.Log = Me.Log & mNL & "Generated in BuildModelLogInsertTemplate(): " & mNL & sInsert
        Return (sInsert)

    End Function
    ''' <summary>
    ''' Returns the LOG text for one key, or "" when the query finds nothing or fails. Any
    ''' exception, such as converting a NULL LOG with CStr, is caught, and the initial "" is
    ''' returned.
    ''' </summary>
    Public Function GetModelLog(ByVal KeyId As String) As String
        Dim SQL As String = ""
        Dim Errors As String = ""
        Dim tempVal As String = ""

        Try
            SQL = ""
            SQL &= "SELECT LOG FROM " & Me.Def.Id & "_MODELLOGS "
            SQL &= "WHERE KEYID = " & prep(KeyId)
            ' The single-row helper is asked for the LOG column with a 20-second timeout. Its
            ' result is an Object, so CStr converts it.
            tempVal = CStr(Me.ForecastDBI.RunQueryGetSingleRowValue(SQL, "LOG", 20, Errors))
            If tempVal Is Nothing Then tempVal = ""


        Catch ex As System.Exception

        End Try

        Return (tempVal)
    End Function
#End Region


#Region "Model"
    ''' <summary>
    ''' Loads the model settings for one key into fLogic. The order of preference is the key's row
    ''' in the models table, then the definition's settings, then ExpertSelection alone. A Nothing
    ''' fLogic is ignored.
    ''' </summary>
    Public Sub SetTheModel(ByRef fLogic As ForecastLogic, ByVal Key As String)
        Dim SQL As String = ""
        Dim oTable As DataTable = Nothing
        Dim ErrorString As String = ""
        ' These starting values matter. A NULL column in a row that does exist leaves the value
        ' below as it is, so a NULL EXSM_TYPE yields Automatic rather than the definition's
        ' smoothing type. The decimals start at Nothing, which is 0.
        Dim modelType As ForecastLogic.ForecastModels = ForecastLogic.ForecastModels.ExpertSelection
        Dim exsmType As ForecastLogic.ExponentialSmoothingTypes = ForecastLogic.ExponentialSmoothingTypes.Automatic

        Dim vsmSALYP As Decimal = Nothing
        Dim vsmSALYI As Decimal = Nothing
        Dim vsmFIXED As Decimal = Nothing
        Dim vsmType As ForecastLogic.VerySimpleModelTypes = ForecastLogic.VerySimpleModelTypes.SameAsLastYear
        Dim cfitType As ForecastLogic.CurveFitTypes = ForecastLogic.CurveFitTypes.Automatic

        If fLogic Is Nothing Then Exit Sub

        Try
            ' tempSb is a builder held by the class and shared across calls. Setting Length to 0
            ' clears whatever an earlier call left in it before the query is built.
            tempSb.Length = 0
            tempSb.Append("SELECT ")
            tempSb.Append(BuildModelFieldListForSQL())
            tempSb.Append(" FROM ")
            tempSb.Append(Me.Def.Id)
            tempSb.Append("_MODELS ")
            tempSb.Append("WHERE KEYID = ")
            tempSb.Append(prep(Key))
            SQL = tempSb.ToString
            ' The query runs through m_ConnObject with a 1800-second timeout, and ErrorString is
            ' not examined. A failed query that returns Nothing becomes an empty table and takes
            ' the definition branch.
            oTable = Me.ForecastDBI.RunQuery(Me.m_ConnObject, SQL, 1800, ErrorString)
            If oTable Is Nothing Then oTable = New DataTable

            ' Only the first row is read. The column names must appear in
            ' BuildModelFieldListForSQL's output; if one is missing, Item throws and the catch
            ' falls back to the definition.
            If oTable.Rows.Count > 0 Then
                If IsDBNull(oTable.Rows(0).Item("MODEL_TYPE")) = False Then
                    ' Stored integers are cast straight to the enums. For example, a MODEL_TYPE of
                    ' 2 becomes ForecastModels value 2, and CType does not reject integers the
                    ' enum does not define.
                    modelType = CType(CInt(oTable.Rows(0).Item("MODEL_TYPE")), ForecastLogic.ForecastModels)
                End If
                If IsDBNull(oTable.Rows(0).Item("EXSM_TYPE")) = False Then
                    exsmType = CType(CInt(oTable.Rows(0).Item("EXSM_TYPE")), ForecastLogic.ExponentialSmoothingTypes)
                End If
                If IsDBNull(oTable.Rows(0).Item("VSM_TYPE")) = False Then
                    vsmType = CType(CInt(oTable.Rows(0).Item("VSM_TYPE")), ForecastLogic.VerySimpleModelTypes)
                End If
                If IsDBNull(oTable.Rows(0).Item("VSM_SALYP_VALUE")) = False Then
                    vsmSALYP = CDec(oTable.Rows(0).Item("VSM_SALYP_VALUE"))
                End If
                If IsDBNull(oTable.Rows(0).Item("VSM_SALYI_VALUE")) = False Then
                    vsmSALYI = CDec(oTable.Rows(0).Item("VSM_SALYI_VALUE"))
                End If
                If IsDBNull(oTable.Rows(0).Item("VSM_FIXED_VALUE")) = False Then
                    vsmFIXED = CDec(oTable.Rows(0).Item("VSM_FIXED_VALUE"))
                End If
                If IsDBNull(oTable.Rows(0).Item("CFIT_TYPE")) = False Then
                    cfitType = CType(CInt(oTable.Rows(0).Item("CFIT_TYPE")), ForecastLogic.CurveFitTypes)
                End If

                fLogic.SetTheModel(modelType, exsmType, vsmType, vsmSALYP, vsmSALYI, vsmFIXED, cfitType)
            Else
                ' No row for this key means the key has no model of its own, so every setting
                ' comes from the definition.
                modelType = Me.Def.GetModelType
                exsmType = Me.Def.GetExponentialSmoothingType
                vsmType = Me.Def.GetVerySimpleModelType
                vsmSALYP = Me.Def.GetVerySimpleModelSALYP
                vsmSALYI = Me.Def.GetVerySimpleModelSALYI
                vsmFIXED = Me.Def.GetVerySimpleModelFIXED
                cfitType = Me.Def.GetCurveFitType
                fLogic.SetTheModel(modelType, exsmType, vsmType, vsmSALYP, vsmSALYI, vsmFIXED, cfitType)
            End If

        Catch ex As System.Exception
            ' The nested Try covers a failure of the definition fallback itself, for example when
            ' Me.Def is Nothing. In that case only ForecastModel is set, and the other fLogic
            ' settings stay as they were.
            Try
                modelType = Me.Def.GetModelType
                exsmType = Me.Def.GetExponentialSmoothingType
                vsmType = Me.Def.GetVerySimpleModelType
                vsmSALYP = Me.Def.GetVerySimpleModelSALYP
                vsmSALYI = Me.Def.GetVerySimpleModelSALYI
                vsmFIXED = Me.Def.GetVerySimpleModelFIXED
                cfitType = Me.Def.GetCurveFitType
                fLogic.SetTheModel(modelType, exsmType, vsmType, vsmSALYP, vsmSALYI, vsmFIXED, cfitType)
            Catch ex2 As System.Exception
                fLogic.ForecastModel = ForecastLogic.ForecastModels.ExpertSelection
            End Try

        End Try

    End Sub
    ''' <summary>
    ''' Returns the same settings as SetTheModel through ByRef parameters instead of applying them.
    ''' A NULL column leaves the caller's incoming value unchanged, and if Me.Def is Nothing when an
    ''' error occurs, all parameters stay as passed in.
    ''' </summary>
    Public Sub GetModelData(ByVal Key As String, ByRef ModelType As ForecastLogic.ForecastModels, ByRef ExsmType As ForecastLogic.ExponentialSmoothingTypes, ByRef VSMType As ForecastLogic.VerySimpleModelTypes, ByRef VSMSALYP As Decimal, ByRef VSMSALYI As Decimal, ByRef VSMFIXED As Decimal, ByRef CFITType As ForecastLogic.CurveFitTypes)
        Dim SQL As String = ""
        Dim oTable As DataTable = Nothing
        Dim ErrorString As String = ""

        Try
            SQL = ""
            SQL = SQL & "SELECT " & BuildModelFieldListForSQL() & " FROM " & Me.Def.Id & "_MODELS "
            SQL &= "WHERE KEYID = " & prep(Key)
            oTable = Me.ForecastDBI.RunQuery(Me.m_ConnObject, SQL, 1800, ErrorString)
            If oTable Is Nothing Then oTable = New DataTable

            If oTable.Rows.Count > 0 Then
                If IsDBNull(oTable.Rows(0).Item("MODEL_TYPE")) = False Then
                    ModelType = CType(CInt(oTable.Rows(0).Item("MODEL_TYPE")), ForecastLogic.ForecastModels)
                End If
                If IsDBNull(oTable.Rows(0).Item("EXSM_TYPE")) = False Then
                    ExsmType = CType(CInt(oTable.Rows(0).Item("EXSM_TYPE")), ForecastLogic.ExponentialSmoothingTypes)
                End If
                If IsDBNull(oTable.Rows(0).Item("VSM_TYPE")) = False Then
                    VSMType = CType(CInt(oTable.Rows(0).Item("VSM_TYPE")), ForecastLogic.VerySimpleModelTypes)
                End If
                If IsDBNull(oTable.Rows(0).Item("VSM_SALYP_VALUE")) = False Then
                    VSMSALYP = CDec(oTable.Rows(0).Item("VSM_SALYP_VALUE"))
                End If
                If IsDBNull(oTable.Rows(0).Item("VSM_SALYI_VALUE")) = False Then
                    VSMSALYI = CDec(oTable.Rows(0).Item("VSM_SALYI_VALUE"))
                End If
                If IsDBNull(oTable.Rows(0).Item("VSM_FIXED_VALUE")) = False Then
                    VSMFIXED = CDec(oTable.Rows(0).Item("VSM_FIXED_VALUE"))
                End If
                If IsDBNull(oTable.Rows(0).Item("CFIT_TYPE")) = False Then
                    CFITType = CType(CInt(oTable.Rows(0).Item("CFIT_TYPE")), ForecastLogic.CurveFitTypes)
                End If
            Else
                ModelType = Me.Def.GetModelType
                ExsmType = Me.Def.GetExponentialSmoothingType
                VSMType = Me.Def.GetVerySimpleModelType
                VSMSALYP = Me.Def.GetVerySimpleModelSALYP
                VSMSALYI = Me.Def.GetVerySimpleModelSALYI
                VSMFIXED = Me.Def.GetVerySimpleModelFIXED
                CFITType = Me.Def.GetCurveFitType
            End If

        Catch ex As System.Exception
            If Me.Def IsNot Nothing Then
                ModelType = Me.Def.GetModelType
                ExsmType = Me.Def.GetExponentialSmoothingType
                VSMType = Me.Def.GetVerySimpleModelType
                VSMSALYP = Me.Def.GetVerySimpleModelSALYP
                VSMSALYI = Me.Def.GetVerySimpleModelSALYI
                VSMFIXED = Me.Def.GetVerySimpleModelFIXED
                CFITType = Me.Def.GetCurveFitType
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Builds a short readable description of a key's model. The settings are resolved as in
    ''' GetModelData and then formatted into text.
    ''' </summary>
    Public Function GetModelDataDescriptive(ByVal Key As String) As String
        Dim SQL As String = ""
        Dim oTable As DataTable = Nothing
        Dim ErrorString As String = ""
        Dim tempSimpleModelReturn As String = ""

        Dim vsmSALYP As Decimal = Nothing
        Dim vsmSALYI As Decimal = Nothing
        Dim vsmFIXED As Decimal = Nothing
        ' These enums have no explicit starting value, so a NULL column in an existing row leaves
        ' them at their zero value, which may not be the definition's setting.
        Dim ModelType As ForecastLogic.ForecastModels
        Dim ExsmType As ForecastLogic.ExponentialSmoothingTypes
        Dim VSMType As ForecastLogic.VerySimpleModelTypes
        Dim CFITType As ForecastLogic.CurveFitTypes

        Try
            SQL = ""
            SQL = SQL & "SELECT " & BuildModelFieldListForSQL() & " FROM " & Me.Def.Id & "_MODELS "
            SQL &= "WHERE KEYID = " & prep(Key)
            oTable = Me.ForecastDBI.RunQuery(Me.m_ConnObject, SQL, 1800, ErrorString)
            If oTable Is Nothing Then oTable = New DataTable

            If oTable.Rows.Count > 0 Then
                If IsDBNull(oTable.Rows(0).Item("MODEL_TYPE")) = False Then
                    ModelType = CType(CInt(oTable.Rows(0).Item("MODEL_TYPE")), ForecastLogic.ForecastModels)
                End If
                If IsDBNull(oTable.Rows(0).Item("EXSM_TYPE")) = False Then
                    ExsmType = CType(CInt(oTable.Rows(0).Item("EXSM_TYPE")), ForecastLogic.ExponentialSmoothingTypes)
                End If
                If IsDBNull(oTable.Rows(0).Item("VSM_TYPE")) = False Then
                    VSMType = CType(CInt(oTable.Rows(0).Item("VSM_TYPE")), ForecastLogic.VerySimpleModelTypes)
                End If
                If IsDBNull(oTable.Rows(0).Item("VSM_SALYP_VALUE")) = False Then
                    vsmSALYP = CDec(oTable.Rows(0).Item("VSM_SALYP_VALUE"))
                End If
                If IsDBNull(oTable.Rows(0).Item("VSM_SALYI_VALUE")) = False Then
                    vsmSALYI = CDec(oTable.Rows(0).Item("VSM_SALYI_VALUE"))
                End If
                If IsDBNull(oTable.Rows(0).Item("VSM_FIXED_VALUE")) = False Then
                    vsmFIXED = CDec(oTable.Rows(0).Item("VSM_FIXED_VALUE"))
                End If
                If IsDBNull(oTable.Rows(0).Item("CFIT_TYPE")) = False Then
                    CFITType = CType(CInt(oTable.Rows(0).Item("CFIT_TYPE")), ForecastLogic.CurveFitTypes)
                End If
            Else
                ModelType = Me.Def.GetModelType
                ExsmType = Me.Def.GetExponentialSmoothingType
                VSMType = Me.Def.GetVerySimpleModelType
                vsmSALYP = Me.Def.GetVerySimpleModelSALYP
                vsmSALYI = Me.Def.GetVerySimpleModelSALYI
                vsmFIXED = Me.Def.GetVerySimpleModelFIXED
                CFITType = Me.Def.GetCurveFitType
            End If
        Catch ex As System.Exception
            If Me.Def IsNot Nothing Then
                ModelType = Me.Def.GetModelType
                ExsmType = Me.Def.GetExponentialSmoothingType
                VSMType = Me.Def.GetVerySimpleModelType
                vsmSALYP = Me.Def.GetVerySimpleModelSALYP
                vsmSALYI = Me.Def.GetVerySimpleModelSALYI
                vsmFIXED = Me.Def.GetVerySimpleModelFIXED
                CFITType = Me.Def.GetCurveFitType
            End If
        End Try

        Try
            tempSimpleModelReturn = ""
            tempSimpleModelReturn &= "Current Model Setting: " & mNL
            ' ExpertSelection is shown as " Intelligent Selection"; any other model shows its enum
            ' name after one space. An integer the enum does not define shows as the number
            ' itself.
            If ModelType = ForecastLogic.ForecastModels.ExpertSelection Then
                tempSimpleModelReturn &= " Intelligent Selection"
            Else
                tempSimpleModelReturn &= " " & ModelType.ToString
            End If

            ' Only three model kinds get a subtype suffix. For example, ExponentialSmoothing with
            ' Automatic gives "Current Model Setting:" followed by mNL and " ExponentialSmoothing
            ' (AUTOMATIC)". The smoothing name is upper-cased, while the other two subtype names
            ' are not.
            Select Case ModelType
                Case ForecastLogic.ForecastModels.ExponentialSmoothing
                    tempSimpleModelReturn &= "  (" & ExsmType.ToString.ToUpper & ")"
                Case ForecastLogic.ForecastModels.VerySimpleModel
                    tempSimpleModelReturn &= "  (" & VSMType.ToString & ")"
                Case ForecastLogic.ForecastModels.CurveFitting
                    tempSimpleModelReturn &= "  (" & CFITType.ToString & ")"
            End Select
        Catch ex As System.Exception

        End Try
        ' If the formatting throws, whatever text was built so far is returned, possibly "".
        Return tempSimpleModelReturn
    End Function
    ''' <summary>
    ''' Copies the definition's model settings into the ByRef parameters without touching the
    ''' database. Exceptions are ignored, so if one getter throws, the parameters assigned before it
    ''' are kept and the rest keep their incoming values.
    ''' </summary>
    Public Sub GetModelDataFromDefinition(ByRef ModelType As ForecastLogic.ForecastModels, ByRef ExsmType As ForecastLogic.ExponentialSmoothingTypes, ByRef VSMType As ForecastLogic.VerySimpleModelTypes, ByRef VSMSALYP As Decimal, ByRef VSMSALYI As Decimal, ByRef VSMFIXED As Decimal, ByRef CFITType As ForecastLogic.CurveFitTypes)

        Try
            ModelType = Me.Def.GetModelType
            ExsmType = Me.Def.GetExponentialSmoothingType
            VSMType = Me.Def.GetVerySimpleModelType
            VSMSALYP = Me.Def.GetVerySimpleModelSALYP
            VSMSALYI = Me.Def.GetVerySimpleModelSALYI
            VSMFIXED = Me.Def.GetVerySimpleModelFIXED
            CFITType = Me.Def.GetCurveFitType

        Catch ex As System.Exception

        End Try
    End Sub

#End Region

End Class
