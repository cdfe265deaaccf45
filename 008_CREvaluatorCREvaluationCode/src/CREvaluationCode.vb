' Generates the source of a single VB function from a name, parameter list, return type and body
' text, saves it next to a serialized description of that function, and runs a compiled build of
' it against test data. CREvaluatorFunctions is the entry point: its setters store values in a
' CREvaluatorInterface and regenerate the .vb file on every change. ReadInterface and
' WriteInterface move the CREvaluatorInterface to and from an XML file, which is opened
' exclusively through one shared stream. Evaluate loads the DLL found at OutputFilename, looks up
' the generated Temp class, and calls the function once for each test case.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports System.DateTime
Imports System.Text
Imports System.Reflection
Imports CRAppConfig.CR
Imports Microsoft.VisualBasic
Imports System.Runtime.Serialization
Imports System.CodeDom.Compiler

<Serializable()> _
Public Class CREvaluatorFunctions

	''' <summary>
	''' Holds the function definition that every property and BuildCode read. It is created empty in
	''' the constructor and replaced by ReadInterface, which leaves it Nothing if the file cannot be
	''' read.
	''' </summary>
	Dim ei As CREvaluatorInterface

	''' <summary>
	''' All file names come from UniqueId inside one cache directory. For example, path "cache" and
	''' id 42 give "cache\creval_42.dll", "cache\creval_42.vb", "cache\creval_42.xml" and a test
	''' data file "cache\42.xml". The directory is created if it is missing.
	''' </summary>
	Sub New(ByVal CacheDirectoryPath As String, ByVal UniqueId As Long)
		Dim cfg As CRConfigFile = New CRConfigFile
		' ServerTimeout is read before the config object is released and later caps the one-second
		' retries in GetLockedFileHandle.
		Dim to_t As Integer = cfg.ConfigSettings.ServerTimeout
		cfg.Cleanup()
		cfg = Nothing
		ei = New CREvaluatorInterface
		m_FileTimeout = to_t
		m_TempPath = CacheDirectoryPath
		' A backslash is added only when the path lacks one, so the file names built below always
		' have a separator.
		If m_TempPath(m_TempPath.Length - 1) <> "\" Then
			m_TempPath = m_TempPath & "\"
		End If
		m_TempPath = m_TempPath
		m_OutputFilename = m_TempPath & "creval_" & CStr(UniqueId).Trim & ".dll"
		m_OutputAssembly = "creval_" & CStr(UniqueId).Trim
		m_VBFilename = m_TempPath & "creval_" & CStr(UniqueId).Trim & ".vb"
		m_Filename = m_TempPath & "creval_" & CStr(UniqueId).Trim & ".xml"
		m_TestDataFile = m_TempPath & CStr(UniqueId).Trim & ".xml"
		If IO.Directory.Exists(m_TempPath) = False Then
			IO.Directory.CreateDirectory(m_TempPath)
		End If
	End Sub

	''' <summary>
	''' Releases the shared interface stream and ignores errors on close. Both read and write paths
	''' call it before opening and after finishing, so no handle stays open between operations.
	''' </summary>
	Public Sub CleanUp()
		If Not infile_stream Is Nothing Then
			Try
				infile_stream.Close()
			Catch ex As Exception
			Finally
				infile_stream = Nothing
			End Try
		End If
	End Sub

	''' <summary>
	''' Deletes the interface XML, test data, DLL and generated source for this UniqueId, ignoring
	''' any file that is missing or cannot be deleted.
	''' </summary>
	Public Sub CleanUpFiles()
		CleanUp()
		If IO.File.Exists(m_Filename) = True Then
			Try
				IO.File.Delete(m_Filename)
			Catch
			End Try
		End If
		If IO.File.Exists(m_TestDataFile) = True Then
			Try
				IO.File.Delete(m_TestDataFile)
			Catch
			End Try
		End If
		If IO.File.Exists(m_OutputFilename) = True Then
			Try
				IO.File.Delete(m_OutputFilename)
			Catch
			End Try
		End If
		If IO.File.Exists(m_VBFilename) = True Then
			Try
				IO.File.Delete(m_VBFilename)
			Catch
			End Try
		End If
	End Sub


	''' <summary>
	''' Each item is a parameter collection for one call. Evaluate reads its TestValue entries as
	''' arguments and stores that call's result in the item's ReturnValue.
	''' </summary>
	Public Property TestData() As CREvalTestDataCollection
		Get
			Return m_TestData
		End Get
		Set(ByVal Value As CREvalTestDataCollection)
			m_TestData = Value
		End Set
	End Property

	Public ReadOnly Property VBFileName() As String
		Get
			Return m_VBFilename
		End Get
	End Property

	Public ReadOnly Property OutputFilename() As String
		Get
			Return m_OutputFilename
		End Get
	End Property

	Public ReadOnly Property OutputAssembly() As String
		Get
			Return m_OutputAssembly
		End Get
	End Property

	Public ReadOnly Property InterfaceFilename() As String
		Get
			Return m_Filename
		End Get
	End Property

	Public ReadOnly Property InterfaceObject() As CREvaluatorInterface
		Get
			Return ei
		End Get
	End Property

	Public Property LastError() As String
		Get
			Return ei.LastError
		End Get
		Set(ByVal Value As String)
			ei.LastError = Value
		End Set
	End Property

	''' <summary>
	''' Each setter that changes the signature or body calls BuildCode, so CodeToCompile and the .vb
	''' file on disk always match the latest state.
	''' </summary>
	Public Property FunctionName() As String
		Get
			Return ei.FunctionName
		End Get
		Set(ByVal Value As String)
			ei.FunctionName = Value
			BuildCode()
		End Set
	End Property

	Public Property ReturnType() As String
		Get
			Return ei.ReturnType
		End Get
		Set(ByVal Value As String)
			ei.ReturnType = Value
			BuildCode()
		End Set
	End Property

	Public Property Code() As String
		Get
			Return ei.Code
		End Get
		Set(ByVal Value As String)
			ei.Code = Value
			BuildCode()
		End Set
	End Property

	''' <summary>
	''' Appends to the existing Imports text with a CRLF in between, so repeated calls accumulate
	''' rather than replace.
	''' </summary>
	Public Sub AppendImports(ByVal sImports As String)
		ei.Imports = ei.[Imports] & vbCrLf & sImports
		BuildCode()
	End Sub

	Public ReadOnly Property CodeToCompile() As String
		Get
			Return m_CodeToCompile
		End Get
	End Property

	Public ReadOnly Property ReturnValue() As Object
		Get
			Return ei.ReturnValue
		End Get
	End Property

	Public Sub ClearReturnValue()
		ei.ReturnValue = Nothing
	End Sub

	Public Sub AddParameter(ByVal pName As String, ByVal pType As String)
		ei.AddParameter(pName, pType)
		BuildCode()
	End Sub

	Public Sub RemoveParameter(ByVal pName As String)
		ei.RemoveParameter(pName)
		BuildCode()
	End Sub

	''' <summary>
	''' Only stores values and does not rebuild the code, because parameter values do not appear in
	''' the generated source.
	''' </summary>
	Public Sub SetParameterValue(ByVal pName As String, ByVal pObj As Object)
		ei.SetParameterValue(pName, pObj)
	End Sub

	Public Sub ClearParameters()
		ei.ClearParameters()
	End Sub

	''' <summary>
	''' Wraps the function in a class named Temp, the type name Evaluate later looks up. Parameters
	''' are joined with commas and no spaces. For example, name Calc, parameters a Integer and b
	''' String, and return type Double give "Public Function Calc(ByVal a As Integer,ByVal b As
	''' String) As Double".
	''' </summary>
	Public Sub BuildCode()
		Dim nl As String = vbCrLf
		Dim s_code As String = ""
		Dim p As CREvalParam
		Dim VBFile As StreamWriter
		Dim bFirst As Boolean
		s_code = s_code & ei.Imports & nl
		s_code = s_code & "Public Class Temp" & nl
		s_code = s_code & "Public Function " & ei.FunctionName & "("
		bFirst = True
		For Each p In ei.Params
			If Not bFirst Then
				s_code = s_code & ","
			Else
				bFirst = False
			End If
			s_code = s_code & "ByVal " & p.ParameterName & " As " & p.ParameterType
		Next
		s_code = s_code & ") As " & ei.ReturnType & nl
		s_code = s_code & nl
		' Bare LF characters in the body become CRLF so the generated file uses the same line
		' endings as the rest of the text.
		s_code = s_code & ei.Code.Replace(Chr(10), Chr(13) & Chr(10)) & nl
		s_code = s_code & "End Function" & nl
		s_code = s_code & "End Class" & nl

		m_CodeToCompile = s_code
		' CreateText overwrites any earlier .vb file, so the file always holds the last generated
		' source.
		VBFile = IO.File.CreateText(m_VBFilename)
		VBFile.WriteLine(m_CodeToCompile)
		VBFile.Close()
		VBFile = Nothing
	End Sub

	''' <summary>
	''' Builds the same function as a Shared method and returns only the text. It adds no Imports,
	''' no class wrapper and writes no file.
	''' </summary>
	Public Function BuildFunction() As String
		Dim nl As String = vbCrLf
		Dim s_code As String = ""
		Dim p As CREvalParam
		Dim bFirst As Boolean
		s_code = ""
		s_code = s_code & nl
		s_code = s_code & "Public Shared Function " & ei.FunctionName & "("
		bFirst = True
		For Each p In ei.Params
			If Not bFirst Then
				s_code = s_code & ","
			Else
				bFirst = False
			End If
			s_code = s_code & "ByVal " & p.ParameterName & " As " & p.ParameterType
		Next
		s_code = s_code & ") As " & ei.ReturnType & nl
		s_code = s_code & nl
		s_code = s_code & ei.Code.Replace(Chr(10), Chr(13) & Chr(10)) & nl
		s_code = s_code & "End Function" & nl
		s_code = s_code & nl

		Return s_code
	End Function

	''' <summary>
	''' Returns the result of the last test case only, or Nothing when TestData is Nothing or empty.
	''' Each individual result is also stored on its own test case.
	''' </summary>
	Public Function Evaluate() As Object

		Dim a As Assembly = Nothing
		Dim t0 As Type
		Dim b As BindingFlags
		Dim args As Object()
		Dim obj As Object
		Dim pp As CREvalParam
		Dim i As Integer
		Dim res As Object = Nothing
		Dim ParameterArray As CREvalParamCollection

		a = Assembly.LoadFrom(m_OutputFilename)
		' Temp is the class name that BuildCode writes into the generated source.
		t0 = a.GetType("Temp")
		b = BindingFlags.DeclaredOnly Or _
		BindingFlags.Public Or BindingFlags.NonPublic Or _
		BindingFlags.Instance

		' Creates one instance of Temp with no constructor arguments. All test cases are then
		' invoked on this same instance.
		obj = t0.InvokeMember(ei.FunctionName, _
			b Or BindingFlags.CreateInstance, _
			Nothing, Nothing, Nothing)
		If Not m_TestData Is Nothing Then
			For Each ParameterArray In m_TestData
				' The array is sized from ParameterCount. With zero parameters, ReDim to -1 yields
				' an empty array, so the function is called with no arguments.
				ReDim args(ParameterArray.ParameterCount - 1)
				i = 0
				For Each pp In ParameterArray
					args(i) = pp.TestValue
					i = i + 1
				Next
				res = t0.InvokeMember(ei.FunctionName, b Or BindingFlags.InvokeMethod, Nothing, obj, args)
				ParameterArray.ReturnValue = res
			Next
		End If


		a = Nothing
		t0 = Nothing
		b = BindingFlags.Default
		Return res
	End Function

	''' <summary>
	''' Drops the current definition before loading, so a failed read leaves ei as Nothing. The
	''' Finally block sets the result from whether ei was filled, which overrides the earlier
	''' assignments, including the case where the file could not be locked.
	''' </summary>
	Public Function ReadInterface() As Boolean
		Dim b_result As Boolean = True
		ei = Nothing
		CleanUp()

		Try
			Dim s As XmlSerializer
			If GetLockedFileHandle(FileMode.Open, FileAccess.Read) = True Then
				If Not infile_stream Is Nothing Then
					s = New XmlSerializer(GetType(CREvaluatorInterface))
					Dim settings As New XmlReaderSettings()
					' DTDs are refused and no resolver is set, so the XML cannot pull in external
					' content while it is being deserialized.
					settings.DtdProcessing = DtdProcessing.Prohibit
					settings.XmlResolver = Nothing
					Using reader As XmlReader = XmlReader.Create(infile_stream, settings)
						ei = CType(s.Deserialize(reader), CREvaluatorInterface)
					End Using
					b_result = True
				Else
					b_result = False
				End If
			End If
		Catch ex As Exception
			MsgBox(ParseException(ex))
			b_result = False
			ei = Nothing
			CleanUp()
		Finally
			If ei Is Nothing Then
				b_result = False
			Else
				b_result = True
			End If
			CleanUp()
		End Try
		Return b_result

	End Function

	''' <summary>
	''' FileMode.Create truncates the interface file before writing. XmlSerializer writes the public
	''' read/write properties and ignores the ISerializable members.
	''' </summary>
	Public Function WriteInterface() As Boolean

		Dim b_result As Boolean = False
		Try
			CleanUp()
			If GetLockedFileHandle(FileMode.Create, FileAccess.Write) = True Then
				Dim s As XmlSerializer
				s = New XmlSerializer(GetType(CREvaluatorInterface))
				s.Serialize(infile_stream, ei)
				b_result = True
			Else
				b_result = False
			End If
		Catch ex As Exception
			MsgBox(ParseException(ex))
			b_result = False
		Finally
			CleanUp()
		End Try
		Return b_result
	End Function
	''' <summary>
	''' Opens the interface file with FileShare.None, so the file is held exclusively while it is
	''' open. Each failure waits one second and retries until the count exceeds m_FileTimeout. With
	''' a timeout of 3, that is four attempts and about four seconds of waiting. On success the
	''' stream is left open in infile_stream, and the caller must close it through CleanUp.
	''' </summary>
	Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean

		Dim keep_trying As Boolean = True

		Dim i As Integer

		Dim b_result As Boolean = False

		i = 0
		While keep_trying
			Try

				infile_stream = New FileStream(m_Filename, fm, fa, FileShare.None)
				b_result = True
				keep_trying = False
			Catch ex As Exception
				infile_stream = Nothing
				keep_trying = True
			Finally
				If (b_result = False) Then
					i = i + 1
					System.Threading.Thread.Sleep(1000)
					If i > m_FileTimeout Then
						keep_trying = False
					End If
				Else
					keep_trying = False
				End If
			End Try
		End While
		If infile_stream Is Nothing Then
			b_result = False
		End If
		Return b_result

	End Function

	''' <summary>
	''' Combines the message, the inner exception's message in brackets, and the stack trace after a
	''' blank line. A Nothing exception gives an empty string.
	''' </summary>
	Public Shared Function ParseException(ByVal Ex As Exception) As String

		Dim nl As String = vbCrLf
		ParseException = ""
		If Not Ex Is Nothing Then
			If Not Ex.Message Is Nothing Then
				ParseException = Ex.Message
			End If
			If Not Ex.InnerException Is Nothing Then
				ParseException = ParseException & nl & " [" & Ex.InnerException.Message & "]"
			End If
			If Not Ex.StackTrace Is Nothing Then
				ParseException = ParseException & nl & nl & Ex.StackTrace
			End If
		End If
	End Function


	Private m_TempPath As String

	Private m_Filename As String
	''' <summary>
	''' The number of one-second retries allowed when the interface file is locked, taken from
	''' ServerTimeout.
	''' </summary>
	Private m_FileTimeout As Integer
	Private m_OutputFilename As String
	Private m_OutputAssembly As String
	Private m_VBFilename As String
	Private m_CodeToCompile As String
	Private m_TestDataFile As String
	''' <summary>
	''' The single stream shared by GetLockedFileHandle, ReadInterface, WriteInterface and CleanUp.
	''' Only one interface file operation can be open at a time.
	''' </summary>
	Private infile_stream As System.IO.FileStream
	Private m_TestData As CREvalTestDataCollection


End Class


''' <summary>
''' Holds one function definition plus its last result, last error, validity flag and group. It
''' supports both XML serialization through its properties and formatter serialization through
''' ISerializable.
''' </summary>
<Serializable()> _
Public Class CREvaluatorInterface
	Implements ISerializable
	''' <summary>
	''' Starts with a standard Imports block that BuildCode places at the top of the generated
	''' source, an empty parameter list and the group "Default".
	''' </summary>
	Sub New()
		Dim sb As StringBuilder = New StringBuilder
		Dim nl As String = vbCrLf

		sb.Append("Imports System" & nl)
		sb.Append("Imports System.Configuration" & nl)
		sb.Append("Imports System.Runtime.Serialization" & nl)
		sb.Append("Imports System.Xml.Serialization" & nl)
		sb.Append("Imports System.Diagnostics" & nl)
		sb.Append("Imports System.DateTime" & nl)
		sb.Append("Imports System.Data" & nl)
		sb.Append("Imports System.IO" & nl)
		sb.Append("Imports System.Text" & nl)
		sb.Append("Imports System.Collections" & nl)
		sb.Append("Imports Microsoft.VisualBasic" & nl)
		sb.Append("Imports System.Reflection" & nl)
		m_Params = New CREvalParamCollection

		m_Imports = sb.ToString()
		m_FunctionName = ""
		m_ReturnType = ""
		m_Code = ""
		m_ReturnValue = Nothing
		m_LastError = ""
		m_IsValid = False
		m_GroupName = "Default"
	End Sub

	''' <summary>
	''' Reads each field in its own Try, so a missing or mistyped entry only resets that field to
	''' its default. Note that a missing Imports entry falls back to "Imports System" alone, not the
	''' full block from the default constructor.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		Try
			m_FunctionName = CType(info.GetValue("m_FunctionName", GetType(System.String)), String)
		Catch ex As Exception
			m_FunctionName = ""
		End Try

		Try
			m_Params = New CREvalParamCollection
			m_Params = CType(info.GetValue("m_Params", GetType(CREvalParamCollection)), CREvalParamCollection)
		Catch ex As Exception
			m_Params = New CREvalParamCollection
		End Try

		Try
			m_ReturnType = CType(info.GetValue("m_ReturnType", GetType(System.String)), String)
		Catch ex As Exception
			m_ReturnType = ""
		End Try

		Try
			m_Code = CType(info.GetValue("m_Code", GetType(System.String)), String)
		Catch ex As Exception
			m_Code = ""
		End Try

		Try
			m_ReturnValue = New Object
			m_ReturnValue = info.GetValue("m_ReturnValue", GetType(System.Object))
		Catch ex As Exception
			m_ReturnValue = Nothing
		End Try

		Try
			m_Imports = CType(info.GetValue("m_Imports", GetType(System.String)), String)
		Catch ex As Exception
			m_Imports = "Imports System"
		End Try

		Try
			m_LastError = CType(info.GetValue("m_LastError", GetType(System.String)), String)
		Catch ex As Exception
			m_LastError = ""
		End Try

		Try
			m_IsValid = CType(info.GetValue("m_IsValid", GetType(System.Boolean)), Boolean)
		Catch ex As Exception
			m_IsValid = False
		End Try

		Try
			m_GroupName = CType(info.GetValue("m_GroupName", GetType(System.String)), String)
			' Both a missing and a blank group name end up as "Default".
			If m_GroupName Is Nothing Then
				m_GroupName = "Default"
			End If
			If m_GroupName.Trim = "" Then
				m_GroupName = "Default"
			End If
		Catch ex As Exception
			m_GroupName = "Default"
		End Try


	End Sub

	''' <summary>
	''' Writes under the same names the deserializing constructor reads. A renamed key here must
	''' also be renamed there, or that field silently falls back to its default.
	''' </summary>
	Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
		info.AddValue("m_FunctionName", m_FunctionName)
		info.AddValue("m_Params", m_Params)
		info.AddValue("m_ReturnType", m_ReturnType)
		info.AddValue("m_Code", m_Code)
		info.AddValue("m_ReturnValue", m_ReturnValue)
		info.AddValue("m_Imports", m_Imports)
		info.AddValue("m_LastError", m_LastError)
		info.AddValue("m_IsValid", m_IsValid)
		info.AddValue("m_GroupName", m_GroupName)
	End Sub


	Public Property IsValid() As Boolean
		Get
			Return m_IsValid
		End Get
		Set(ByVal Value As Boolean)
			m_IsValid = Value
		End Set
	End Property

	Public Property FunctionName() As String
		Get
			Return m_FunctionName
		End Get
		Set(ByVal Value As String)
			m_FunctionName = Value
		End Set
	End Property

	Public Property GroupName() As String
		Get
			Return m_GroupName
		End Get
		Set(ByVal Value As String)
			m_GroupName = Value
		End Set
	End Property

	Public Property ReturnType() As String
		Get
			Return m_ReturnType
		End Get
		Set(ByVal Value As String)
			m_ReturnType = Value
		End Set
	End Property

	Public Property Code() As String
		Get
			Return m_Code
		End Get
		Set(ByVal Value As String)
			m_Code = Value
		End Set
	End Property

	Public Property [Imports]() As String
		Get
			Return m_Imports
		End Get
		Set(ByVal Value As String)
			m_Imports = Value
		End Set
	End Property

	Public Property Params() As CREvalParamCollection
		Get
			Return m_Params
		End Get
		Set(ByVal Value As CREvalParamCollection)
			m_Params = Value
		End Set
	End Property

	Public Property ReturnValue() As Object
		Get
			Return m_ReturnValue
		End Get
		Set(ByVal Value As Object)
			m_ReturnValue = Value
		End Set
	End Property

	Public Property LastError() As String
		Get
			Return m_LastError
		End Get
		Set(ByVal Value As String)
			m_LastError = Value
		End Set
	End Property

	Public Sub AddParameter(ByVal pName As String, ByVal pType As String)
		m_Params.Add(New CREvalParam(pName, pType))
	End Sub

	Public Sub RemoveParameter(ByVal pName As String)
		m_Params.Remove(pName)
	End Sub

	Public Sub SetParameterValue(ByVal pName As String, ByVal pObj As Object)
		m_Params.SetValue(pName, pObj)
	End Sub

	Public Sub ClearParameters()
		m_Params.Clear()
	End Sub

	''' <summary>
	''' Produces the same signature BuildCode writes, as an instance function without a trailing
	''' newline or body.
	''' </summary>
	Public Function GetFunctionHeader() As String
		Dim s_code As String = ""
		s_code = s_code & "Public Function " & m_FunctionName & "("
		Dim bFirst As Boolean = True
		Dim p As CREvalParam
		For Each p In m_Params
			If Not bFirst Then
				s_code = s_code & ","
			Else
				bFirst = False
			End If
			s_code = s_code & "ByVal " & p.ParameterName & " As " & p.ParameterType
		Next
		s_code = s_code & ") As " & m_ReturnType
		Return s_code

	End Function

	''' <summary>
	''' Same output as CREvaluatorFunctions.BuildFunction, but built from this object's own fields.
	''' </summary>
	Public Function BuildFunction() As String
		Dim nl As String = vbCrLf
		Dim s_code As String = ""
		Dim bFirst As Boolean
		Dim p As CREvalParam
		s_code = ""
		s_code = s_code & nl
		s_code = s_code & "Public Shared Function " & m_FunctionName & "("
		bFirst = True
		For Each p In m_Params
			If Not bFirst Then
				s_code = s_code & ","
			Else
				bFirst = False
			End If
			s_code = s_code & "ByVal " & p.ParameterName & " As " & p.ParameterType
		Next
		s_code = s_code & ") As " & m_ReturnType & nl
		s_code = s_code & nl
		s_code = s_code & m_Code.Replace(Chr(10), Chr(13) & Chr(10)) & nl
		s_code = s_code & "End Function" & nl
		s_code = s_code & nl
		Return s_code
	End Function

#Region " Private members "

	Private m_FunctionName As String
	Private m_Params As CREvalParamCollection
	Private m_ReturnType As String
	Private m_Code As String
	Private m_ReturnValue As Object
	Private m_Imports As String
	Private m_LastError As String
	Private m_IsValid As Boolean
	Private m_GroupName As String

#End Region

End Class

''' <summary>
''' A plain holder for one parameter, with public fields. The parameterless constructor lets the
''' serializers create it.
''' </summary>
<Serializable()> _
Public Class CREvalParam
	Sub New()
		ParameterName = ""
		ParameterType = ""
		TestValue = Nothing
	End Sub

	Sub New(ByVal pName As String, ByVal pType As String)
		ParameterName = pName
		ParameterType = pType
		TestValue = Nothing
	End Sub

	Public ParameterName As String
	Public ParameterType As String
	''' <summary>
	''' The argument used for this parameter when Evaluate runs a test case.
	''' </summary>
	Public TestValue As Object
End Class
