Imports System.IO

Public Module Globals
	Public MyTagDelimiter() As String = New String() {"<TDx7570>"}
	Public MyEncoding As String = "ISO-8859-1"
	Public gKey As String = "1001001"


	Public Function FixNewlines(ByVal value As String) As String
		Dim builder As New System.Text.StringBuilder()
		Dim current As Char
		Dim lastChar As Char = Chr(0)
		Dim i As Integer

		FixNewlines = value

		' A Nothing input returns "".
		If value Is Nothing Then
			Return ""
		End If

		For i = 0 To value.Length - 1
			current = value(i)
			' Only a lone LF gets a CR in front of it. Existing CRLF pairs and lone CRs are
			' left unchanged. For example, "a LF b CR LF c" becomes "a CR LF b CR LF c".
			If current = Chr(10) AndAlso lastChar <> Chr(13) Then builder.Append(Chr(13))
			builder.Append(current)
			lastChar = current
		Next

		FixNewlines = builder.ToString()
	End Function

	''' <summary>
	''' Comprueba si el nodo que nos pasan como parámetro contiene campos que pueden referenciarse a través
	''' de un índice o no.
	''' </summary>
	''' <param name="node">Nodo que se va a comprobar.</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function IsNodeAFieldNode(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode) As Boolean
		Dim bRes As Boolean = False

		' node must not be Nothing. Any string tag that contains the delimiter counts, even
		' one that ParseFieldIds splits into a number of parts it does not accept.
		If Not node.Tag Is Nothing AndAlso TypeOf (node.Tag) Is String Then
			If InStr(CStr(node.Tag), MyTagDelimiter(0)) > 0 Then
				bRes = True
			End If
		End If

		Return bRes

	End Function


	''' <summary>
	''' Función que procesa el tag de un nodo del árbol y extrae, si existieran, los identificadores (Id y QueryId) neceseario
	''' para las funciones de búsqueda por índices que se implementan para la búsqueda de valores dentro del árbol de campos.
	''' </summary>
	''' <param name="n">Nodo bajo el que se buscarán los campos (incluido el mismo).</param>
	''' <param name="FieldId">En caso de que el tag del nodo seleccionado contenga identificadores esta variable recogerá el Id del campo.</param>
	''' <param name="QueryId">En caso de que el tag del nodo seleccionado contenga identificadores esta variable recogerá el QueryId del campo.</param>
	''' <param name="AliasValue">En caso de que el tag del nodo seleccionado contenga identificadores esta variable recogerá el ALIAS de la consulta del campo.</param>
	''' <returns>Si el nodo seleccionado contuviera identificadores, lo devuelve automáticamente.</returns>
	''' <remarks>Esta función asume implícitamente que el tag tiene el formato indicado a continuación:<br/>
	''' [FieldId][Globals.MyTagDelimiter0][QueryId][Globals.MyTagDelimiter0]
	''' </remarks>
	Public Function ParseFieldIds(ByVal n As DevExpress.XtraTreeList.Nodes.TreeListNode, ByRef FieldId As Integer, ByRef QueryId As String, ByRef AliasValue As String) As DevExpress.XtraTreeList.Nodes.TreeListNode
		Dim b As Boolean = False
		Dim FieldsInfo() As String
		Dim CurrentNodeTag As String
		Dim InstrPos As Integer

		FieldId = -1
		QueryId = ""
		AliasValue = ""

		CurrentNodeTag = CType(n.Tag, String)
		If CurrentNodeTag IsNot Nothing Then
			' Two parts set FieldId and QueryId, and the alias becomes the text before the
			' first "." of QueryId. For example, "12", delimiter, "t.Name" gives 12, "t.Name"
			' and "t". Three parts take the alias from the third part. Any other count leaves
			' -1, "" and "".
			FieldsInfo = CurrentNodeTag.Split(MyTagDelimiter, StringSplitOptions.None)
			If FieldsInfo.GetUpperBound(0) = 1 Then
				b = True
				' CInt throws if the first part is not numeric.
				FieldId = CInt(FieldsInfo(0))
				QueryId = FieldsInfo(1)
				InstrPos = InStr(QueryId, ".")
				If InstrPos > 0 Then
					AliasValue = QueryId.Substring(0, InstrPos - 1)
				End If
			End If
			If FieldsInfo.GetUpperBound(0) = 2 Then
				b = True
				FieldId = CInt(FieldsInfo(0))
				QueryId = FieldsInfo(1)
				AliasValue = FieldsInfo(2)
			End If
		End If

		' n is always returned as it is, whether or not ids were found.
		Return n
	End Function

	''' <summary>
	''' Función que procesa el parámetro tag indicado y extrae, si existieran, los identificadores (Id y QueryId) neceseario
	''' para las funciones de búsqueda por índices que se implementan para la búsqueda de valores dentro del árbol de campos.
	''' </summary>
	''' <param name="NodeTag">Tag que representa la información de la que se quieren extraer los identificadores.</param>
	''' <param name="FieldId">En caso de que el tag suministrado contenga identificadores esta variable recogerá el Id del campo.</param>
	''' <param name="QueryId">En caso de que el tag suministrado contenga identificadores esta variable recogerá el QueryId del campo.</param>
	''' <param name="AliasValue">En caso de que el tag suministrado contenga identificadores esta variable recogerá el ALIAS de la consulta del campo.</param>
	''' <remarks>Esta función asume implícitamente que el tag tiene el formato indicado a continuación (basado en el que se ha utilizado en ADA hasta el momento):<br/>
	''' [FieldId][Globals.MyTagDelimiter0][QueryId][Globals.MyTagDelimiter0]
	''' </remarks>
	Public Sub ParseFieldIds(ByVal NodeTag As String, ByRef FieldId As Integer, ByRef QueryId As String, ByRef AliasValue As String)
		Dim NodeToBeAnalized As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
		Dim b As Boolean = False
		Dim FieldsInfo() As String
		Dim InstrPos As Integer

		FieldId = -1
		QueryId = ""
		AliasValue = ""

		If TypeOf NodeTag Is String Then

			' A Nothing tag never gets here, because TypeOf is False for Nothing and the Else
			' branch handles it. In this Select, Case Nothing matches "" because VB treats
			' Nothing as equal to an empty string.
			Select Case NodeTag
				Case Nothing

				Case Else
					FieldsInfo = NodeTag.Split(MyTagDelimiter, StringSplitOptions.None)

					If FieldsInfo.GetUpperBound(0) = 1 Then
						b = True
						FieldId = CInt(FieldsInfo(0))
						QueryId = FieldsInfo(1)

						InstrPos = InStr(QueryId, ".")
						If InstrPos > 0 Then
							AliasValue = QueryId.Substring(0, InstrPos - 1)
						End If
						' Only this overload strips parentheses from a derived alias, so a
						' QueryId of "(t.Name)" gives "t". An alias supplied as the third part
						' is kept as it is.
						AliasValue = AliasValue.Replace("(", "")
						AliasValue = AliasValue.Replace(")", "")
					End If
					If FieldsInfo.GetUpperBound(0) = 2 Then
						b = True
						FieldId = CInt(FieldsInfo(0))
						QueryId = FieldsInfo(1)
						AliasValue = FieldsInfo(2)
					End If

			End Select

		Else

			FieldId = -1
			QueryId = ""
			AliasValue = ""

		End If
	End Sub

	''' <summary>
	''' Función que se encarga de procesar una cadena de caracteres que representa una porción
	''' de código SQL y extraer los alias (nombres_de_tabla.)
	''' </summary>
	''' <param name="Code">String (en Sql) del que se quiere extraer los posibles alias.</param>
	''' <returns>Colección de Aliases (esta puede estar vacía).</returns>
	''' <remarks></remarks>
	Public Function ExtractAliasesFromCode(ByVal Code As String) As System.Collections.ArrayList
		Dim al As New System.Collections.ArrayList
		Dim i As Integer
		Dim acar As Char
		Dim v As String
		Dim acarArr As New ArrayList

		For i = 0 To Code.Length - 1
			acar = Code(i)
			If CStr(acar) = "." Then
				v = GetAliasFromCharsArray(acarArr)
				If v IsNot Nothing AndAlso v.Trim <> "" Then
					al.Add(v)
				End If
			End If
			' Characters are inserted at the front, so acarArr holds everything read so far in
			' reverse and index 0 is the character just before the current one. The dots are
			' stored too, so in "dbo.T.col" the first dot yields "dbo" and the second yields
			' "dbo.T". Code must not be Nothing.
			acarArr.Insert(0, Code(i))
		Next

		Return al
	End Function

	Public Function GetAliasFromCharsArray(ByVal CharsArray As ArrayList) As String
		Dim s As String = ""
		Dim car As Char
		Dim c As String = ""
		Dim res As String = ""


		'OJO: este código no soporta un nombre de tabla con espacios entre comillas o cualquier otro carácter válido pero reservado.
		' Sacado de SQLSERVER
		' El delimitador del principio y final del nombre de una tabla puede ser '[' , '"', '  (AppList On).
		' Sin embargo para SQLITE también soporta:
		' - La comilla simple ' 
		' - La comilla doble "
		' - El símbolo Grave `
		' Los nombres de las tablas no deben contener ninguno de los siguientes caracteres: espacio, coma, ( ), -, +, *, <, >, =, {, }, %, ^, &, |, /
		s = " ,()+-/*<>={}%^&|"

		' CharsArray must be in reverse order, nearest character first. The walk stops at the
		' first character found in s, and Insert(0) puts the name back in reading order. For
		' example, reversed "a TCELES" gives "a".
		For Each car In CharsArray
			c = car.ToString()
			If InStr(s, c) > 0 Then
				Exit For
			Else
				res = res.Insert(0, car.ToString())
			End If
		Next

		Return res
	End Function


	''' <summary>
	''' Obtiene valores no repetidos de una colección que recibe como parámetro.
	''' </summary>
	''' <param name="al">Colección de donde se van a extraer los valores cadena.</param>
	''' <returns>Colección de valores sin repetir.</returns>
	''' <remarks></remarks>
	Public Function GetDistinctStringsList(ByVal al As ArrayList) As ArrayList
		Dim ht As New Hashtable
		Dim res As ArrayList = New ArrayList
		Dim str As String

		For Each str In al

			Try
				' Hashtable.Add throws on a duplicate or Nothing key, and the catch drops that
				' entry. The first occurrence is kept, and the comparison is case-sensitive.
				ht.Add(str, str)
			Catch ex As Exception

			End Try

		Next

		' Hashtable gives no ordering, so the result does not keep the input order.
		For Each str In ht.Values
			res.Add(str)
		Next

		Return res

	End Function

	Public Function ProcessException(ByVal Ex As Exception, ByVal udf As String) As String
		Dim res As String = ""
		Dim Endl As String = ""

		Endl = vbCrLf
		If Not Ex Is Nothing Then
			res = Ex.Message
			' Only one level of inner exception is included.
			If Not Ex.InnerException Is Nothing Then
				res = res & Endl & " [" & Ex.InnerException.Message & "]"
			End If
			If Not udf Is Nothing Then
				res = res & Endl & udf
			End If
			If Not Ex.StackTrace Is Nothing Then
				res = res & Endl & Endl & Ex.StackTrace
			End If
		End If

		Return res
	End Function

	''' <summary>
	''' Returns True or throws. Characters that the chosen encoding cannot represent are written
	''' as "?".
	''' </summary>
	Public Function DumpToTextFile(ByVal sFile As String, ByVal sOutput As String) As Boolean
		Dim sw As StreamWriter = Nothing
		Dim fs As FileStream = Nothing
		Dim res As Boolean = False
		Dim mEncoding As System.Text.Encoding

		Try
			If MyEncoding Is Nothing Then
				MyEncoding = "ISO-8859-1"
			End If
			If MyEncoding.Trim = "" Then
				MyEncoding = "ISO-8859-1"
			End If
			' A numeric MyEncoding such as "1252" is used as a code page, and anything else is
			' used as an encoding name. A Nothing or blank value is reset to ISO-8859-1 in the
			' global itself.
			If IsNumeric(MyEncoding) Then
				mEncoding = Text.Encoding.GetEncoding(CInt(MyEncoding))
			Else
				mEncoding = Text.Encoding.GetEncoding(MyEncoding)
			End If

			' FileMode.Create truncates an existing file.
			fs = New IO.FileStream(sFile, FileMode.Create, FileAccess.Write, FileShare.None)
			sw = New StreamWriter(fs, mEncoding)
			sw.Write(sOutput)
			sw.Flush()
			res = True

		Catch ex As Exception
			Throw ex
		Finally
			If Not sw Is Nothing Then sw.Close() : sw = Nothing
			If Not fs Is Nothing Then fs.Close() : fs = Nothing
		End Try

		Return res

	End Function

	Public Function ReadTextFile(ByVal sFile As String) As String
		Dim fs As FileStream = Nothing
		Dim sr As StreamReader = Nothing
		Dim res As String = ""
		Dim mEncoding As System.Text.Encoding

		res = ""
		' Callers get text in every case: "No output found" for a missing file, the formatted
		' error from ProcessException on failure, or otherwise the file content.
		If Not File.Exists(sFile) Then
			Return "No output found"
		End If

		Try
			If MyEncoding Is Nothing Then
				MyEncoding = "ISO-8859-1"
			End If
			If MyEncoding.Trim = "" Then
				MyEncoding = "ISO-8859-1"
			End If
			If IsNumeric(MyEncoding) Then
				mEncoding = Text.Encoding.GetEncoding(CInt(MyEncoding))
			Else
				mEncoding = Text.Encoding.GetEncoding(MyEncoding)
			End If

			fs = New IO.FileStream(sFile, FileMode.Open, FileAccess.Read, FileShare.Read)
			sr = New StreamReader(fs, mEncoding)

			res = sr.ReadToEnd()

		Catch ex As Exception
			res = ProcessException(ex, "ReadTextFile")
		Finally
			If Not sr Is Nothing Then sr.Close() : sr = Nothing
			If Not fs Is Nothing Then fs.Close() : fs = Nothing
		End Try

		Return res
	End Function

	Public Function Cursor_FromText(ByVal sText As String, ByVal ff As FontFamily, ByVal FontSize As Integer, ByVal fs As FontStyle) As System.Windows.Forms.Cursor
		' This 1x1 bitmap only supplies a Graphics object for measuring the text.
		Dim image As Bitmap = New Bitmap(1, 1)
		Dim gr As Graphics = Graphics.FromImage(image)
		Dim f As Font = New Font(ff, FontSize, fs)
		Dim size As SizeF = gr.MeasureString(sText, f)
		gr.Dispose()
		image.Dispose()

		' The width adds 2 for the border plus the 5-pixel indent x, and the height adds 2. A
		' measured size of 40.3 x 15.6 rounds to 40 x 16, giving 47 x 18.
		Dim x As Integer = 5, imageb As Bitmap = _
			New Bitmap(CInt(size.Width) + 2 + x, CInt(size.Height) + 2)
		Dim grb As Graphics = Graphics.FromImage(imageb)
		Dim r As Rectangle = New Rectangle(0, 0, imageb.Width, imageb.Height)
		Dim lgBrush As Drawing2D.LinearGradientBrush = _
			New Drawing2D.LinearGradientBrush(r, _
			Color.Silver, Color.White, Drawing2D.LinearGradientMode.Vertical)
		Dim sBrush As Brush = New SolidBrush(Color.Black)
		grb.FillRectangle(lgBrush, r)
		ControlPaint.DrawBorder3D(grb, r, Border3DStyle.RaisedOuter)
		grb.DrawString(sText, f, sBrush, x, 0)
		grb.Dispose()
		lgBrush.Dispose()
		sBrush.Dispose()
		f.Dispose()

		Cursor_FromText = New Cursor(imageb.GetHicon)
		imageb.Dispose()
	End Function

	Public Sub ExportToPerfBooksXML(ByVal dTable As DataTable, ByVal filename As String)
		Dim myColumns As New ArrayList()
		Dim c As DataColumn
		Dim dr As DataRow
		Dim i As Integer = 0
		Dim sXML As String = ""
		Dim mEncoding As Text.Encoding
		Dim EndLine As String = ""
		Dim sw As System.IO.StreamWriter = Nothing
		Dim fs As System.IO.FileStream = Nothing
		Dim res As Boolean = False
		Dim sb As New System.Text.StringBuilder
		Dim Tab1 As String = ""
		Dim Tab2 As String = ""

		Tab1 = vbTab
		Tab2 = vbTab & vbTab
		EndLine = vbCrLf

		Try
			' Obtenemos los encabezados.
			For Each c In dTable.Columns
				myColumns.Add(System.Xml.XmlConvert.EncodeLocalName(c.ColumnName))
			Next c

			' The declaration is fixed to ISO-8859-1 while the bytes follow MyEncoding, so the
			' two must agree for the file to parse as declared.
			sb.Append("<?xml version=""1.0"" encoding=""ISO-8859-1""?>" & EndLine)
			sb.Append("<dataset>" & EndLine)
			For Each dr In dTable.Rows
				sb.Append(Tab1 & "<record>" & EndLine)
				For i = 0 To myColumns.Count - 1
					If Not IsDBNull(dr(i)) Then
						' Values are escaped, and column names are encoded into valid element
						' names. DBNull is written as an empty element.
						sb.Append(Tab2 & "<" + myColumns(i) + ">" + System.Security.SecurityElement.Escape(dr(i).ToString()) + "</" + myColumns(i) + ">" + EndLine)
					Else
						sb.Append(Tab2 & "<" + myColumns(i) + ">" + "</" + myColumns(i) + ">" + EndLine)
					End If
				Next
				sb.Append(Tab1 & "</record>" & EndLine)
			Next
			sb.Append("</dataset>")

			sXML = sb.ToString()

			If MyEncoding Is Nothing Then
				MyEncoding = "ISO-8859-1"
			End If
			If MyEncoding.Trim = "" Then
				MyEncoding = "ISO-8859-1"
			End If
			If IsNumeric(MyEncoding) Then
				mEncoding = Text.Encoding.GetEncoding(CInt(MyEncoding))
			Else
				mEncoding = Text.Encoding.GetEncoding(MyEncoding)
			End If

			fs = New IO.FileStream(filename, FileMode.Create, FileAccess.Write, FileShare.None)
			sw = New StreamWriter(fs, mEncoding)
			sw.Write(sXML)
			sw.Flush()
			res = True

		Catch ex As Exception
			Throw ex
		Finally
			If Not sw Is Nothing Then sw.Close() : sw = Nothing
			If Not fs Is Nothing Then fs.Close() : fs = Nothing
		End Try
	End Sub

#Region "Parámetros TimeOut de Reporting Services"

	Public Sub CreateDontAskTimeoutFile()
		Dim f As FileStream = Nothing

		Try
			Dim currentpath As String = AppDomain.CurrentDomain.BaseDirectory

			If currentpath(currentpath.Length - 1) <> "\" Then
				currentpath = currentpath & "\"
			End If

			' The flag is the file's presence alone. Create leaves it empty.
			f = New FileStream(currentpath & "DontAskTimeout.dat", FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
		Catch ex As Exception
			Debug.Print(ex.Message)
		Finally
			If Not f Is Nothing Then
				f.Flush()
				f.Close()
				f.Dispose()
				f = Nothing
			End If
		End Try

	End Sub

	Public Sub DeleteDontAskTimeoutFile()

		Try
			Dim currentpath As String = AppDomain.CurrentDomain.BaseDirectory

			If currentpath(currentpath.Length - 1) <> "\" Then
				currentpath = currentpath & "\"
			End If

			If IO.File.Exists(currentpath & "DontAskTimeout.dat") Then
				IO.File.Delete(currentpath & "DontAskTimeout.dat")
			End If
		Catch ex As Exception
			Debug.Print(ex.Message)
		End Try

	End Sub

	''' <summary>
	''' Any error reads as False.
	''' </summary>
	Public Function DontAskTimeoutFileExists() As Boolean

		Try
			Dim currentpath As String = AppDomain.CurrentDomain.BaseDirectory

			If currentpath(currentpath.Length - 1) <> "\" Then
				currentpath = currentpath & "\"
			End If

			If IO.File.Exists(currentpath & "DontAskTimeout.dat") Then
				Return True
			End If
		Catch ex As Exception
			Debug.Print(ex.Message)
		End Try

		Return False
	End Function

