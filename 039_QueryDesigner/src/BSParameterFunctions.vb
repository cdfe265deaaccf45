Imports System.Xml
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' A class designed to allow applications to create and run parameterized SQL
''' </summary>
''' <remarks></remarks>
Public Class BSParameterFunctions
    Private m_Filename As String
    Private m_Parameter As BSParametersCollection
    Private m_FileTimeout As Integer
    Private infile_stream As System.IO.FileStream
    Private m_LastError As String

    ''' <summary>
    ''' The report form whose last-used parameters file is read or written. The constructor takes it
    ''' in the place of the file timeout, so that file is waited for the shortest time, 30 seconds.
    ''' </summary>
    Public Enum UpgradeSource
        Grid
    End Enum

    ''' <summary>
    ''' Standard Constructor
    ''' </summary>
    ''' <param name="filename">String that contains the full path of the parameter file.</param>
    ''' <param name="FileTimeout">Integer specifying the number of seconds to wait in trying access the parameter file.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal filename As String, ByVal FileTimeout As Integer)
        Me.m_Filename = filename
        Me.m_Parameter = Nothing
        Dim dir As String
        Try
            dir = ExtractParamPath(filename)
            If Not (Directory.Exists(dir)) Then
                Directory.CreateDirectory(dir)
            End If
        Catch
        End Try

        If FileTimeout < 30 Then
            Me.m_FileTimeout = 30
        Else
            Me.m_FileTimeout = FileTimeout
        End If
    End Sub

    ''' <summary>
    ''' Default Constructor, the filename is left empty and the timeout is 30 seconds
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        Me.m_Filename = ""
        Me.m_Parameter = Nothing
        Me.m_FileTimeout = 30   'set the default timeout to 30 seconds
    End Sub

    ''' <summary>
    ''' This function will extract the Fully Qualified Path 
    ''' from the filename.
    ''' 
    ''' a good sample FullFileName is: 'C:\SampleApp\bin\CRParameters.xml'
    ''' 
    ''' The function would return all characters up to but not including the
    ''' last back slash in the file.
    ''' </summary>
    ''' <param name="FullFileName">Fully Qualified file that contains path</param>
    ''' <returns>String</returns>
    Private Function ExtractParamPath(ByVal FullFileName As String) As String
        Dim sPath As String
        Dim idx As Integer
        Try
            sPath = FullFileName
            For ctr As Integer = (sPath.Length - 1) To 0 Step -1
                If sPath(ctr) = "\" Then
                    idx = ctr
                    Exit For
                End If
            Next ctr

            sPath = FullFileName.Substring(0, idx)

        Catch ex As System.Exception
            sPath = ""
        Finally
        End Try

        Return sPath
    End Function

    Public Sub Cleanup()
        If Not (infile_stream Is Nothing) Then
            infile_stream.Close()
            infile_stream = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Public Property Parameter gets the Collection of parameters
    ''' </summary>
    ''' <value>A new collection of Parameters</value>
    ''' <returns>A new collection of Parameters</returns>
    ''' <remarks></remarks>
    Public Property Parameters() As BSParametersCollection
        Get
            Return m_Parameter
        End Get
        Set(ByVal value As BSParametersCollection)
            m_Parameter = value
        End Set
    End Property
    ''' <summary>
    ''' Retrieves the full path and filename of the Parameter File
    ''' </summary>
    ''' <value>A string containing the full path and filename for the parameter file.</value>
    ''' <returns>A string containing the full path and filename for the parameter file.</returns>
    ''' <remarks>BSParameters stores parameters in an Xml file.</remarks>
    Public Property Filename() As String
        Get
            Return m_Filename
        End Get
        Set(ByVal value As String)
            m_Filename = value
        End Set
    End Property

    ''' <summary>
    ''' Gets and sets the number of seconds to wait for access to the parameter file.
    ''' </summary>
    ''' <value>An integer specifying the number of seconds</value>
    ''' <returns>Integer Containing the number of seconds to wait for file access</returns>
    ''' <remarks>The standard timeout is 30 seconds.</remarks>
    Public Property FileTimeout() As Integer
        Get
            Return Me.m_FileTimeout
        End Get
        Set(ByVal value As Integer)
            Me.m_FileTimeout = value
        End Set
    End Property

    ''' <summary>
    ''' Gets the last error from an exception when false is returned.
    ''' </summary>
    ''' <value></value>
    ''' <returns>A string containing an exception construct formed during a call.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LastError() As String
        Get
            Return m_LastError
        End Get
    End Property

    ''' <summary>
    ''' Exception handling general purpose code.
    ''' </summary>
    ''' <param name="Ex">The Exception encountered</param>
    ''' <param name="udf">A User defined message to clarify</param>
    ''' <remarks></remarks>
    Private Sub ProcessException(ByVal Ex As Exception, ByVal udf As String)
        Dim buf As String = ""
        Dim CRLF = Chr(13) + Chr(10)

        If Not (Ex Is Nothing) Then
            buf = Ex.Message
            If Not (Ex.InnerException Is Nothing) Then
                buf = buf & CRLF & " [" & Ex.InnerException.Message & "]"
            End If
            If Not (udf Is Nothing) Then
                buf = buf & CRLF & udf
            End If
            If Not (Ex.StackTrace Is Nothing) Then
                buf = buf & CRLF & CRLF & Ex.StackTrace
            End If
        End If
        Me.m_LastError = buf
    End Sub
    ''' <summary>
    ''' Creates a new parameter collection based on the data provided.  
    ''' Previous parameter file contents are over written.
    ''' </summary>
    ''' <param name="crp">A collection of BSParameters to save and over write the parameter file.</param>
    ''' <returns>True when successful, false otherwise</returns>
    ''' <remarks></remarks>
    Public Function CreateParameters(ByVal crp As BSParametersCollection) As Boolean
        Dim success As Boolean = True
        Try
            Me.m_Parameter = crp
            If Me.m_Parameter Is Nothing Then
                Me.m_Parameter = New BSParametersCollection
            End If
            success = WriteParameterFile()
        Catch ex As Exception
            ProcessException(ex, "In CreateParameters")
            success = False
        Finally
            Me.m_Parameter = Nothing
            Cleanup()
        End Try
        Return success
    End Function
    ''' <summary>
    ''' Adds a new parameter name and value pair or updates
    ''' an existing parameter name and value pair. When the parameter name is found 
    ''' within the current collection the value of that existing parameter is updated with pValue passed.  
    ''' If the parameter name does not exist the parameter name and value pair are appended to the end of the list.
    ''' </summary>
    ''' <param name="pName">Parameter Name</param>
    ''' <param name="pValue">Parameter Value</param>
    ''' <returns>True when successful, false otherwise</returns>
    ''' <remarks></remarks>
    Public Function AddParameter(ByVal pName As String, ByVal pValue As String) As Boolean
        Dim success As Boolean = True
        Try
            If System.IO.File.Exists(m_Filename) = True Then
                If LoadParameterList() = False Then
                    m_Parameter = New BSParametersCollection
                End If
            Else
                m_Parameter = New BSParametersCollection
            End If

            If Not (Me.m_Parameter Is Nothing) Then
                Dim foundit As Boolean = False
                Dim found As BSParameter
                For Each param As BSParameter In Me.m_Parameter
                    If param.pName.ToUpper.Trim = pName.ToUpper.Trim Then
                        foundit = True
                        param.pValue = pValue
                    End If
                Next
                If Not (foundit) Then
                    found = New BSParameter
                    found.pName = pName
                    found.pValue = pValue
                    Me.m_Parameter.Add(found)
                End If

                success = WriteParameterFile()
            End If
        Catch ex As Exception
            ProcessException(ex, "In AddParameter")
            success = False
        Finally
            Me.m_Parameter = Nothing
            Cleanup()
        End Try
        Return success
    End Function
    ''' <summary>
    ''' The Replace function iterates through the collection of parameters removing the <CRP></CRP> around
    ''' the parameters and first updating the parameters with any current values that the customer has 
    ''' specified in the corresponding pValue.
    ''' </summary>
    ''' <param name="sText">A string containing parameter embedding tags <CRP>pName</CRP></param>
    ''' <returns>A string used for execution with the parameters filled out with their respective values.</returns>
    ''' <remarks></remarks>
    Public Function Replace(ByVal sText As String) As String
        Dim param As BSParameter
        Try
            If sText = "" Then Return sText

            If m_Parameter Is Nothing Then
                LoadParameterList()
            End If

            If Not (m_Parameter Is Nothing) Then
                Return Me.m_Parameter.ReplaceParameterValues(sText)
            Else
                Return sText
            End If

        Catch ex As System.Exception
            ProcessException(ex, "In BSParameters.Replace")
            Return sText
        Finally
            param = Nothing
            Cleanup()
        End Try
    End Function

    ''' <summary>
    ''' Initializes the list of parameters stored in the parameter file.
    ''' </summary>
    ''' <returns>Boolean Returns true when successfull and false when not successfull.</returns>
    ''' <remarks></remarks>
    Public Function ClearParameters() As Boolean
        Dim success As Boolean = True
        Try
            m_Parameter = New BSParametersCollection
            success = WriteParameterFile()
        Catch ex As Exception
            ProcessException(ex, "In ClearParameters")
            success = False
        Finally
            Me.m_Parameter = Nothing
            Cleanup()
        End Try
        Return success
    End Function

    ''' <summary>
    ''' The parameter file was created to be stored in an XML format 
    ''' </summary>
    ''' <returns>Boolean Returns true when successfull and false when not successfull.</returns>
    ''' <remarks></remarks>
    Public Function LoadParameterList() As Boolean
        Dim success As Boolean = True
        Me.m_Parameter = Nothing

        Cleanup()
        Try

            If System.IO.File.Exists(m_Filename) = False Then
                Me.m_Parameter = New BSParametersCollection
                WriteParameterFile()
            End If


            If GetLockedFileHandle(FileMode.Open, FileAccess.Read) Then
                If Not (infile_stream Is Nothing) Then
                    Dim Xserial As New Xml.Serialization.XmlSerializer(GetType(BSParametersCollection))
                    Dim reader As New XmlTextReader(infile_stream)
                    reader.WhitespaceHandling = WhitespaceHandling.Significant
                    reader.Normalization = True
                    reader.DtdProcessing = DtdProcessing.Prohibit
                    reader.XmlResolver = Nothing
                    m_Parameter = CType(Xserial.Deserialize(reader), BSParametersCollection)
                    success = True
                Else
                    success = False
                End If
            End If
        Catch ex As Exception
            ProcessException(ex, "In LoadParameterList")
            success = False
            Me.m_Parameter = Nothing
        Finally
            If Me.m_Parameter Is Nothing Then
                success = False
            Else
                success = True
            End If
            Cleanup()
        End Try
        Return success
    End Function

    Private Function WriteParameterFile() As Boolean
        Dim success As Boolean = False
        Try
            Cleanup()
            If GetLockedFileHandle(FileMode.Create, FileAccess.Write) Then
                Dim Xserial As New Xml.Serialization.XmlSerializer(GetType(BSParametersCollection))
                Xserial.Serialize(infile_stream, m_Parameter)
                success = True
            Else
                success = False
            End If
        Catch ex As Exception
            ProcessException(ex, "In BSParameters.WriteParameterFile")
            success = False
        Finally
            Cleanup()
        End Try
        Return success
    End Function

    Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean
        Dim RetryGetLockedFile As Boolean = True
        Dim ctr As Integer
        Dim success As Boolean = False
        ctr = 0
        Do While RetryGetLockedFile = True
            Try
                infile_stream = New FileStream(m_Filename, fm, fa, FileShare.None)
                success = True
                RetryGetLockedFile = False
            Catch ex As Exception
                ProcessException(ex, "In BSParameters.GetLockedFileHandle")
                infile_stream = Nothing
                RetryGetLockedFile = True
            Finally
                If Not (success) Then
                    ctr = ctr + 1
                    System.Threading.Thread.Sleep(1000)
                    If ctr > Me.m_FileTimeout Then
                        RetryGetLockedFile = False
                    End If
                Else
                    RetryGetLockedFile = False
                End If
            End Try
        Loop
        If infile_stream Is Nothing Then
            success = False
        End If
        Return success
    End Function
    ''' <summary>
    ''' Gets the parameters list as a datatable.
    ''' </summary>
    ''' <returns>A datatable containing Parameter Names, Values and Prompts</returns>
    ''' <remarks></remarks>
    Public Function GetDataTable(ByVal LastNumEvents As Long) As DataTable
        Try
            If Not (Me.LoadParameterList) Then
                Return New DataTable("Parameter")
            End If
            Dim num As Long = m_Parameter.ParameterCount
            Dim pNum As Long
            If LastNumEvents > 0 Then
                If num < LastNumEvents Then
                    LastNumEvents = 0
                    pNum = 0
                Else
                    pNum = num - LastNumEvents
                End If
            Else
                pNum = 0
            End If
            Dim ctr As Long = 0
            If Not (Me.m_Parameter Is Nothing) Then
                Dim dt As New DataTable("Parameter")
                Dim dr As DataRow
                dt.Columns.Add(New DataColumn("NAME"))
                dt.Columns.Add(New DataColumn("DEFAULTVALUE"))
                dt.Columns.Add(New DataColumn("PROMPT"))
                For Each n As BSParameter In Me.m_Parameter
                    If ctr >= pNum Then
                        dr = dt.NewRow
                        dr("Name") = n.pName
                        dr("DEFAULTVALUE") = n.pValue
                        dr("Prompt") = n.pPrompt
                        dt.Rows.Add(dr)
                    End If
                    ctr = ctr + 1
                Next
                Return dt
            Else
                Return New DataTable("Parameter")
            End If

        Catch ex As Exception
            Return New DataTable("Parameter")
        Finally
            Me.m_Parameter = Nothing
            Cleanup()
        End Try

    End Function
End Class
