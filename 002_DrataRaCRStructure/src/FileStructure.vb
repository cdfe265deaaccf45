' Describes one column of a record layout: its alias and actual name, key flag, type name, size
' and decimals, read/write flags, an action name, code, tag and comments. Serialization is custom:
' GetObjectData writes each field under its own name, and the (info, context) constructor reads
' each one back inside its own Try, so any entry that is missing or unreadable falls back to the
' field default. The Datatype string drives every MapDataTypeTo method, which translate it into
' VB, Oracle, bulk-load and SQL type names, a default literal and a small index. The create-table
' helpers choose a column name, trim it with ParseColumnDef, and add a size suffix only when
' MapDataTypeToANSISQL sets the sizing flag.
Option Strict On
''' <summary>
''' With both the Serializable attribute and ISerializable, the formatter calls GetObjectData and
''' the (info, context) constructor instead of copying fields itself, so any new field must be added
''' to both methods to survive a round trip.
''' </summary>
<Serializable()> _
Public Class FileStructure
		Implements System.Runtime.Serialization.ISerializable

		''' <summary>
		''' Fallback column name, used by the create-table and GetBasicDBType methods only when
		''' ActualColumnName is Nothing or blank.
		''' </summary>
		Public AliasColumnName As String = ""
		Public ActualColumnName As String = ""
		Public IsKey As Boolean = False
		''' <summary>
		''' Compared after ToUpper by every MapDataTypeTo method, so "varchar" and "VARCHAR" map the
		''' same way; those methods also replace Nothing here with "", which changes the object.
		''' </summary>
		Public Datatype As String = ""
		Public ColumnSize As Integer = 0
		Public ColumnDecs As Integer = 0
		''' <summary>
		''' ShouldRead and ShouldWrite default to True, and the deserializing constructor uses True
		''' again when their entries are missing.
		''' </summary>
		Public ShouldRead As Boolean = True
		Public ShouldWrite As Boolean = True
		Public Comments As String = ""
		''' <summary>
		''' GetActionsList returns the candidate names for this field, from "None" to "SUM".
		''' </summary>
		Public Action As String = ""
		Public Code As String = ""
		Public AsExpression As Boolean = False
		Public Tag As String = ""
		Public FixSingleQuote As Boolean = False

    'Ordinals not serialised
    Public Ordinal As Integer = 0

		''' <summary>
		''' Leaves every field at its initializer; Duplicate builds on this.
		''' </summary>
		Public Sub New()
		End Sub

		''' <summary>
		''' Each field has its own Try, so a stream without an entry still yields an object, with
		''' that field at the default it has in its declaration. Ordinal is never read and stays 0.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal c As System.Runtime.Serialization.StreamingContext)
			Try
				Me.AliasColumnName = info.GetString("AliasColumnName")
			Catch ex As Exception
				Me.AliasColumnName = ""
			End Try

			Try
				Me.ActualColumnName = info.GetString("ActualColumnName")
			Catch ex As Exception
				Me.ActualColumnName = ""
			End Try

			Try
				Me.IsKey = info.GetBoolean("IsKey")
			Catch ex As Exception
				Me.IsKey = False
			End Try

			Try
				Me.Datatype = info.GetString("Datatype")
			Catch ex As Exception
				Me.Datatype = ""
			End Try

			Try
				Me.ColumnSize = info.GetInt32("ColumnSize")
			Catch ex As Exception
				Me.ColumnSize = 0
			End Try

			Try
				Me.ColumnDecs = info.GetInt32("ColumnDecs")
			Catch ex As Exception
				Me.ColumnDecs = 0
			End Try

			Try
				Me.ShouldRead = info.GetBoolean("ShouldRead")
			Catch ex As Exception
				Me.ShouldRead = True
			End Try

			Try
				Me.ShouldWrite = info.GetBoolean("ShouldWrite")
			Catch ex As Exception
				Me.ShouldWrite = True
			End Try

			Try
				Me.Comments = info.GetString("Comments")
			Catch ex As Exception
				Me.Comments = ""
			End Try

			Try
				Me.Action = info.GetString("Action")
			Catch ex As Exception
				Me.Action = ""
			End Try

			Try
				Me.Code = info.GetString("Code")
			Catch ex As Exception
				Me.Code = ""
			End Try

			Try
				' GetObjectData stores AsExpression as a Boolean. Here it is read through
				' GetString, which converts it to "True" or "False", and CBool turns that text
				' back into a Boolean. Any failure gives False.
				Me.AsExpression = CBool(info.GetString("AsExpression"))
			Catch ex As Exception
				Me.AsExpression = False
			End Try

			Try
				Me.Tag = info.GetString("Tag")
			Catch ex As Exception
				Me.Tag = ""
			End Try

			Try
				Me.FixSingleQuote = CBool(info.GetString("FixSingleQuote"))
			Catch ex As Exception
				Me.FixSingleQuote = False
			End Try

		End Sub

		''' <summary>
		''' String fields that are Nothing are written as "", so the constructor's GetString calls
		''' return text rather than Nothing. For the Boolean and Integer fields, IsNothing on a
		''' value type is False, so the field's own value is written.
		''' </summary>
		Private Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
			If Me.AliasColumnName Is Nothing Then
				info.AddValue("AliasColumnName", "")
			Else
				info.AddValue("AliasColumnName", Me.AliasColumnName)
			End If
			If Me.ActualColumnName Is Nothing Then
				info.AddValue("ActualColumnName", "")
			Else
				info.AddValue("ActualColumnName", Me.ActualColumnName)
			End If
			If IsNothing(Me.IsKey) Then
				info.AddValue("IsKey", False)
			Else
				info.AddValue("IsKey", Me.IsKey)
			End If
			If Me.Datatype Is Nothing Then
				info.AddValue("Datatype", "")
			Else
				info.AddValue("Datatype", Me.Datatype)
			End If
			If IsNothing(Me.ColumnSize) Then
				info.AddValue("ColumnSize", 0)
			Else
				info.AddValue("ColumnSize", Me.ColumnSize)
			End If
			If IsNothing(Me.ColumnDecs) Then
				info.AddValue("ColumnDecs", 0)
			Else
				info.AddValue("ColumnDecs", Me.ColumnDecs)
			End If
			If IsNothing(Me.ShouldRead) Then
				info.AddValue("ShouldRead", True)
			Else
				info.AddValue("ShouldRead", Me.ShouldRead)
			End If
			If IsNothing(Me.ShouldWrite) Then
				info.AddValue("ShouldWrite", True)
			Else
				info.AddValue("ShouldWrite", Me.ShouldWrite)
			End If
			If Me.Comments Is Nothing Then
				info.AddValue("Comments", "")
			Else
				info.AddValue("Comments", Me.Comments)
			End If
			If Me.Action Is Nothing Then
				info.AddValue("Action", "")
			Else
				info.AddValue("Action", Me.Action)
			End If
			If Me.Code Is Nothing Then
				info.AddValue("Code", "")
			Else
				info.AddValue("Code", Me.Code)
			End If
			' Both branches write the same value, because the False branch writes False.
			If Me.AsExpression = False Then
				info.AddValue("AsExpression", False)
			Else
				info.AddValue("AsExpression", Me.AsExpression)
			End If
			If Me.Tag Is Nothing Then
				info.AddValue("Tag", "")
			Else
				info.AddValue("Tag", Me.Tag)
			End If
			If Me.FixSingleQuote = False Then
				info.AddValue("FixSingleQuote", False)
			Else
				info.AddValue("FixSingleQuote", Me.FixSingleQuote)
			End If
		End Sub

		''' <summary>
		''' Delegates to Duplicate, so both return the same kind of copy.
		''' </summary>
		Public Function Clone() As FileStructure
			Return Me.Duplicate
		End Function

		''' <summary>
		''' Builds a new instance and copies every field, including Ordinal, which serialization
		''' drops. Strings are immutable, so changing a string field on the copy does not affect the
		''' original.
		''' </summary>
		Public Function Duplicate() As FileStructure
			Dim a As New FileStructure
			a.Action = Me.Action
			a.ActualColumnName = Me.ActualColumnName
			a.AliasColumnName = Me.AliasColumnName
			a.ColumnDecs = Me.ColumnDecs
			a.ColumnSize = Me.ColumnSize
			a.Code = Me.Code
			a.AsExpression = Me.AsExpression
			a.Comments = Me.Comments
			a.Datatype = Me.Datatype
			a.IsKey = Me.IsKey
			a.ShouldRead = Me.ShouldRead
			a.ShouldWrite = Me.ShouldWrite
			a.Tag = Me.Tag
			a.FixSingleQuote = Me.FixSingleQuote
			a.Ordinal = Me.Ordinal
			Return a
		End Function

		''' <summary>
		''' Joins twelve fields in a fixed order with commas and no trailing comma. Code and
		''' AsExpression are not part of the row. Only Comments has its commas replaced by a marker,
		''' which keeps the field count intact. Example: Amt, T.Amount, False, Decimal, 10, 2, True,
		''' True, SUM, comment "a,b", empty tag and False give
		''' "Amt,T.Amount,False,Decimal,10,2,True,True,SUM,a&lt;CRP&gt;COMMA&lt;/CRP&gt;b,,False".
		''' </summary>
		Public Function GetFileStructureAsCSV() As String
			Dim s As String = ""
			s = s & Me.AliasColumnName & ","
			s = s & Me.ActualColumnName & ","
			s = s & Me.IsKey.ToString & ","
			s = s & Me.Datatype & ","
			s = s & Me.ColumnSize & ","
			s = s & Me.ColumnDecs & ","
			s = s & Me.ShouldRead.ToString & ","
			s = s & Me.ShouldWrite.ToString & ","
			s = s & Me.Action & ","
			s = s & Me.Comments.Replace(",", "<CRP>COMMA</CRP>") & ","
			s = s & Me.Tag & ","
			s = s & Me.FixSingleQuote.ToString
			Return s
		End Function

		''' <summary>
		''' Every entry, once upper-cased, matches a named case in the MapDataTypeTo methods, so
		''' choosing one of these for Datatype avoids their Case Else fallbacks.
		''' </summary>
		Function GetDataTypesList() As ArrayList
			Dim list As New ArrayList
			list.Add("BigInt")
			list.Add("Boolean")
			list.Add("Char")
			list.Add("DateTime")
			list.Add("Decimal")
			list.Add("Double")
			list.Add("Integer")
			list.Add("Number")
			list.Add("SmallInt")
			list.Add("String")
			list.Add("Varchar")
			Return list
		End Function

		''' <summary>
		''' Lists the VB type names that MapDataTypeToVB can return, apart from "Byte()".
		''' </summary>
		Function GetVBDataTypesList() As ArrayList
			Dim list As New ArrayList
			list.Add("Boolean")
			list.Add("Char")
			list.Add("String")
			list.Add("Short")
			list.Add("Integer")
			list.Add("Long")
			list.Add("Double")
			list.Add("Decimal")
			list.Add("DateTime")
			Return list
		End Function

		''' <summary>
		''' Candidate values for the Action field.
		''' </summary>
		Function GetActionsList() As ArrayList
			Dim list As New ArrayList
			list.Add("None")
			list.Add("Custom")
			list.Add("AVG")
			list.Add("COUNT")
			list.Add("GROUP")
			list.Add("MAX")
			list.Add("MIN")
			list.Add("STDDEV")
			list.Add("SUM")
			Return list
		End Function

		''' <summary>
		''' Maps case-insensitively to a VB type name. DateTime maps to "String", and anything
		''' unrecognised maps to "String". Example: "smallint" becomes "SMALLINT" and returns
		''' "Short".
		''' </summary>
		Function MapDataTypeToVB() As String
			If Me.Datatype Is Nothing Then Me.Datatype = ""
			Select Case Me.Datatype.ToUpper
				Case "BIGINT"
					Return "Long"
				Case "BOOLEAN"
					Return "Boolean"
				Case "CHAR"
					Return "String"
				Case "STRING"
					Return "String"
				Case "DATETIME"
					Return "String"
				Case "DECIMAL"
					Return "Decimal"
				Case "DOUBLE"
					Return "Double"
				Case "INTEGER"
					Return "Integer"
				Case "NUMBER"
					Return "Double"
				Case "SMALLINT"
					Return "Short"
				Case "VARCHAR"
					Return "String"
				Case "BINARY"
					Return "Byte()"
				Case Else
					Return "String"
			End Select
		End Function

		''' <summary>
		''' Returns Oracle parameter type names as text. BigInt returns Int32, the same as Integer,
		''' Boolean returns Int16, and anything unrecognised returns Varchar2.
		''' </summary>
		Function MapDataTypeToOracleODPNET() As String
			If Me.Datatype Is Nothing Then Me.Datatype = ""
			Select Case Me.Datatype.ToUpper
				Case "BIGINT"
					Return "Int32"
				Case "BOOLEAN"
					Return "Int16"
				Case "CHAR"
					Return "Char"
				Case "STRING"
					Return "Varchar2"
				Case "DATETIME"
					Return "Timestamp"
				Case "DECIMAL"
					Return "Decimal"
				Case "DOUBLE"
					Return "Double"
				Case "INTEGER"
					Return "Int32"
				Case "NUMBER"
					Return "Double"
				Case "SMALLINT"
					Return "Int16"
				Case "VARCHAR"
					Return "Varchar2"
				Case "BINARY"
					Return "Blob"
				Case Else
					Return "Varchar2"
			End Select
		End Function

		''' <summary>
		''' Returns bulk-load field type text. Integer-like and decimal types all return DECIMAL
		''' EXTERNAL, Double returns FLOAT EXTERNAL, DateTime returns DATE, Binary returns RAW, and
		''' everything else returns CHAR.
		''' </summary>
		Function MapDataTypeToORCLBulk() As String
			If Me.Datatype Is Nothing Then Me.Datatype = ""
			Select Case Me.Datatype.ToUpper
				Case "BIGINT"
					Return "DECIMAL EXTERNAL"
				Case "BOOLEAN"
					Return "CHAR"
				Case "CHAR"
					Return "CHAR"
				Case "STRING"
					Return "CHAR"
				Case "DATETIME"
					Return "DATE"
				Case "DECIMAL"
					Return "DECIMAL EXTERNAL"
				Case "DOUBLE"
					Return "FLOAT EXTERNAL"
				Case "INTEGER"
					Return "DECIMAL EXTERNAL"
				Case "NUMBER"
					Return "DECIMAL EXTERNAL"
				Case "SMALLINT"
					Return "DECIMAL EXTERNAL"
				Case "VARCHAR"
					Return "CHAR"
				Case "BINARY"
					Return "RAW"
				Case Else
					Return "CHAR"
			End Select
		End Function

		''' <summary>
		''' Every named case does the same lookup, so the Select only separates recognised names
		''' from the fallback. The lookup passes Datatype as stored rather than upper-cased, and the
		''' ByRef InclSizing receives the mapping's IncludeSizing. An unrecognised name returns
		''' "VARCHAR" with sizing on.
		''' </summary>
		Function MapDataTypeToANSISQL(ByVal dbTypesList As DBTypeMappingCollection, ByRef InclSizing As Boolean) As String
			If Me.Datatype Is Nothing Then Me.Datatype = ""
			Dim sqlType As String
			Dim mapping As DBTypeMapping
			Select Case Me.Datatype.ToUpper
				Case "BIGINT"
					mapping = dbTypesList.IndexOf(Me.Datatype)
					sqlType = mapping.DBType
					InclSizing = mapping.IncludeSizing
				Case "BOOLEAN"
					mapping = dbTypesList.IndexOf(Me.Datatype)
					sqlType = mapping.DBType
					InclSizing = mapping.IncludeSizing
				Case "CHAR"
					mapping = dbTypesList.IndexOf(Me.Datatype)
					sqlType = mapping.DBType
					InclSizing = mapping.IncludeSizing
				Case "STRING"
					mapping = dbTypesList.IndexOf(Me.Datatype)
					sqlType = mapping.DBType
					InclSizing = mapping.IncludeSizing
				Case "DATETIME"
					mapping = dbTypesList.IndexOf(Me.Datatype)
					sqlType = mapping.DBType
					InclSizing = mapping.IncludeSizing
				Case "DECIMAL"
					mapping = dbTypesList.IndexOf(Me.Datatype)
					sqlType = mapping.DBType
					InclSizing = mapping.IncludeSizing
				Case "DOUBLE"
					mapping = dbTypesList.IndexOf(Me.Datatype)
					sqlType = mapping.DBType
					InclSizing = mapping.IncludeSizing
				Case "INTEGER"
					mapping = dbTypesList.IndexOf(Me.Datatype)
					sqlType = mapping.DBType
					InclSizing = mapping.IncludeSizing
				Case "NUMBER"
					mapping = dbTypesList.IndexOf(Me.Datatype)
					sqlType = mapping.DBType
					InclSizing = mapping.IncludeSizing
				Case "SMALLINT"
					mapping = dbTypesList.IndexOf(Me.Datatype)
					sqlType = mapping.DBType
					InclSizing = mapping.IncludeSizing
				Case "VARCHAR"
					mapping = dbTypesList.IndexOf(Me.Datatype)
					sqlType = mapping.DBType
					InclSizing = mapping.IncludeSizing
				Case "BINARY"
					mapping = dbTypesList.IndexOf(Me.Datatype)
					sqlType = mapping.DBType
					InclSizing = mapping.IncludeSizing
				Case Else
					sqlType = "VARCHAR"
					InclSizing = True
			End Select
			Return sqlType
		End Function

		''' <summary>
		''' Uses ActualColumnName if it is not blank, otherwise AliasColumnName. If both are blank
		''' it returns "". A size suffix is added only when sizing is on and ColumnSize is above 0,
		''' and decimals are added only when 0 &lt; ColumnDecs &lt; ColumnSize. Example:
		''' "dbo.Orders.Amount", size 10, decs 2 and a sizing mapping of NUMERIC give " Amount
		''' NUMERIC(10,2)". With decs 10 instead, the result is " Amount     NUMERIC(10)".
		''' </summary>
		Function GetCreateTableDefinition(ByVal dbTypesList As DBTypeMappingCollection) As String
			Dim strReturn As String = ""
			Dim strColumnDef As String = ""
			If Me.ActualColumnName IsNot Nothing AndAlso Me.ActualColumnName.Trim <> "" Then
				strColumnDef = Me.ActualColumnName
			End If
			If strColumnDef.Trim = "" Then
				If Me.AliasColumnName IsNot Nothing AndAlso Me.AliasColumnName.Trim <> "" Then
					strColumnDef = Me.AliasColumnName
				End If
			End If
			Dim InclSizing As Boolean
			If strColumnDef IsNot Nothing AndAlso strColumnDef.Trim <> "" Then
				strColumnDef = ParseColumnDef(strColumnDef)
				Dim sqlType As String = Me.MapDataTypeToANSISQL(dbTypesList, InclSizing)
				' Output is a leading space, the name, five spaces, then the type.
				strReturn = " " & strColumnDef & "     " & sqlType
				If InclSizing Then
					If Me.ColumnSize > 0 Then
						If Me.ColumnDecs > 0 Then
							If Me.ColumnDecs < Me.ColumnSize Then
								strReturn &= "(" & Me.ColumnSize.ToString.Trim & "," & Me.ColumnDecs.ToString.Trim & ")"
							Else
								strReturn &= "(" & Me.ColumnSize.ToString.Trim & ")"
							End If
						Else
							strReturn &= "(" & Me.ColumnSize.ToString.Trim & ")"
						End If
					End If
				End If
			End If
			Return strReturn
		End Function

		''' <summary>
		''' Works the same as GetCreateTableDefinition, except that the name also passes through
		''' StripOffBrackets after ParseColumnDef. Example: "[dbo].[Order Amt]" becomes "[Order
		''' Amt]", then "OrderAmt".
		''' </summary>
		Function GetCreateTableDefinitionNoBrackets(ByVal dbTypesList As DBTypeMappingCollection) As String
			Dim strReturn As String = ""
			Dim strColumnDef As String = ""
			If Me.ActualColumnName IsNot Nothing AndAlso Me.ActualColumnName.Trim <> "" Then
				strColumnDef = Me.ActualColumnName
			End If
			If strColumnDef.Trim = "" Then
				If Me.AliasColumnName IsNot Nothing AndAlso Me.AliasColumnName.Trim <> "" Then
					strColumnDef = Me.AliasColumnName
				End If
			End If
			Dim InclSizing As Boolean
			If strColumnDef IsNot Nothing AndAlso strColumnDef.Trim <> "" Then
				strColumnDef = ParseColumnDef(strColumnDef)
				Dim sqlType As String = Me.MapDataTypeToANSISQL(dbTypesList, InclSizing)
				strReturn = " " & StripOffBrackets(strColumnDef) & "     " & sqlType
				If InclSizing Then
					If Me.ColumnSize > 0 Then
						If Me.ColumnDecs > 0 Then
							If Me.ColumnDecs < Me.ColumnSize Then
								strReturn &= "(" & Me.ColumnSize.ToString.Trim & "," & Me.ColumnDecs.ToString.Trim & ")"
							Else
								strReturn &= "(" & Me.ColumnSize.ToString.Trim & ")"
							End If
						Else
							strReturn &= "(" & Me.ColumnSize.ToString.Trim & ")"
						End If
					End If
				End If
			End If
			Return strReturn
		End Function

		''' <summary>
		''' Nothing or blank input comes back unchanged. Otherwise every space is removed, then one
		''' leading "[" and one trailing "]" are taken off. Because of the length check, "[]" ends
		''' as "]". If an exception occurs, the partly processed text is returned.
		''' </summary>
		Function StripOffBrackets(ByVal str As String) As String
			Try
				If str Is Nothing Then
					Return str
				End If
				If str.Trim = "" Then
					Return str
				End If
				str = str.Replace(" ", "")
				If str.Trim.StartsWith("[") Then str = str.Trim.Substring(1)
				If str.Trim.EndsWith("]") Then
					If str.Length > 1 Then
						' Spaces are already gone, so Trim does not change the length that the
						' Substring relies on.
						str = str.Trim.Substring(0, str.Length - 1)
					End If
				End If
			Catch ex As Exception
			End Try
			Return str
		End Function

		''' <summary>
		''' Returns only the mapped SQL type, without a size suffix, and the sizing flag is
		''' discarded. If neither name is set, it returns "" and no mapping lookup is made.
		''' </summary>
		Function GetBasicDBType(ByVal dbTypesList As DBTypeMappingCollection) As String
			Dim strReturn As String = ""
			Dim strColumnDef As String = ""
			Dim InclSizing As Boolean
			Dim sqlType As String = ""
			If Me.ActualColumnName IsNot Nothing AndAlso Me.ActualColumnName.Trim <> "" Then
				strColumnDef = Me.ActualColumnName
			End If
			If strColumnDef.Trim = "" Then
				If Me.AliasColumnName IsNot Nothing AndAlso Me.AliasColumnName.Trim <> "" Then
					strColumnDef = Me.AliasColumnName
				End If
			End If
			If strColumnDef IsNot Nothing AndAlso strColumnDef.Trim <> "" Then
				strColumnDef = ParseColumnDef(strColumnDef)
				sqlType = Me.MapDataTypeToANSISQL(dbTypesList, InclSizing)
			End If
			Return sqlType
		End Function

		''' <summary>
		''' Keeps only the text after the last dot. "a.b.c" gives "c", "Orders." gives "" because
		''' Split leaves an empty last element, and text with no dot comes back unchanged.
		''' </summary>
		Function ParseColumnDef(ByVal ColumnDef As String) As String
			Dim retColumnDef As String = ColumnDef
			Try
				If InStr(ColumnDef, ".") > 0 Then
					Dim ColDefArray() As String
					ColDefArray = ColumnDef.Split(CChar("."))
					Dim UpperBound As Integer = ColDefArray.GetUpperBound(0)
					retColumnDef = ColDefArray(UpperBound)
				End If
			Catch e As Exception
				retColumnDef = ColumnDef
			End Try
			Return retColumnDef
		End Function

		''' <summary>
		''' Input is upper-cased but not trimmed. Both prefixed .NET names ("System.Int32" gives
		''' Integer) and plain database names ("nvarchar" gives String) are accepted, and unmatched
		''' input gives "String". Select Case runs only the first matching Case, so "single" gives
		''' Double from the earlier case. Some results, such as "Short" and "Binary", are not names
		''' that MapDataTypeToVB recognises, so that method sends them to its Case Else.
		''' </summary>
		Function MapDataTypeFromSystem(ByVal Dt As String) As String
			Dim sDt As String = "Unknown"
			If Dt Is Nothing Then Dt = ""
			Select Case Dt.ToUpper
				Case "SYSTEM.INT64" : sDt = "BigInt"
				Case "SYSTEM.BYTE" : sDt = "Binary"
				Case "SYSTEM.STRING" : sDt = "String"
				Case "SYSTEM.DATETIME" : sDt = "DateTime"
				Case "SYSTEM.DECIMAL" : sDt = "Decimal"
				Case "SYSTEM.DOUBLE" : sDt = "Double"
				Case "SYSTEM.INT32" : sDt = "Integer"
				Case "SYSTEM.INT16" : sDt = "SmallInt"
				Case "SYSTEM.GUID" : sDt = "BigInt"
				Case "SYSTEM.BOOLEAN" : sDt = "Boolean"
				Case "SYSTEM.BYTE[]" : sDt = "Binary"
				Case "SYSTEM.SINGLE" : sDt = "Double"

				Case "BYTE" : sDt = "Binary"
				Case "INT64" : sDt = "BigInt"
				Case "INT32" : sDt = "Integer"
				Case "INT16" : sDt = "SmallInt"
				Case "GUID" : sDt = "BigInt"
				Case "SYSTEM.BYTE[]" : sDt = "Binary"
				Case "SINGLE" : sDt = "Double"

					'Supported Data Types from reference 
				Case "BIGINT" : sDt = "BigInt"
				Case "LONG" : sDt = "BigInt"
				Case "BOOLEAN" : sDt = "Boolean"
				Case "BOOL" : sDt = "Boolean"
				Case "CHAR" : sDt = "String"
				Case "STRING" : sDt = "String"
				Case "DATE" : sDt = "DateTime"
				Case "DATETIME" : sDt = "DateTime"
				Case "DATE/TIME" : sDt = "DateTime"
				Case "TIMESTAMP" : sDt = "DateTime"
				Case "TIME" : sDt = "DateTime"
				Case "YEAR" : sDt = "Integer"
				Case "DECIMAL" : sDt = "Decimal"
				Case "DEC" : sDt = "Decimal"

				Case "DOUBLE" : sDt = "Double"
				Case "DOUBLE PRECISION" : sDt = "Double"
				Case "INTEGER" : sDt = "Integer"
				Case "NUM" : sDt = "Decimal"
				Case "NUMBER" : sDt = "Decimal"
				Case "NUMERIC" : sDt = "Decimal"
				Case "TINYINT" : sDt = "Short"
				Case "MEDIUMINT" : sDt = "Integer"
				Case "SINGLE" : sDt = "Integer"
				Case "BOOLEAN" : sDt = "Short"
				Case "YES/NO" : sDt = "Short"
				Case "AUTONUMBER" : sDt = "Integer"
				Case "INT" : sDt = "Integer"
				Case "REAL" : sDt = "Decimal"
				Case "FLOAT" : sDt = "Decimal"
				Case "CURRENCY" : sDt = "Decimal"
				Case "MONEY" : sDt = "Decimal"
				Case "SMALLMONEY" : sDt = "Decimal"
				Case "SMALLINT" : sDt = "Short"
				Case "NVARCHAR" : sDt = "String"
				Case "NVARCHAR2" : sDt = "String"
				Case "NCHAR" : sDt = "String"
				Case "NTEXT" : sDt = "String"
				Case "MEMO" : sDt = "String"
				Case "VARCHAR" : sDt = "String"
				Case "LONG VARCHAR" : sDt = "String"
				Case "LVARCHAR" : sDt = "String"
				Case "VARCHAR2" : sDt = "String"
				Case "TINYTEXT" : sDt = "String"
				Case "MEDIUMTEXT" : sDt = "String"
				Case "LONGTEXT" : sDt = "String"
				Case "BPCHAR" : sDt = "String"
				Case "BIT" : sDt = "Binary"
				Case "ENUM" : sDt = "Integer"

					'Possible Data Types from reference
				Case "_FLOAT4" : Return "Decimal"
				' The cases from here return directly instead of assigning sDt, and the result is
				' the same as falling through to Return sDt.
				Case "_INT2" : Return "Integer"
				Case "_INT4" : Return "Integer"
				Case "ABSTIME" : Return "DateTime"
				Case "FLOAT4" : Return "Decimal"
				Case "FLOAT8" : Return "Decimal"
				Case "INT1" : Return "SmallInt"
				Case "INT2" : Return "Integer"
				Case "INT2VECTOR" : Return "Integer"
				Case "INT4" : Return "Integer"
				Case "INT8" : Return "BigInt"
				Case "TIMESTAMPTZ" : Return "DateTime"
				Case "TIMETZ" : Return "DateTime"
				Case "INTERVAL" : Return "Decimal"
				Case "C" 'Char
				Case "I" 'Integer 
				Case "F" 'Float
				Case "D" 'DateTime
				Case "T" 'Time
				Case "P" 'Packed (number)
				Case "N" 'Numeric
				Case Else
					sDt = "String"
			End Select
			Return sDt
		End Function

		''' <summary>
		''' Unlike MapDataTypeFromSystem, the input is trimmed, so " dats " gives DateTime. Case
		''' Else gives "String", so the initial "Unknown" is never returned. NUM gives String while
		''' NUMC gives Integer.
		''' </summary>
		Function MapDataTypeFromSAP(ByVal Dt As String) As String
			Dim sDt As String = "Unknown"
			If Dt Is Nothing Then Dt = ""
			Select Case Dt.Trim.ToUpper
				Case "BCD" : sDt = "Decimal"
				Case "BYTE" : sDt = "Binary"
				Case "CHAR" : sDt = "String"
				Case "DATE" : sDt = "DateTime"
				Case "FLOAT" : sDt = "Decimal"
				Case "INT" : sDt = "Integer"
				Case "INT1" : sDt = "Integer"
				Case "INT2" : sDt = "Integer"
				Case "ITAB" : sDt = "String"
				Case "NUM" : sDt = "String"
				Case "STRING" : sDt = "String"
				Case "TIME" : sDt = "DateTime"
				Case "XMLDATA" : sDt = "String"
				Case "XSTRING" : sDt = "String"

					'Additional
				Case "NUMC" : sDt = "Integer"
				Case "QUAN" : sDt = "Decimal"
				Case "UNIT" : sDt = "String"
				Case "DATS" : sDt = "DateTime"
				Case "DEC" : sDt = "Decimal"
				Case "CURR" : sDt = "Decimal"
				Case "LANG" : sDt = "String"
				Case "C" : sDt = "String"
				Case "I" : sDt = "Integer"
				Case "F" : sDt = "Decimal"
				Case "D" : sDt = "DateTime"
				Case "T" : sDt = "DateTime"
				Case "P" : sDt = "Decimal"
				Case "N" : sDt = "String"
				Case Else : sDt = "String"
			End Select
			Return sDt
		End Function

		''' <summary>
		''' Text-like, DateTime and unrecognised types return 0, numeric types return 1, Boolean
		''' returns 3 and Binary returns 4. No case returns 2.
		''' </summary>
		Function MapDataTypeToIndex() As Integer
			If Me.Datatype Is Nothing Then Me.Datatype = ""
			Select Case Me.Datatype.ToUpper
				Case "BIGINT"
					Return 1
				Case "BOOLEAN"
					Return 3
				Case "CHAR"
					Return 0
				Case "STRING"
					Return 0
				Case "DATETIME"
					Return 0
				Case "DECIMAL"
					Return 1
				Case "DOUBLE"
					Return 1
				Case "INTEGER"
					Return 1
				Case "NUMBER"
					Return 1
				Case "SMALLINT"
					Return 1
				Case "VARCHAR"
					Return 0
				Case "BINARY"
					Return 4
				Case Else
					Return 0
			End Select
		End Function

		''' <summary>
		''' Returns VB source text for a default value rather than the value itself. Numeric types
		''' give "0" and Boolean gives "False". Text types and DateTime give a two-character string
		''' of two double quotes, which reads as an empty string literal in generated code. Binary
		''' and unrecognised types give "Nothing".
		''' </summary>
		Function MapDataTypeToDefaultValue() As String
			If Me.Datatype Is Nothing Then Me.Datatype = ""
			Select Case Me.Datatype.ToUpper
				Case "BIGINT"
					Return "0"
				Case "BOOLEAN"
					Return "False"
				Case "CHAR"
					Return """"""
				Case "STRING"
					Return """"""
				Case "DATETIME"
					Return """"""
				Case "DECIMAL"
					Return "0"
				Case "DOUBLE"
					Return "0"
				Case "INTEGER"
					Return "0"
				Case "NUMBER"
					Return "0"
				Case "SMALLINT"
					Return "0"
				Case "VARCHAR"
					Return """"""
				Case "BINARY"
					Return "Nothing"
				Case Else
					Return "Nothing"
			End Select
		End Function
	End Class