#End Region

#Region "Funciones para el Trace de RSI.NET"
	''' <summary>Devuelve la ruta en donde se ubicarán los distintos archivos de RSI.NET</summary>
	Public Function GetMyDocumentsPathRSI() As String
		Dim MyDocumentsPath As String = ""
		Dim sResult As String = ""

		Try
			' Returns "" on error. If the folder cannot be created, the path is still
			' returned.
			MyDocumentsPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
			If MyDocumentsPath(MyDocumentsPath.Length - 1) <> "\" Then
				MyDocumentsPath = MyDocumentsPath & "\"
			End If

			' Comprobamos si ya existe la ruta...
			If Not Directory.Exists(MyDocumentsPath & "RSI") Then
				Try
					Directory.CreateDirectory(MyDocumentsPath & "RSI\")
				Catch
					' Si no se ha podido crear
				End Try
			End If

			sResult = MyDocumentsPath & "RSI\"

		Catch ex As Exception
			Debug.Print(ex.Message)
		End Try

		Return sResult

	End Function


	''' <summary>Devuelve la ruta en donde se ubicarán los archivos de Trace</summary>
	Public Function GetMyDocumentsPathRSITrace() As String
		Dim MyDocumentsPath As String = ""
		Dim sResult As String = ""

		Try
			MyDocumentsPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
			If MyDocumentsPath(MyDocumentsPath.Length - 1) <> "\" Then
				MyDocumentsPath = MyDocumentsPath & "\"
			End If

			' Comprobamos si ya existe la ruta...
			If Not Directory.Exists(MyDocumentsPath & "RSI\Trace") Then
				Try
					Directory.CreateDirectory(MyDocumentsPath & "RSI\Trace")
				Catch
					' Si no se ha podido crear
				End Try
			End If

			sResult = MyDocumentsPath & "RSI\Trace\"

		Catch ex As Exception
			Debug.Print(ex.Message)
		End Try

		Return sResult
	End Function

	''' <summary>Genera la traza</summary>
	Public Sub TraceLog(ByVal FileNameNoPath As String, ByVal sOutput As String)
		Dim fileRSNet As FileStream = Nothing
		Dim logWriter As StreamWriter = Nothing
		Dim counter As Integer
		Dim strLine As String
		Dim sPath As String
		Dim sFileName As String
		Dim sEndLine As String = vbCrLf

		Try
			sPath = GetMyDocumentsPathRSITrace()

			' If the trace path came back "", indexing throws and the outer catch ends the
			' call without writing anything.
			If sPath(sPath.Length - 1) <> "\" Then
				sPath = sPath & "\"
			End If
			' Comprobamos si ya existe la ruta...
			If Not Directory.Exists(sPath) Then
				Try
					Directory.CreateDirectory(sPath)
				Catch ex As Exception
					' Si no se ha podido crear
				End Try
			End If

			counter = 0
			sFileName = sPath & FileNameNoPath

			' Sino existe el archivo...
			If Not File.Exists(sFileName) Then
				' Creamos el archivo...
				Try
					fileRSNet = New FileStream(sFileName, _
						FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
				Catch ex As Exception
					fileRSNet = Nothing
				End Try
			Else
				' Si el archivo ya existe...
				Try
					fileRSNet = New FileStream(sFileName, FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
				Catch ex As Exception
					fileRSNet = Nothing
				End Try
			End If

			' If the file could not be opened, it is deleted and created again, so an existing
			' log that cannot be appended to is lost. If this also fails, nothing is written.
			If fileRSNet Is Nothing Then
				Try
					If File.Exists(sFileName) Then File.Delete(sFileName)
				Catch ex As Exception

				End Try

				If Not File.Exists(sFileName) Then
					Try
						fileRSNet = New FileStream(sFileName, _
							FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
					Catch ex As Exception

					End Try
				Else
					' Si el archivo ya existe...
					Try
						fileRSNet = New FileStream(sFileName, FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
					Catch ex As Exception

					End Try
				End If
			End If

			If fileRSNet Is Nothing Then
				Exit Sub
			End If
			strLine = "*Trace: " & Now.ToShortDateString & " " & Now.ToLongTimeString & " - "

			' This writer uses the StreamWriter default UTF-8 encoding, not MyEncoding.
			logWriter = New StreamWriter(fileRSNet)
			' The two extra CRLFs leave two blank lines after each entry. The date and time
			' follow the current culture.
			logWriter.WriteLine(strLine & sOutput & sEndLine & sEndLine)
			logWriter.Flush()
			fileRSNet.Flush()

		Catch ex As Exception
			' Do Nothing...
		Finally
			If Not logWriter Is Nothing Then
				logWriter.Close()
				logWriter = Nothing
			End If
			If Not fileRSNet Is Nothing Then
				fileRSNet.Close()
				fileRSNet = Nothing
			End If
		End Try

	End Sub

	''' <summary>Borra el archivo</summary>
	Public Sub DeleteTraceLog(ByVal FileNameNoPath As String)

		Try
			Dim sPath As String
			Dim sFileName As String

			sPath = GetMyDocumentsPathRSITrace()
			If sPath(sPath.Length - 1) <> "\" Then
				sPath = sPath & "\"
			End If

			' Comprobamos si ya existe la ruta...
			If Not Directory.Exists(sPath) Then
				Try
					Directory.CreateDirectory(sPath)
				Catch ex As Exception
					' Si no se ha podido crear
				End Try
			End If

			sFileName = sPath & FileNameNoPath

			If Not File.Exists(sFileName) Then Exit Sub

			File.Delete(sFileName)

		Catch ex As Exception
			' Do Nothing
		End Try

	End Sub
#End Region

End Module
