' Loads, saves and runs a query document. The document moves as XML through XmlSerializer, either
' as text or as a file opened by a retrying open loop. Both the read and write paths share
' `infile_stream` and release it through `Cleanup` in their Finally blocks. Running a query needs
' a world document, taken from a local file or a web service, against which `m_Document.BuildSQL`
' produces SQL. `BuildSQL` returns that SQL with an optional column schema; `ExportToXML` instead
' runs it on the world's first table connection and writes a flat record file plus XSD. The
' `FilterPerformanceBookXML` overloads then select records from such a file with XPath built here.
Option Explicit On
Imports QueryDesigner.QueryDesignObjects.OutputField
Imports QueryDesigner.QueryDesignObjects.BSFilter
Imports QueryDesigner.QueryDesignObjects.DateControl
Imports NorteVo.bsMsgBox
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports DorbeTo
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports QueryDesigner.QueryDesignObjects

Namespace Documents

	Public Class QueryDocumentManager
		Public Enum ServiceScope As Integer
			Local = 0
			WebService = 1
		End Enum

		''' <summary>
		''' Raised by `ExportToPerfBooksXML` after every 1000th record and once more when the file
		''' has been written, with the final count and the total row count.
		''' </summary>
		Public Event ExportStatus(ByVal CurRecs As Integer, ByVal TotalRecs As Integer)

#Region "Members"

		''' <summary>
		''' Set by `GetLockedFileHandle` and cleared by `Cleanup`; both file read and file write use
		''' this one field, so one instance handles one open file at a time.
		''' </summary>
		Private infile_stream As FileStream
		Private m_FileName As String
		''' <summary>
		''' Used only as the retry bound of `GetLockedFileHandle`; query timeouts come from method
		''' arguments instead.
		''' </summary>
		Private m_FileTimeout As Integer = 30
		''' <summary>
		''' Either an encoding name or a numeric code page string; numeric strings are passed to
		''' `GetEncoding` as an Integer.
		''' </summary>
		Private m_Encoding As String = "ISO-8859-1"
		Private m_Document As QueryDocument
		Private m_WorldDoc As ERDocument = Nothing
		''' <summary>
		''' Replaced by a new collection only when `BuildSQL` runs with `GenerateSchema` True;
		''' otherwise it keeps its previous value, Nothing at first.
		''' </summary>
		Private m_QuerySchema As DBInstance.DatabaseClasses.FileStructureCollection = Nothing
#End Region

#Region "Public Properties"
		Public Property FileName() As String
			Get
				Return m_FileName
			End Get
			Set(ByVal Value As String)
				m_FileName = Value
			End Set
		End Property

		Public Property Timeout() As Integer
			Get
				Return m_FileTimeout
			End Get
			Set(ByVal Value As Integer)
				m_FileTimeout = Value
			End Set
		End Property

		Public Property Document() As QueryDocument
			Get
				Return m_Document
			End Get
			Set(ByVal Value As QueryDocument)
				m_Document = Value
			End Set
		End Property
		Public Property WorldDocument() As ERDocument
			Get
				Return m_WorldDoc
			End Get
			Set(ByVal Value As ERDocument)
				m_WorldDoc = Value
			End Set
		End Property
		Public ReadOnly Property QuerySchema() As DBInstance.DatabaseClasses.FileStructureCollection
			Get
				Return m_QuerySchema
			End Get
		End Property

		Public Property Encoding() As String
			Get
				Return m_Encoding
			End Get
			Set(ByVal Value As String)
				m_Encoding = Value
			End Set
		End Property
#End Region

