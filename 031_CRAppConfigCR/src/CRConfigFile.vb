' Loads and saves the application's settings as an XML file named CRConfig.xml in the
' application's base directory, using XmlSerializer over the public fields of CRConfig.
' CRConfigFile keeps one FileStream in infile_stream. GetLockedFileHandle opens it with
' FileShare.None, so the file stays locked by this instance from a successful open until Cleanup
' closes it. ReadConfigfile and WriteConfigFile each call Cleanup first to drop any earlier
' handle, then take the lock, then deserialize or serialize. Both paths, and the ConfigSettings
' getter, replace a null or blank FavoriteAppDomain with "SharedDomain".
Imports System
Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' Owns the settings object and the file handle. After construction m_ConfigSettings is not
''' Nothing: a missing file gives defaults, and ReadConfigfile falls back to defaults on any
''' failure. Only the ConfigSettings setter can put Nothing back.
''' </summary>
Public Class CRConfigFile
	Private m_ConfigSettings As crconfig
       ''' <summary>
       ''' Shared by GetLockedFileHandle, ReadConfigfile, WriteConfigFile and Cleanup. While open it
       ''' holds an exclusive lock, so any other open of the file fails, including a second one from
       ''' this same instance.
       ''' </summary>
       Private infile_stream As FileStream
       Private m_Filename As String
       ''' <summary>
       ''' Bounds the retries in GetLockedFileHandle. Nothing in this class assigns it, so it stays
       ''' 0 and a failed open is tried only once.
       ''' </summary>
       Private m_Filetimeout As Integer

       Public Sub New()

           ' A backslash is appended only when BaseDirectory does not already end in one, so the
           ' file name is neither glued onto the last folder name nor preceded by a doubled
           ' separator.
           Dim sDirName As String = System.AppDomain.CurrentDomain.BaseDirectory
           If sDirName.Chars(sDirName.Length - 1) <> "\"c Then
               sDirName += "\"
           End If

           m_Filename = sDirName + "CRConfig.xml"

           ' A missing file is not created here; the defaults live only in memory until
           ' WriteConfigFile runs.
           If Not File.Exists(m_Filename) Then
               m_ConfigSettings = New crconfig()
           Else
               ' On success ReadConfigfile leaves the stream open and locked, so the file stays
               ' locked until Cleanup or the next write.
               ReadConfigfile()
           End If


       End Sub

	''' <summary>
	''' Releases the file lock. Errors from Close are swallowed and the field is cleared regardless,
	''' so it can be called repeatedly, including when nothing is open.
	''' </summary>
	Public Sub Cleanup()
		If Not infile_stream Is Nothing Then
			Try
				infile_stream.Close()
			Catch
			Finally
				infile_stream = Nothing
			End Try
		End If
       End Sub

       Public Property ConfigSettings() As crconfig
           Get
               ' FavoriteAppDomain is normalized on every read of the property, and the fix is
               ' written back into the stored object. The null test comes first because Trim on
               ' Nothing would throw. Whitespace-only values such as "  " also become
               ' SharedDomain.
               If Not (m_ConfigSettings Is Nothing) Then
                   If (m_ConfigSettings.FavoriteAppDomain Is Nothing) Then
                       m_ConfigSettings.FavoriteAppDomain = "SharedDomain"
                   End If
                   If (m_ConfigSettings.FavoriteAppDomain.Trim() = "") Then
                       m_ConfigSettings.FavoriteAppDomain = "SharedDomain"
                   End If
               End If

               Return m_ConfigSettings

           End Get
           Set(ByVal value As crconfig)
               ' No normalization happens here; the getter and WriteConfigFile repair
               ' FavoriteAppDomain later. A Nothing value is stored as is.
               m_ConfigSettings = value
           End Set
       End Property




       Public Function ReadConfigfile() As Boolean

           Dim bok As Boolean = True
           ' Cleared first so that every failure path below ends with m_ConfigSettings as Nothing.
           ' The Finally block turns that into fresh defaults and a False result.
           m_ConfigSettings = Nothing

           Cleanup()
           Try
               ' If the lock cannot be taken, nothing is deserialized and the Finally block
               ' supplies the defaults.
               If GetLockedFileHandle(FileMode.Open, FileAccess.Read) Then
                   If Not infile_stream Is Nothing Then
                       Dim xmlfile_serializer As XmlSerializer = New XmlSerializer(GetType(crconfig))
                       Dim reader_settings As New System.Xml.XmlReaderSettings()
                       ' DTDs are rejected and no resolver is set, so the reader does not fetch
                       ' external entities named in the file.
                       reader_settings.DtdProcessing = System.Xml.DtdProcessing.Prohibit
                       reader_settings.XmlResolver = Nothing
                       ' A malformed or mismatched document throws into the Catch, which clears
                       ' the settings and closes the stream. On success the stream is deliberately
                       ' left open here.
                       m_ConfigSettings = CType(xmlfile_serializer.Deserialize(System.Xml.XmlReader.Create(infile_stream, reader_settings)), crconfig)
                       If Not (m_ConfigSettings Is Nothing) Then
                           If (m_ConfigSettings.FavoriteAppDomain Is Nothing) Then
                               m_ConfigSettings.FavoriteAppDomain = "SharedDomain"
                           End If
                           If (m_ConfigSettings.FavoriteAppDomain.Trim() = "") Then
                               m_ConfigSettings.FavoriteAppDomain = "SharedDomain"
                           End If
                       End If
                       bok = True
                   Else
                       bok = False
                   End If

               End If
           Catch  ex As Exception
               bok = False
               m_ConfigSettings = Nothing
               Cleanup()
           Finally
               ' Decides the return value, overriding whatever the Try and Catch set: True when a
               ' settings object exists at this point, False otherwise. The stream is closed only
               ' on the failure branch.
               If (m_ConfigSettings Is Nothing) Then
                   m_ConfigSettings = New crconfig()
                   bok = False
                   Cleanup()
               Else
                   bok = True
               End If
           End Try

           Return (bok)


       End Function

       Public Function WriteConfigFile() As Boolean
           Dim bok As Boolean = False

           Try
               ' Drops any handle left by an earlier read. Without this, the exclusive lock this
               ' instance already holds would make its own open fail.
               Cleanup()
               If (GetLockedFileHandle(FileMode.Create, FileAccess.Write)) Then

                   ' FavoriteAppDomain is repaired before serializing, so a blank value is not
                   ' written to the file.
                   If Not (m_ConfigSettings Is Nothing) Then
                       If (m_ConfigSettings.FavoriteAppDomain Is Nothing) Then
                           m_ConfigSettings.FavoriteAppDomain = "SharedDomain"
                       End If
                       If (m_ConfigSettings.FavoriteAppDomain.Trim() = "") Then
                           m_ConfigSettings.FavoriteAppDomain = "SharedDomain"
                       End If
                   End If


                   Dim xmlfile_serializer = New System.Xml.Serialization.XmlSerializer(GetType(crconfig))
                   ' Serializes straight onto the locked stream, which GetLockedFileHandle has
                   ' already truncated. Any exception leaves bok False, and the Finally block
                   ' closes the stream.
                   xmlfile_serializer.Serialize(infile_stream, m_ConfigSettings)
                   infile_stream.Close()
                   bok = True
               Else
                   bok = False
               End If
           Catch  ex As Exception
               bok = False
           Finally
               Cleanup()
           End Try

           Return (bok)

       End Function

	''' <summary>
	''' Opens m_Filename with an exclusive lock and retries after each failure, waiting one second
	''' each time, until icount exceeds m_Filetimeout. With m_Filetimeout at 0, a failing open
	''' sleeps one second, sets icount to 1, and stops because 1 &gt; 0. Returns True with
	''' infile_stream open, or False with it Nothing.
	''' </summary>
	Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean

           Dim inhandle As Boolean = True
           Dim bok As Boolean = False
           Dim icount As Integer = 0

           While inhandle
               Try
                   ' On success the stream stays open and locked in infile_stream until Cleanup
                   ' runs.
                   ' Create is opened as OpenOrCreate and emptied once the lock is held: Mono empties a file that
                   ' another handle has locked before it refuses the open
                   infile_stream = New FileStream(m_Filename, If(fm = FileMode.Create, FileMode.OpenOrCreate, fm), fa, FileShare.None)
                   If fm = FileMode.Create Then infile_stream.SetLength(0)
                   bok = True
                   inhandle = False
               Catch ex As Exception
                   infile_stream = Nothing
                   inhandle = True
               Finally
                   ' Every failure counts as one retry, whatever its cause; a success ends the
                   ' loop without sleeping.
                   If Not bok Then
                       icount += 1
                       System.Threading.Thread.Sleep(1000)

                       If (icount > m_Filetimeout) Then
                           inhandle = False
                       End If
                   Else
                       inhandle = False
                   End If
               End Try
           End While

           If (infile_stream Is Nothing) Then
               bok = False
           End If

           Return (bok)

       End Function


       End Class

   ''' <summary>
   ''' Settings model. XmlSerializer reads and writes its public fields by name and uses the
   ''' parameterless constructor, so the field initializers become the defaults for elements missing
   ''' from the file. CRConfigFile does not use the ISerializable members; they serve
   ''' formatter-based serialization.
   ''' </summary>
   <Serializable()> _
   Public Class CRConfig
       Implements System.Runtime.Serialization.ISerializable

       Public LastUser As String = ""
       Public LastServer As String = ""

       ''' <summary>
       ''' CStr(7570) yields the string "7570", the same as LastPromoPort's default.
       ''' </summary>
       Public DefaultPort As String = CStr(7570)
	Public ServerTimeout As Integer = 600

       Public Key1 As String = ""
       Public Key2 As String = ""
       Public Key3 As String = ""
       Public Key4 As String = ""
       Public Key5 As String = ""
       Public ShowStartup As Boolean = True
       Public JobEncoding As String = ""
       Public LastPromoServer As String = ""
       Public LastPromoUser As String = ""
       Public LastPromoPort As String = "7570"
       Public FavoriteAppDomain As String = "SharedDomain"
       Public ObjectDblClickOpensColumnLayout As Boolean = True

       Public Sub New()

       End Sub

       ''' <summary>
       ''' Reads each entry in its own Try, so a missing or wrong-typed entry, for which GetValue
       ''' throws, affects only that field. Most fallbacks repeat the field initializers, but
       ''' LastUser, LastServer and DefaultPort fall back to Nothing instead of "" or "7570".
       ''' </summary>
       Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
           Try
               LastUser = CType(info.GetValue("LastUser", GetType(String)), String)
           Catch ex As Exception
               LastUser = Nothing
           End Try

           Try
               LastServer = CType(info.GetValue("LastServer", GetType(String)), String)
           Catch ex As Exception
               LastServer = Nothing
           End Try

           Try
               DefaultPort = CType(info.GetValue("DefaultPort", GetType(String)), String)
           Catch ex As Exception
               DefaultPort = Nothing
           End Try

           Try
               ServerTimeout = CType(info.GetValue("ServerTimeout", GetType(Integer)), Integer)
           Catch ex As Exception
               ServerTimeout = 600
           End Try
           Try
               Key1 = CType(info.GetValue("Key1", GetType(String)), String)
           Catch ex As Exception
               Key1 = ""
           End Try
           Try
               Key2 = CType(info.GetValue("Key2", GetType(String)), String)
           Catch ex As Exception
               Key2 = ""
           End Try
           Try
               Key3 = CType(info.GetValue("Key3", GetType(String)), String)
           Catch ex As Exception
               Key3 = ""
           End Try
           Try
               Key4 = CType(info.GetValue("Key4", GetType(String)), String)
           Catch ex As Exception
               Key4 = ""
           End Try


           Try
               Key5 = CType(info.GetValue("Key5", GetType(String)), String)
           Catch ex As Exception
               Key5 = ""
           End Try

           Try
               ShowStartup = CType(info.GetValue("ShowStartup", GetType(Boolean)), Boolean)
           Catch ex As Exception
               ShowStartup = True
           End Try
           Try
               JobEncoding = CType(info.GetValue("JobEncoding", GetType(String)), String)
           Catch ex As Exception
               JobEncoding = ""
           End Try

           Try
               LastPromoServer = CType(info.GetValue("LastPromoServer", GetType(String)), String)
           Catch ex As Exception
               LastPromoServer = ""
           End Try

           Try
               LastPromoPort = CType(info.GetValue("LastPromoPort", GetType(String)), String)
           Catch ex As Exception
               LastPromoPort = "7570"
           End Try

           Try
               LastPromoUser = CType(info.GetValue("LastPromoUser", GetType(String)), String)
           Catch ex As Exception
               LastPromoUser = ""
           End Try
           Try
               FavoriteAppDomain = CType(info.GetValue("FavoriteAppDomain", GetType(String)), String)
           Catch ex As Exception
               FavoriteAppDomain = "SharedDomain"
           End Try
           Try
               ObjectDblClickOpensColumnLayout = CType(info.GetValue("ObjectDblClickOpensColumnLayout", GetType(Boolean)), Boolean)
           Catch ex As Exception
               ObjectDblClickOpensColumnLayout = True
           End Try

       End Sub

       ''' <summary>
       ''' The names written here must match the names read in the constructor above. A renamed key
       ''' would silently fall back to its default on the next formatter load.
       ''' </summary>
       Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
           info.AddValue("LastUser", LastUser)
           info.AddValue("LastServer", LastServer)
           info.AddValue("DefaultPort", DefaultPort)
		info.AddValue("ServerTimeout", ServerTimeout)

           info.AddValue("Key1", Key1)
           info.AddValue("Key2", Key2)
           info.AddValue("Key3", Key3)
           info.AddValue("Key4", Key4)
           info.AddValue("Key5", Key5)
           info.AddValue("ShowStartup", ShowStartup)
           info.AddValue("JobEncoding", JobEncoding)
           info.AddValue("LastPromoServer", LastPromoServer)
           info.AddValue("LastPromoPort", LastPromoPort)
           info.AddValue("LastPromoUser", LastPromoUser)
           info.AddValue("FavoriteAppDomain", FavoriteAppDomain)
           info.AddValue("ObjectDblClickOpensColumnLayout", ObjectDblClickOpensColumnLayout)
       End Sub

       ''' <summary>
       ''' Returns "" if any of the five parts is Nothing. Otherwise it joins the trimmed parts with
       ''' hyphens: for example, " AB", "CD", "EF ", "GH" and "IJ" give "AB-CD-EF-GH-IJ". Empty
       ''' parts are kept in the result.
       ''' </summary>
       Public Function BuildKey() As String
           Dim sz As String

           If Key1 Is Nothing Then
               Return ""
           End If
           If Key2 Is Nothing Then
               Return ""
           End If
           If Key3 Is Nothing Then
               Return ""
           End If
           If Key4 Is Nothing Then
               Return ""
           End If
           If Key5 Is Nothing Then
               Return ""
           End If

           sz = Key1.Trim() + "-" + Key2.Trim() + "-" + Key3.Trim() + "-" + Key4.Trim() + "-" + Key5.Trim()

           Return (sz)
       End Function

   End Class