#Region "Serialization and text import/export functions"

		''' <summary>
		''' The serializer writes bytes into memory, and `MemoryStreamToText` decodes them as UTF-8
		''' whatever `m_Encoding` holds.
		''' </summary>
		Public Function SerializeToText() As String
			Dim SerialText As String = ""
			Dim MsStream As MemoryStream
			Dim XmlSerializer_QueryDocument As XmlSerializer
			' A missing document is rejected before any stream or serializer is created.
			If m_Document Is Nothing Then
				Throw New Exception("Document is null")
			End If
			Try
				MsStream = New MemoryStream
				XmlSerializer_QueryDocument = New XmlSerializer(GetType(QueryDocument))
				XmlSerializer_QueryDocument.Serialize(MsStream, m_Document)
				SerialText = MemoryStreamToText(MsStream)
			Catch ex As Exception
				MsStream = Nothing
				Throw ex
			Finally
				XmlSerializer_QueryDocument = Nothing
				MsStream = Nothing
			End Try
			Return SerialText
		End Function

		''' <summary>
		''' On success `m_Document` is replaced and returned; on any failure it is set to Nothing
		''' before the rethrow, so a failed load also discards the previous document.
		''' </summary>
		Public Function DeserializeFromText(ByVal XMLText As String) As QueryDocument
			Dim XmlSerializer_QueryDocument As XmlSerializer
			Dim EncodingClass As System.Text.Encoding
			Try
				' A Nothing or blank encoding becomes ISO-8859-1 and is stored back in the field
				' for later calls; a numeric value such as "1252" is taken as a code page number.
				If m_Encoding Is Nothing Then
					m_Encoding = "ISO-8859-1"
				End If
				If m_Encoding.Trim = "" Then m_Encoding = "ISO-8859-1"
				If IsNumeric(m_Encoding) Then
					EncodingClass = System.Text.Encoding.GetEncoding(CInt(m_Encoding))
				Else
					EncodingClass = System.Text.Encoding.GetEncoding(m_Encoding)
				End If
				XmlSerializer_QueryDocument = New XmlSerializer(GetType(QueryDocument))
				m_Document = CType(XmlSerializer_QueryDocument.Deserialize(New StringReader(XMLText)), QueryDocument)
			Catch ex As Exception
				m_Document = Nothing
				Throw ex
			Finally
				XmlSerializer_QueryDocument = Nothing
			End Try
			Return m_Document
		End Function

		''' <summary>
		''' The XSD text is turned into bytes with `m_Encoding` and read as a schema only, so the
		''' result has tables and columns but no rows, ready for `ReadXml`.
		''' </summary>
		Public Function DataSetFromXSD(ByVal XSDText As String) As DataSet
			Dim ret As DataSet
			Dim EncodingClass As System.Text.Encoding
			Dim msstream As MemoryStream

			Try
				If m_Encoding Is Nothing Then m_Encoding = "ISO-8859-1"

				If m_Encoding.Trim = "" Then m_Encoding = "ISO-8859-1"

				If IsNumeric(m_Encoding) Then
					EncodingClass = System.Text.Encoding.GetEncoding(CInt(m_Encoding))
				Else
					EncodingClass = System.Text.Encoding.GetEncoding(m_Encoding)
				End If

				msstream = New MemoryStream(EncodingClass.GetBytes(XSDText))
				ret = New DataSet("ValtaTecDataSet")
				ret.ReadXmlSchema(msstream)
			Catch ex As Exception
				ret = Nothing
				Throw ex
			Finally
				msstream = Nothing
			End Try
			Return ret
		End Function

		''' <summary>
		''' The schema is loaded first so that `ReadXml` fills the typed columns the XSD defines;
		''' both texts are turned into bytes with the same `m_Encoding`, and failures from either
		''' step are rethrown.
		''' </summary>
		Public Function DataSetFromPerformanceBookDataFile(ByVal DataFileXML As String, ByVal XSDText As String) As DataSet
			Dim ret As DataSet
			Dim EncodingClass As System.Text.Encoding
			Dim msstream As MemoryStream

			Try
				ret = DataSetFromXSD(XSDText)
				If Not ret Is Nothing Then
					If m_Encoding Is Nothing Then m_Encoding = "ISO-8859-1"

					If m_Encoding.Trim = "" Then m_Encoding = "ISO-8859-1"

					If IsNumeric(m_Encoding) Then
						EncodingClass = System.Text.Encoding.GetEncoding(CInt(m_Encoding))
					Else
						EncodingClass = System.Text.Encoding.GetEncoding(m_Encoding)
					End If

					msstream = New MemoryStream(EncodingClass.GetBytes(DataFileXML))

					ret.ReadXml(msstream)
				End If
			Catch ex As Exception
				ret = Nothing
				Throw ex
			End Try

			Return ret
		End Function

		''' <summary>
		''' Copies the whole stream from position 0 and decodes it as UTF-8; the stream's position
		''' is moved as a side effect. An empty stream gives an empty array and "".
		''' </summary>
		Public Function MemoryStreamToText(ByVal ms As MemoryStream) As String
			Dim ret As String
			Dim bytes() As Byte
			ret = ""
			If ms Is Nothing Then Return ""
			' VB `ReDim` takes the last index, so a 10-byte stream gives `bytes(9)`, ten elements;
			' an empty stream gives `bytes(-1)`, no elements.
			Dim count As Integer = CType(ms.Length - 1, Integer)
			ReDim bytes(count)
			ms.Position = 0
			ms.Read(bytes, 0, CType(ms.Length, Integer))
			ret = System.Text.Encoding.UTF8.GetString(bytes)
			Return ret
		End Function

		''' <summary>
		''' Clears the document and any open stream, opens `m_FileName` for reading with lock
		''' retries, and deserializes it. Returns True on success and False when the retries run
		''' out; open and parse errors are rethrown with `m_Document` Nothing. The stream is closed
		''' on every path.
		''' </summary>
		Public Function ReadQueryDocumentFile() As Boolean
			Dim ret As Boolean = False
			Dim EncodingClass As System.Text.Encoding
			Dim inStrm As StreamReader
			Dim XmlSerializer_QueryDocument As XmlSerializer

			m_Document = Nothing
			Cleanup()
			Try
				' When the retries run out, the result stays False and `m_Document` stays Nothing.
				If GetLockedFileHandle(FileMode.Open, FileAccess.Read) = True Then
					If Not infile_stream Is Nothing Then
						If m_Encoding Is Nothing Then m_Encoding = "ISO-8859-1"

						If m_Encoding.Trim = "" Then m_Encoding = "ISO-8859-1"

						If IsNumeric(m_Encoding) Then
							EncodingClass = System.Text.Encoding.GetEncoding(CInt(m_Encoding))
						Else
							EncodingClass = System.Text.Encoding.GetEncoding(m_Encoding)
						End If

						' The `StreamReader(Stream, Encoding)` constructor also detects byte order
						' marks, so a marked file is read by its mark rather than by `m_Encoding`.
						inStrm = New StreamReader(infile_stream, EncodingClass)
						XmlSerializer_QueryDocument = New XmlSerializer(GetType(QueryDocument))
						m_Document = CType(XmlSerializer_QueryDocument.Deserialize(inStrm), QueryDocument)
						ret = True
					Else
						ret = False
					End If
				End If

			Catch ex As Exception
				ret = False
				m_Document = Nothing
				Cleanup()
				Throw ex
			Finally
				Cleanup()
			End Try
			Return ret
		End Function

		''' <summary>
		''' `FileMode.Create` creates the file or truncates an existing one before `m_Document` is
		''' serialized into it with `m_Encoding`. Returns False only when the lock retries run out;
		''' other errors are rethrown after the stream is closed.
		''' </summary>
		Public Function WriteQueryDocumentFile() As Boolean
			Dim ret As Boolean = False
			Dim EncodingClass As System.Text.Encoding
			Dim outstrm As StreamWriter
			Dim XmlSerializer_QueryDocuemnt As XmlSerializer

			Try
				Cleanup()
				If GetLockedFileHandle(FileMode.Create, FileAccess.Write) = True Then
					If m_Encoding Is Nothing Then m_Encoding = "ISO-8859-1"

					If m_Encoding.Trim = "" Then m_Encoding = "ISO-8859-1"

					If IsNumeric(m_Encoding) Then
						EncodingClass = System.Text.Encoding.GetEncoding(CInt(m_Encoding))
					Else
						EncodingClass = System.Text.Encoding.GetEncoding(m_Encoding)
					End If

					outstrm = New StreamWriter(infile_stream, EncodingClass)
					XmlSerializer_QueryDocuemnt = New XmlSerializer(GetType(QueryDocument))
					XmlSerializer_QueryDocuemnt.Serialize(outstrm, m_Document)
					ret = True
				Else
					ret = False
				End If
			Catch ex As Exception
				ret = False
				Cleanup()
				Throw ex
			Finally
				Cleanup()
			End Try
			Return ret
		End Function

		''' <summary>
		''' A missing file or folder, or denied access, is thrown at once. Otherwise it retries once
		''' per second until the file opens. It gives up after `m_FileTimeout` + 1 failed attempts,
		''' so the default 30 allows about 31 seconds, including a final sleep after the last failure.
		''' On success the open stream is left in `infile_stream` for the caller, who must call
		''' `Cleanup`.
		''' </summary>
		Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean
			Dim ret As Boolean = True
			Dim canretry As Boolean = True
			Dim attempt_counter As Integer
			Dim QryLock As Boolean = False

			attempt_counter = 0
			Do While canretry = True
				Try
					' `FileShare.ReadWrite` lets other processes keep reading and writing the file
					' while it is open here, so retries wait only on handles that were opened
					' without sharing.
					infile_stream = New FileStream(m_FileName, fm, fa, FileShare.ReadWrite)
					QryLock = True
					ret = True
					canretry = False
				Catch ex As Exception When TypeOf ex Is FileNotFoundException OrElse TypeOf ex Is DirectoryNotFoundException OrElse TypeOf ex Is UnauthorizedAccessException
					infile_stream = Nothing
					canretry = False
					Throw
				Catch ex As Exception
					infile_stream = Nothing
					ret = False
					canretry = True
				Finally
					' This runs after both success and retryable failure; on the rethrown errors
					' `canretry` is already False, so they take the Else branch with no sleep.
					If QryLock = False AndAlso canretry Then
						attempt_counter = attempt_counter + 1

						'' Wait 1 Second and try again
						System.Threading.Thread.Sleep(1000)
						If attempt_counter > m_FileTimeout Then
							'' File Lock timed out
							canretry = False
						End If
					Else
						canretry = False
					End If
				End Try
			Loop
			If infile_stream Is Nothing Then
				QryLock = False
			End If

			Return QryLock
		End Function

		''' <summary>
		''' Callable repeatedly and from Finally blocks: errors from Close are swallowed, and
		''' afterwards `infile_stream` is always Nothing.
		''' </summary>
		Public Sub Cleanup()
			If Not infile_stream Is Nothing Then
				Try
					infile_stream.Close()
					infile_stream.Dispose()
				Catch
				Finally
					infile_stream = Nothing
				End Try
			End If
		End Sub

		''' <summary>
		''' Errors are shown, not rethrown. A lock timeout returns quietly with no document.
		''' </summary>
		Public Sub FileImport(ByVal XMLFileName As String)
			Try
				' The name stays set even when reading fails, so a later `WriteQueryDocumentFile`
				' or `ExportToXML` uses it.
				m_FileName = XMLFileName
				ReadQueryDocumentFile()
			Catch ex As Exception
				bsMessageBox(BrasaZa.Globals.ProcessException(ex, "Query Document File Import"), , , "Error")
			End Try
		End Sub

		''' <summary>
		''' Errors go to `ProcessException` but are neither shown nor rethrown; after a failure
		''' `m_Document` is Nothing because `DeserializeFromText` clears it.
		''' </summary>
		Public Sub LoadDocument(ByVal QueryXML As String)
			Try
				DeserializeFromText(QueryXML)
			Catch ex As Exception
				BrasaZa.Globals.ProcessException(ex, "QueryDocumentManager - Load Document")
			End Try
		End Sub

		''' <summary>
		''' Writes `m_Document` to a path the user picks. Cancelling the dialog leaves `m_FileName`
		''' unchanged and writes nothing. A False result means the lock retries ran out; any other
		''' error is shown through `ProcessException`.
		''' </summary>
		Public Sub FileExport()
			Dim DlgMsg As String
			Dim dlgFileOpen As New SaveFileDialog()

			Try
				dlgFileOpen.Filter = "XML Files (*.xml)|*.xml|All files (*.*)|*.*"
				dlgFileOpen.FilterIndex = 1
				dlgFileOpen.RestoreDirectory = True
				If dlgFileOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
					m_FileName = dlgFileOpen.FileName()
					If Me.WriteQueryDocumentFile() Then
						bsMessageBox("Export Query completed", , MsgBoxStyle.Information, "Information")
					Else
						bsMessageBox("Export Query failed: the file could not be opened", , , "Error")
					End If
				End If
			Catch ex As Exception
				DlgMsg = BrasaZa.Globals.ProcessException(ex, "Query Document File Export")
				bsMessageBox(DlgMsg, , , "Error")
			End Try
		End Sub
#End Region

#Region "Execute Query"

		''' <summary>
		''' Reads the world from a local ER document file, initializes it, and makes it the world
		''' used by `RunQuery`; errors propagate to the caller.
		''' </summary>
		Public Sub InitQueryWorld(ByVal WorldPath As String)
			Dim WorldMgr As ERDocumentManager
			WorldMgr = New ERDocumentManager
			WorldMgr.FileName = WorldPath
			WorldMgr.ReadERDocumentFile()
			WorldMgr.Document.InitializeFromOpen(Nothing)
			m_WorldDoc = WorldMgr.Document
		End Sub

		''' <summary>
		''' Ping comes first because its reply supplies the separator used to parse later replies
		''' and the compression flag passed to `GetWorld`.
		''' </summary>
		Public Sub InitQueryWorld(ByVal WorldPath As String, ByVal WebServiceURL As String)
			Dim bspr As NorteVo.Parsers.GetWorld
			Dim pingpr As NorteVo.Parsers.Ping
			Dim sep As String
			Dim resp As String = ""
			Dim compress As Boolean
			Dim mgr As ERDocumentManager

			Dim ws As New NorteVo.LanreVex.LanreVexWebServices
			ws.Url = WebServiceURL
			ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds
			resp = ws.Ping(GenCert("Ping"))
			pingpr = New NorteVo.Parsers.Ping(resp)
			' Only an ERROR_RETURN ping is rejected here, while `BuildSQL` goes on only with
			' NO_ERROR.
			If pingpr.ReturnType = NorteVo.Parsers.ReturnTypes.ERROR_RETURN Then
				Throw New Exception("Server is not available")
			End If
			sep = pingpr.AppSeparator
			compress = pingpr.UseCompression
			'' get world from ESR
			resp = ws.GetWorld(WorldPath, compress, GenCert("GetWorld"))
			bspr = New NorteVo.Parsers.GetWorld(resp, sep)
			If bspr.ReturnType = NorteVo.Parsers.ReturnTypes.NO_ERROR Then
				mgr = New ERDocumentManager
				mgr.DeserializeFromText(bspr.WorldXML)
				mgr.Document.InitializeFromOpen(Nothing)
				m_WorldDoc = mgr.Document
			Else
				Throw New Exception(bspr.ErrorMessage)
			End If
		End Sub

		''' <summary>
		''' Uses the caller's separator instead of pinging, finds the world path from the document's
		''' `SourceId`, and always asks for an uncompressed world. An empty path fetches nothing and
		''' leaves `m_WorldDoc` as it was.
		''' </summary>
		Public Sub InitQueryForExecution(ByVal qryDoc As QueryDocument, ByVal WebServiceURL As String, ByVal AppSeparator As String)
			Dim mgr As ERDocumentManager
			Dim bspr As NorteVo.Parsers.GetWorld
			Dim resp As String = ""
			Dim WorldPath As String = Nothing
			Dim compress As Boolean = False

			Dim gwp As NorteVo.Parsers.GetWorldPath
			Dim ws As New NorteVo.LanreVex.LanreVexWebServices
			ws.Url = WebServiceURL
			ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

			m_Document = qryDoc

			'' Get world path
			resp = ws.GetWorldPath(m_Document.SourceId, GenCert("GetWorldPath"))
			gwp = New NorteVo.Parsers.GetWorldPath(resp, AppSeparator)
			If gwp.ReturnType = NorteVo.Parsers.ReturnTypes.NO_ERROR Then
				WorldPath = gwp.WorldPath
			Else
				Throw New Exception(gwp.ErrorMessage)
			End If
			If WorldPath Is Nothing Then
				WorldPath = ""
			End If
			' With no path for the source, the world is left untouched, which may be Nothing or
			' the world of an earlier document.
			If WorldPath <> "" Then
				'' get world from ESR
				resp = ws.GetWorld(WorldPath, compress, GenCert("GetWorld"))
				bspr = New NorteVo.Parsers.GetWorld(resp, AppSeparator)
				If bspr.ReturnType = NorteVo.Parsers.ReturnTypes.NO_ERROR Then
					mgr = New ERDocumentManager
					mgr.DeserializeFromText(bspr.WorldXML)
					mgr.Document.InitializeFromOpen(Nothing)
					m_WorldDoc = mgr.Document
				Else
					Throw New Exception(bspr.ErrorMessage)
				End If
			End If
		End Sub

		''' <summary>
		''' Document and world are set up through `InitQueryForExecution`, whose exceptions reach
		''' the caller unhandled.
		''' </summary>
		Public Function ExecuteServerSideQuery(ByVal qryDoc As QueryDocument, ByVal WebServiceURL As String, ByVal AppSeparator As String) As DataTable
			Dim DTable As DataTable = Nothing
			Dim ws As NorteVo.LanreVex.LanreVexWebServices

			InitQueryForExecution(qryDoc, WebServiceURL, AppSeparator)
			ws = New NorteVo.LanreVex.LanreVexWebServices
			ws.Url = WebServiceURL
			ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

			Return DTable

		End Function

		''' <summary>
		''' Errors are not thrown: they come back as text starting with "ERROR: ", so callers must
		''' check that prefix. The steps run in order: ping, world path, world, user profiles,
		''' runtime parameters, SQL, then the optional schema. When the ping is not NO_ERROR or the
		''' world path is empty, the result is "".
		''' </summary>
		Public Function BuildSQL(ByVal qryDoc As QueryDocument, ByVal WebServiceURL As String, ByVal RunAsUserId As Integer, ByVal RunAsUserName As String, ByVal Parameters As BSParametersCollection, ByVal GenerateSchema As Boolean) As String
			Dim mgr As ERDocumentManager
			Dim bspr As NorteVo.Parsers.GetWorld
			Dim resp As String = ""
			Dim WorldPath As String = Nothing
			Dim compress As Boolean = False
			Dim userperfbookds As DataSet = Nothing

			Dim gwp As NorteVo.Parsers.GetWorldPath
			Dim ws As NorteVo.LanreVex.LanreVexWebServices
			Dim pingpr As NorteVo.Parsers.Ping
			Dim sep As String
			Dim ret As String = ""
			Dim fstr As NorteVo.LanreVex.FileStructure
			Dim dbfs As DBInstance.DatabaseClasses.FileStructure

			Dim FileSchemas() As NorteVo.LanreVex.FileStructure = Nothing
			ret = ""
			Try
				' Every step writes a line to this fixed log so the last line shows where a
				' failure happened.
				TraceLog("ForecastWizardTrace.log", "Creating new instance of WS")
				ws = New NorteVo.LanreVex.LanreVexWebServices
				TraceLog("ForecastWizardTrace.log", "Setting WS URL")
				ws.Url = WebServiceURL
				ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds
				TraceLog("ForecastWizardTrace.log", "Calling WS.Ping()")
				resp = ws.Ping(GenCert("Ping"))
				pingpr = New NorteVo.Parsers.Ping(resp)
				If Not pingpr Is Nothing Then
					TraceLog("ForecastWizardTrace.log", "Got response from WS.Ping()")
					' Any other ping result skips the rest and the method returns "" with no error
					' text.
					If pingpr.ReturnType = NorteVo.Parsers.ReturnTypes.NO_ERROR Then
						TraceLog("ForecastWizardTrace.log", "Response from WS.Ping() is OK")
						sep = pingpr.AppSeparator
						' The document is replaced before the world is fetched, so the manager
						' holds `qryDoc` even if a later step fails.
						m_Document = qryDoc
						'' Get world path
						TraceLog("ForecastWizardTrace.log", "Calling WS.GetWorldPath()")
						resp = ws.GetWorldPath(m_Document.SourceId, GenCert("GetWorldPath"))
						gwp = New NorteVo.Parsers.GetWorldPath(resp, sep)
						If gwp.ReturnType = NorteVo.Parsers.ReturnTypes.NO_ERROR Then
							TraceLog("ForecastWizardTrace.log", "WS.GetWorldPath() = " & gwp.WorldPath)
							WorldPath = gwp.WorldPath
						Else
							Throw New Exception(gwp.ErrorMessage)
						End If
						If WorldPath Is Nothing Then
							WorldPath = ""
						End If
						If WorldPath <> "" Then
							'' get world from ESR
							TraceLog("ForecastWizardTrace.log", "Calling WS.GetWorld()")
							resp = ws.GetWorld(WorldPath, compress, GenCert("GetWorld"))
							bspr = New NorteVo.Parsers.GetWorld(resp, sep)
							If bspr.ReturnType = NorteVo.Parsers.ReturnTypes.NO_ERROR Then
								TraceLog("ForecastWizardTrace.log", "WS.GetWorld() returned OK, Loading ERDocumentManager")
								mgr = New ERDocumentManager
								mgr.DeserializeFromText(bspr.WorldXML)
								mgr.Document.InitializeFromOpen(Nothing)
								m_WorldDoc = mgr.Document
								' A failure loading user profiles ends the build with its error
								' text, so no SQL is built without profile security. A negative
								' `RunAsUserId` skips profiles entirely.
								Try
									If RunAsUserId >= 0 Then
										TraceLog("ForecastWizardTrace.log", "Calling WS.GetProfilesForUser()")
										userperfbookds = ws.GetProfilesForUser(RunAsUserId, GenCert("GetProfilesForUser"))
										' A Nothing profile set means no profile security is
										' applied, but the build still goes on.
										If userperfbookds Is Nothing Then
										Else
											TraceLog("ForecastWizardTrace.log", "Profiles was NOT nothing")
											m_Document.InitializeUserProfileSecurity(userperfbookds)
										End If
									End If
								Catch ex As Exception
									Throw
								End Try
								' Nothing parameters are replaced by an empty collection so that
								' `BSAUSER` can always be added; an existing `BSAUSER` is
								' overwritten with the run-as user name.
								m_Document.RuntimeParameters = Parameters
								If m_Document.RuntimeParameters Is Nothing Then
									m_Document.RuntimeParameters = New BSParametersCollection
								End If
								m_Document.RuntimeParameters.AddOrUpdateParameter("BSAUSER", RunAsUserName)
								TraceLog("ForecastWizardTrace.log", "Calling .BuildSQL()")
								' The arguments match those in `RunQuery`, so the SQL returned
								' here is the SQL local execution would run.
								ret = m_Document.BuildSQL(m_WorldDoc, True, False, "ANSI")
								If GenerateSchema = True Then
									'' do not use query result table, gather all files included in query
									TraceLog("ForecastWizardTrace.log", "Calling WS.GetQuerySchemaViaWorld()")
									TraceLog("ForecastWizardTrace.log", "SourceID=" & m_Document.SourceId.ToString)
									TraceLog("ForecastWizardTrace.log", "sql = " & ret)
									' The schema comes from the server for this SQL;
									' `m_QuerySchema` is replaced even when the server returns
									' Nothing, leaving it empty.
									FileSchemas = ws.GetQuerySchemaViaWorld(m_Document.SourceId, ret, GenCert("GetQuerySchemaViaWorld"))
									m_QuerySchema = New DBInstance.DatabaseClasses.FileStructureCollection
									If FileSchemas Is Nothing Then
										TraceLog("ForecastWizardTrace.log", "Object returned is nothing")
									Else
										TraceLog("ForecastWizardTrace.log", "Object is NOT nothing, it has a value")
										For Each fstr In FileSchemas
											dbfs = New DBInstance.DatabaseClasses.FileStructure
											dbfs.Id = fstr.Id
											' A blank simple name falls back to the alias: "  "
											' with alias "Amt" becomes "Amt". The received entry
											' is changed too, not only the copy.
											If fstr.SimpleColumnName Is Nothing Then fstr.SimpleColumnName = ""
											If fstr.SimpleColumnName.Trim = "" Then fstr.SimpleColumnName = fstr.AliasColumnName
											dbfs.QueryId = fstr.QueryId
											dbfs.ActualColumnName = fstr.ActualColumnName
											dbfs.AliasColumnName = fstr.AliasColumnName
											dbfs.SimpleColumnName = fstr.SimpleColumnName
											dbfs.NumericPrecision = fstr.NumericPrecision
											dbfs.ColumnSize = fstr.ColumnSize
											dbfs.Datatype = fstr.Datatype
											dbfs.IsKey = fstr.IsKey
											dbfs.IsForeignKey = fstr.IsForeignKey
											dbfs.Tag = fstr.Tag
											dbfs.Ordinal = fstr.Ordinal
											dbfs.IncludeDecimals = fstr.IncludeDecimals
											dbfs.IncludeSizing = fstr.IncludeSizing
											dbfs.DefaultAggregation = fstr.DefaultAggregation
											m_QuerySchema.Add(dbfs)
										Next
									End If
								End If
							Else
								' A world fetch error is returned as text rather than thrown, like
								' the other failures.
								ret = "ERROR: " & bspr.ErrorMessage
							End If
						End If
					End If
				End If
				TraceLog("ForecastWizardTrace.log", "Ending .BuildSQL()")
			Catch ex As Exception
				' Only the message is returned; the exception itself is logged and dropped.
				ret = "ERROR: " & ex.Message
				TraceLog("ForecastWizardTrace.log", "Exception in .BuildSQL(): " & ex.Message)
			End Try
			Return ret
		End Function

		''' <summary>
		''' The timeout is raised to at least 120, so 30 becomes 120 and 300 stays 300. `QryErrors`
		''' is reset to Nothing and then filled by `DBInst.RunQuery`. If no world table has a
		''' connection, the result is Nothing with no error.
		''' </summary>
		Private Function RunQuery(ByVal iTimeout As Integer, ByRef QryErrors As String) As DataTable
			Dim dtresults As DataTable
			Dim qtd As TableDesignObject = Nothing
			Dim dbcon As DBInstance.DatabaseClasses.ConnectionObject = Nothing
			Dim sql As String = ""
			Dim DBInst As New BrasaZa.DatabaseClasses.DBInstance
			Dim timeout As Integer
			Dim IsCanceled As Boolean
			Dim SelectSQL As String

			dtresults = Nothing
			Dim bnm As NoteAndAskMaxTimeout = Nothing
			timeout = 120  '' default timeout
			IsCanceled = False
			SelectSQL = "ANSI"
			QryErrors = Nothing
			timeout = iTimeout
			If timeout < 120 Then
				timeout = 120
			End If
			If m_FileName Is Nothing Then m_FileName = ""
			' A file name alone passes this check, but SQL is built from `m_Document`, so callers
			' such as `ExportToXML` load the document from the file first.
			If m_Document Is Nothing And m_FileName.Trim = "" Then Throw New Exception("Query document not initialized with Document or File name")

			If m_WorldDoc Is Nothing Then Throw New Exception("World has not been initialized. (NULL)")

			' Only the first table with an `OriginalConnection` supplies the connection, and a
			' clone of it is used for the run.
			For Each qtd In m_WorldDoc.Tables
				If Not qtd.Table.OriginalConnection Is Nothing Then
					dbcon = qtd.Table.OriginalConnection.Clone
					Exit For
				End If
			Next
			If Not dbcon Is Nothing Then
				sql = ""
				SelectSQL = "ANSI"
				sql = m_Document.BuildSQL(m_WorldDoc, True, False, SelectSQL)
				dtresults = DBInst.RunQuery(dbcon, sql, timeout, QryErrors)
			End If
			Return dtresults
		End Function

		''' <summary>
		''' Loads whatever is missing (the document from `m_FileName`, the world from `WorldPath`),
		''' runs the query, and writes the data file and its XSD. Returns the row count, or 0 when
		''' no document, world or table resulted. `WorldPath` is ignored when a world is already
		''' loaded, and the query error text from `RunQuery` is not passed on.
		''' </summary>
		Public Function ExportToXML(ByVal WorldPath As String, ByVal iTimeout As Integer, ByVal PerfBookFilePath As String) As Integer
			Dim qrytable As DataTable = Nothing
			Dim errstr As String = ""
			Dim ret As Integer = 0
			If iTimeout < 120 Then
				iTimeout = 120
			End If
			Try
				If m_FileName Is Nothing Then m_FileName = ""
				If m_Document Is Nothing And m_FileName.Trim = "" Then Throw New Exception("Query document not initialized with Document or File name")

				If m_Document Is Nothing Then Call ReadQueryDocumentFile()

				If m_WorldDoc Is Nothing Then
					Call InitQueryWorld(WorldPath)
				End If

				If Not m_Document Is Nothing Then
					If Not m_WorldDoc Is Nothing Then
						qrytable = RunQuery(iTimeout, errstr)
						If Not qrytable Is Nothing Then
							ret = qrytable.Rows.Count
							Call ExportToPerfBooksXML(qrytable, PerfBookFilePath)
						End If
					End If
				End If
			Catch ex As Exception
				Throw ex
			End Try
			Return ret
		End Function

		''' <summary>
		''' Writes two files: an XSD from a DataSet that wraps the table, and a hand-built data file
		''' with one `record` element per row under `dataset`. The table is renamed "record" and
		''' added to a new DataSet, which the framework rejects if the table already belongs to
		''' another DataSet.
		''' </summary>
		Private Sub ExportToPerfBooksXML(ByVal dTable As DataTable, ByVal filename As String)
			Dim ColList As New ArrayList
			Dim col As DataColumn
			Dim i As Integer
			Dim row As DataRow
			Dim perfds As DataSet
			Dim counter As Integer = 0
			Dim celldata As String
			Dim UseEncoding As System.Text.Encoding
			Dim lnstr As String
			Dim QueryText As New System.Text.StringBuilder
			Dim XMLDoc As String = ""
			Dim use_file_schema As Boolean
			Dim use_file_data As Boolean
			Dim sw As StreamWriter = Nothing
			Dim fs As FileStream = Nothing
			Dim ws As StreamWriter = Nothing
			Dim ps As FileStream = Nothing
			Dim fi As FileInfo
			Dim reccnt As Integer
			Dim lSchemaName As String = ""
			Dim totrecs As Integer = 0
			Dim EncodeText As String
			Dim currec As Integer
			Dim nextrectoreport As Integer
			Dim aChr As Char
			use_file_data = False
			Dim crlf As String = vbNewLine

			Dim tab1 As String = vbTab
			Dim tab2 As String = vbTab & vbTab

			XMLDoc = ""
			EncodeText = "ISO-8859-1"
			reccnt = 0
			currec = 0
			nextrectoreport = 1000
			Dim celltext As String = ""

			perfds = Nothing
			Try
				' `c:\out\data.xml` gives `c:\out\DATA.XSD`: the file name is uppercased and its
				' `.XML` replaced, in the data file's own folder.
				lSchemaName = Path.Combine(Path.GetDirectoryName(filename), Path.GetFileName(filename).ToUpper.Replace(".XML", ".XSD"))
				' Directory creation errors are swallowed; both files share that folder, so the
				' schema write or the file open below then raises the error.
				Try
					fi = New FileInfo(lSchemaName)
					If Directory.Exists(fi.DirectoryName) = False Then
						Directory.CreateDirectory(fi.DirectoryName)
					End If
				Catch ex As Exception

				End Try
				If Not dTable Is Nothing Then
					dTable.TableName = "record"
					perfds = New DataSet("ValtaTecDataSet")
					perfds.Tables.Add(dTable)
					perfds.WriteXmlSchema(lSchemaName)
				End If
				For Each col In dTable.Columns
					ColList.Add(XmlConvert.EncodeLocalName(col.ColumnName))
				Next
				' The declared encoding must match the one used to write the file; `EncodeText` is
				' fixed to the same value, so characters outside ISO-8859-1 come out as the
				' encoder's replacement character.
				QueryText.Append("<?xml version=""1.0"" encoding=""ISO-8859-1""?>" & crlf)
				QueryText.Append("<dataset>" & crlf)

				' For each row . . . 
				totrecs = dTable.Rows.Count
				For Each row In dTable.Rows
					QueryText.Append(tab1 & "<record>" & crlf)
					' `ColList` holds one encoded name per column, so `i` covers every column of
					' the row.
					For i = 0 To ColList.Count - 1 Step 1
						If Not IsDBNull(row(i)) Then
							' Dates use the sortable pattern yyyy-MM-ddTHH:mm:ss, and
							' `DateTime.MinValue` is written as an empty element, the same as a
							' null.
							If dTable.Columns(i).DataType Is GetType(DateTime) Then
								Dim t As DateTime = row(i)
								If t <> DateTime.MinValue Then
									celltext = t.ToString("s")
								Else
									celltext = ""
								End If
							Else
								celltext = row(i).ToString
							End If
							If celltext Is Nothing Then celltext = ""
							'' Fix up all reserved characters before we can pass to perf system
							celltext = celltext.Replace("&", "&amp;")
							celltext = celltext.Replace("'", "&apos;")
							celltext = celltext.Replace(Chr(Asc("""")), "&quot;")
							' `&` goes first so the ampersands of the entities added here are not
							' escaped again.
							celltext = celltext.Replace("<=", "&lt;=")
							celltext = celltext.Replace(">=", "&gt;=")
							celltext = celltext.Replace(">", "&gt;")
							celltext = celltext.Replace("<", "&lt;")
							celltext = celltext.Replace("!=", "!&#61;")
							celltext = celltext.Replace("=", "&#61;")

							' Column names become element names encoded as the schema writes them.
							' `ColList` and the row are indexed by the same position `i`.
							QueryText.Append(tab2 + "<" + ColList(i) + ">" + celltext + "</" + ColList(i) + ">" + crlf)
						Else
							QueryText.Append(tab2 + "<" + ColList(i) + ">" + "</" + ColList(i) + ">" + crlf)
						End If
					Next
					QueryText.Append(tab1 & "</record>" & crlf)
					currec = currec + 1
					' With 2500 rows, events fire at 1000 and 2000, and the final event after
					' writing reports 2500 of 2500.
					If currec >= nextrectoreport Then
						RaiseEvent ExportStatus(currec, totrecs)
						nextrectoreport = nextrectoreport + 1000
					End If
				Next
				QueryText.Append("</dataset>")

				XMLDoc = QueryText.ToString
				If EncodeText Is Nothing Then EncodeText = "ISO-8859-1"

				If EncodeText.Trim = "" Then EncodeText = "ISO-8859-1"

				If IsNumeric(EncodeText) Then
					UseEncoding = System.Text.Encoding.GetEncoding(CInt(EncodeText))
				Else
					UseEncoding = System.Text.Encoding.GetEncoding(EncodeText)
				End If
				' The whole document is built in memory first, so the data file is created or
				' overwritten only after every row has been processed.
				fs = New FileStream(filename, FileMode.Create, FileAccess.Write, FileShare.None)
				sw = New StreamWriter(fs, UseEncoding)
				sw.Write(XMLDoc)
				sw.Flush()
				use_file_data = True
				RaiseEvent ExportStatus(currec, totrecs)
			Catch ex As Exception
				Throw ex
			Finally
				If Not sw Is Nothing Then
					sw.Close()
					sw = Nothing
				End If
				If Not fs Is Nothing Then
					fs.Close()
					fs = Nothing
				End If
				If Not ws Is Nothing Then
					ws.Close()
					ws = Nothing
				End If
				If Not ps Is Nothing Then
					ps.Close()
					ps = Nothing
				End If
			End Try

		End Sub

		''' <summary>
		''' Keeps the records whose child element `Field` satisfies `sOperator` against `Value`,
		''' rebuilding them with a fresh declaration and `record` wrappers. `Field` and `sOperator`
		''' go into the XPath as given. Input without any `&lt;Field&gt;` tag is returned unchanged.
		''' </summary>
		Public Function FilterPerformanceBookXML(ByVal OrigXML As String, ByVal Field As String, ByVal sOperator As String, ByVal Value As String) As String
			Dim EncodingClass As System.Text.Encoding
			Dim msstream As MemoryStream
			Dim ipdoc As XmlDocument
			Dim parentNode As XmlNode
			Dim OutputToUse As String
			Dim xnList As XmlNodeList
			Dim xmlnsManager As XmlNamespaceManager
			Dim xPath As String
			Dim builder As System.Text.StringBuilder
			Dim crlf As String
			Dim ret As String
			Dim nodetext As String = ""
			Dim encoding As String = "ISO-8859-1"
			builder = New System.Text.StringBuilder
			crlf = vbCrLf
			ret = OrigXML
			Try
				' Empty cells are written as `<Field></Field>`, so a column holding only nulls
				' still passes this check.
				If InStr(OrigXML, "<" & Field.Trim & ">") = 0 Then
					FilterPerformanceBookXML = OrigXML
					Exit Function
				End If
				EncodingClass = System.Text.Encoding.GetEncoding(encoding)
				msstream = New MemoryStream(EncodingClass.GetBytes(OrigXML))
				ipdoc = New XmlDocument
				' With no resolver, loading never fetches external DTDs or entities.
				ipdoc.XmlResolver = Nothing

				ipdoc.Load(msstream)
				xmlnsManager = New XmlNamespaceManager(ipdoc.NameTable)
				' The value is written as an XPath string literal, quoted to suit the characters it
				' holds. A value that breaks the expression ends in the Catch, which returns the
				' unchanged input because `ret` already holds `OrigXML`.
				xnList = ipdoc.SelectNodes("/dataset/record[" & Field & sOperator & XPathLiteral(Value) & "]", xmlnsManager)
				builder.Append("<?xml version=""1.0"" encoding=""ISO-8859-1""?>" & crlf)
				builder.Append("<dataset>" & crlf)
				For Each parentNode In xnList
					nodetext = parentNode.InnerXml
					builder.Append("<record>" & crlf & parentNode.InnerXml & crlf & "</record>" & crlf)
				Next
				builder.Append("</dataset>")
				ret = builder.ToString
			Catch ex As Exception
			Finally
				ipdoc = Nothing
			End Try
			Return ret

		End Function

		''' <summary>
		''' Same as the single-value overload, but the XPath comes from `BuildXQueryString`. An
		''' operator it does not know gives an empty expression, which `SelectNodes` rejects, so the
		''' Catch returns the input unchanged.
		''' </summary>
		Public Function FilterPerformanceBookXML(ByVal OrigXML As String, ByVal Field As String, ByVal sOperator As String, ByVal Value1 As String, ByVal Value2 As String) As String
			Dim EncodingClass As System.Text.Encoding
			Dim msstream As MemoryStream
			Dim ipdoc As XmlDocument
			Dim parentNode As XmlNode
			Dim OutputToUse As String
			Dim xnList As XmlNodeList
			Dim xmlnsManager As XmlNamespaceManager
			Dim xPath As String
			Dim builder As System.Text.StringBuilder
			Dim crlf As String
			Dim ret As String
			Dim nodetext As String = ""
			Dim encoding As String = "ISO-8859-1"
			builder = New System.Text.StringBuilder
			crlf = vbCrLf
			ret = OrigXML
			xPath = ""
			Try
				If InStr(OrigXML, "<" & Field.Trim & ">") = 0 Then
					FilterPerformanceBookXML = OrigXML
					Exit Function
				End If
				EncodingClass = System.Text.Encoding.GetEncoding(encoding)
				msstream = New MemoryStream(EncodingClass.GetBytes(OrigXML))
				ipdoc = New XmlDocument
				ipdoc.XmlResolver = Nothing

				ipdoc.Load(msstream)
				xmlnsManager = New XmlNamespaceManager(ipdoc.NameTable)
				xPath = BuildXQueryString(Field, sOperator, Value1, Value2)
				xnList = ipdoc.SelectNodes(xPath, xmlnsManager)
				builder.Append("<?xml version=""1.0"" encoding=""ISO-8859-1""?>" & crlf)
				builder.Append("<dataset>" & crlf)
				For Each parentNode In xnList
					nodetext = parentNode.InnerXml
					builder.Append("<record>" & crlf & parentNode.InnerXml & crlf & "</record>" & crlf)
				Next
				builder.Append("</dataset>")
				ret = builder.ToString
			Catch ex As Exception
				ret = OrigXML
			Finally
				ipdoc = Nothing
			End Try
			Return ret

		End Function

		''' <summary>
		''' Maps a filter operator to an XPath over `/dataset/record`: "&lt;&gt;" becomes "!=",
		''' BETWEEN is inclusive at both ends, and `Value2` is read only by BETWEEN. Any other
		''' operator returns "".
		''' </summary>
		Public Function BuildXQueryString(ByVal Field As String, ByVal Op As String, ByVal Value1 As String, ByVal Value2 As String) As String
			Dim list As ArrayList
			Dim xp As String = ""
			Dim ix, ixmax As Integer
			Dim isFirst As Boolean
			Dim items() As String
			Dim lOr As String
			Dim valuetext As String
			Dim delims(0) As Char
			delims(0) = ","c
			ix = 0
			valuetext = ""
			lOr = ""
			isFirst = True
			Select Case Op
				Case "=", ">", "<", ">=", "<="
					xp = "/dataset/record[" & Field & Op & prep(Value1) & "]"
				Case "<>"
					xp = "/dataset/record[" & Field & "!=" & prep(Value1) & "]"
				Case "BETWEEN"
					xp = "/dataset/record[" & Field & ">=" & prep(Value1) & " and " & Field & "<=" & prep(Value2) & "]"
				Case "IN LIST"
					' IN LIST splits on commas and trims each item: "A, B" gives `F='A' or F='B'`,
					' and "A,,B" also adds `F=''`, because `prep` turns a blank item into `''`.
					items = Value1.Split(delims)
					If Not items Is Nothing Then
						If items.GetUpperBound(0) >= 0 Then
							list = New ArrayList
							For ix = 0 To items.GetUpperBound(0)
								If Not items(ix) Is Nothing Then
									valuetext = items(ix)
									If Not valuetext Is Nothing Then
										valuetext = valuetext.Trim
										list.Add(Field & "=" & prep(valuetext))
									End If
								End If
							Next
							isFirst = True
							lOr = ""
							xp = ""
							' `lOr` is empty only before the first test and " or " after that, so
							' the separators fall between tests.
							For Each valuetext In list
								If isFirst = True Then
									isFirst = False
								Else
									lOr = " or "
								End If
								xp = xp & lOr & valuetext
							Next
							xp = "/dataset/record[" & xp & "]"
						End If
					End If
			End Select
			Return xp
		End Function

		''' <summary>
		''' Strips one leading and one trailing apostrophe, then writes the value as an XPath literal.
		''' Both `abc` and `'abc'` become `'abc'`, and blank or `Nothing` becomes `''`. Apostrophes
		''' inside the value are kept.
		''' </summary>
		Private Function prep(ByVal Value As String) As String
			Dim ret As String = Value

			Try
				If Value Is Nothing Then Return "''"
				If Value.Trim = "" Then Return "''"
				If Value.StartsWith("'") Then Value = Value.Substring(1)
				If Value Is Nothing Then Value = ""
				If Value.EndsWith("'") Then Value = Value.Substring(0, Value.Length - 1)
				If Value Is Nothing Then Value = ""
				Value = XPathLiteral(Value)
			Catch ex As Exception
				Value = ret
			End Try
			Return Value
		End Function

		''' <summary>
		''' XPath 1.0 string literals have no escape character, so the delimiter is chosen from the
		''' content. When both quote kinds occur, the value is split at apostrophes into `concat`:
		''' `it's "x"` becomes `concat('it',"'",'s "x"')`.
		''' </summary>
		Private Function XPathLiteral(ByVal Value As String) As String
			If Value Is Nothing Then Value = ""
			If Not Value.Contains("'") Then Return "'" & Value & "'"
			If Not Value.Contains("""") Then Return """" & Value & """"
			Return "concat('" & Value.Replace("'", "',""'"",'") & "')"
		End Function
#End Region

	End Class
End Namespace
