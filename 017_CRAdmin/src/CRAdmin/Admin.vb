' Manages the server's list of application domains, kept in AppDomains.xml next to the executing
' assembly, and the folders, job status and scheduler files and administrator roles each domain
' needs. The constructor works out the server directory and version, and writes the file with a
' single SharedDomain when it is missing. Each change (create, delete, edit path) sets an
' in-memory lock flag, reloads the whole list into m_CurrentAppDomains, changes it and serializes
' the full array back. Failures are recorded in the error fields, and the flag is cleared before
' each Return once it has been set. CRApplicationDomain is the serialized record for one domain.
Option Explicit On 
Option Strict On
Imports System.Xml.Serialization
Imports System.IO

Namespace CRAdmin
 Public Class Server_ApplicationDomainFunctions
  Private m_WorkingAppDomain As CRApplicationDomain
  ''' <summary>
  ''' Cached list of domains. It is replaced wholesale by each read and set to Nothing before each
  ''' locked re-read, so it holds the file as of the last read or change.
  ''' </summary>
  Private m_CurrentAppDomains() As CRApplicationDomain
  ''' <summary>
  ''' Folder of the executing assembly, always ending in a backslash so that file and folder names
  ''' can be appended directly.
  ''' </summary>
  Private m_ServerDirectory As String
  Private m_ServerAppDomainFile As String
  ''' <summary>
  ''' Version of the executing assembly, filled by GetVersion in the constructor and stamped into
  ''' each new domain record.
  ''' </summary>
  Private m_CurrentVersion As System.Version

  ''' <summary>
  ''' Set True only by ReadAppDomainFile and GetAppDomain after a full read.
  ''' </summary>
  Private m_ReadSuccessful As Boolean = False
  Private m_WriteSuccessful As Boolean = False
  ''' <summary>
  ''' Category, code and message of the last failure. A read resets the category to NoError but
  ''' leaves the code and message of earlier failures in place.
  ''' </summary>
  Private m_ErrorState As ErrorState
  Private m_CurrentErrorCode As ErrorCodes
  Private m_CurrentErrorMsg As String

  ''' <summary>
  ''' Per-instance Boolean, not a lock on the file. Public mutating methods refuse to run while it
  ''' is set, so it only stops overlapping calls made through this same object.
  ''' </summary>
  Private m_IsLocked As Boolean

  ''' <summary>
  ''' Returns the cached array itself, not a copy. It is Nothing until a read or change loads it,
  ''' and again after a delete, which clears the cache.
  ''' </summary>
  Public ReadOnly Property AppDomains() As CRApplicationDomain()
   Get
    Return Me.m_CurrentAppDomains
   End Get
  End Property
  ''' <summary>
  ''' Text form of the assembly version read in the constructor.
  ''' </summary>
  Public ReadOnly Property Version() As String
   Get
    Return Me.m_CurrentVersion.ToString()
   End Get
  End Property
  Private Property IsLocked() As Boolean
   Get
    Return m_IsLocked
   End Get
   Set(ByVal Value As Boolean)
    m_IsLocked = Value
   End Set
  End Property
#Region "Enumerations"
  ''' <summary>
  ''' Broad category stored with each failure; ErrorCodes gives the specific cause.
  ''' </summary>
  Public Enum ErrorState
   NoError
   ReadError
   WriteError
   OtherError
   SystemException
  End Enum
  Public Enum ErrorCodes
   IsLocked
   ProjectExists
   ProjectNotExists
   ErrorCreatingDomainFile
   FileIsReadOnly
   FileIsOffline
  End Enum
#End Region

  Public Sub New()
   '
   ' If AppDomains.xml cannot be found then first create the file
   ' with the default shared Application Domain
   '
   Dim theExecutingLocation As String = System.Reflection.Assembly.GetExecutingAssembly().Location()

   Me.m_ServerDirectory = System.IO.Directory.GetParent(theExecutingLocation).FullName
   ' GetParent on the assembly path gives its folder, and a backslash is added only when missing,
   ' e.g. "C:\Srv" becomes "C:\Srv\".
   If Me.m_ServerDirectory.Substring(Me.m_ServerDirectory.Length - 1, 1) <> "\" Then
    Me.m_ServerDirectory += "\"
   End If
   Me.m_ServerAppDomainFile = Me.m_ServerDirectory + "AppDomains.xml"
   ' Must run before CreateNewDomainsFile, which stamps this version into the default domain.
   Me.GetVersion()

   If Me.DoesFileExist(Me.m_ServerAppDomainFile) = False Then
    Me.IsLocked = True
    ' A failure here is stored in the error fields rather than thrown, so the object is still
    ' constructed.
    Try
     Me.CreateNewDomainsFile()
    Catch ex As System.Exception
     Me.m_ErrorState = ErrorState.OtherError
     Me.m_CurrentErrorCode = ErrorCodes.ErrorCreatingDomainFile
     Me.m_CurrentErrorMsg = ex.Message
    Finally
     Me.IsLocked = False
    End Try
   End If
  End Sub
  ''' <summary>
  ''' Writes a one-element array holding SharedDomain, rooted in the server directory and credited
  ''' to Administrator. CreateNew mode throws if the file already exists, and any exception skips
  ''' ConfigureAppDomain and reaches the constructor.
  ''' </summary>
  Private Sub CreateNewDomainsFile()
   Dim appStream As FileStream = Nothing
   Dim newDom(0) As CRApplicationDomain
   newDom(0) = New CRApplicationDomain(Me.m_ServerDirectory, "SharedDomain", Me.m_CurrentVersion.ToString(), Now.ToString(), "Administrator")

   Try
    Dim appXmlSerializer As New System.Xml.Serialization.XmlSerializer(GetType(CRApplicationDomain()))
    appStream = New FileStream(Me.m_ServerAppDomainFile, FileMode.CreateNew)
    appXmlSerializer.Serialize(appStream, newDom)
   Finally
    If Not appStream Is Nothing Then
     appStream.Close()
     appStream = Nothing
    End If
   End Try

   ' Runs after the stream is closed, and only when the write succeeded.
   Me.ConfigureAppDomain(newDom(0))    ' one default administrative user
  End Sub

  ''' <summary>
  ''' Prepares a domain on disk and in the user store: its folders, its job status and scheduler
  ''' files, and then the administrator's roles for it. Folders, files and the administrator user
  ''' are created only when missing, while the admin bit and the three role memberships are applied
  ''' again on every call.
  ''' </summary>
  Public Sub ConfigureAppDomain(ByVal TheAppDomain As CRApplicationDomain)
   Me.CreateAppDomainDirectories(TheAppDomain)
   Me.CreateNewCRJobStatusFile(TheAppDomain)
   Me.CreateNewCRSchedulerFile(TheAppDomain)

   ' The conf folder sits under the server directory, not the domain's path, so all domains share
   ' one users and roles store and memberships are keyed by domain name.
   Dim sConfFolder As String = Me.m_ServerDirectory + "conf\"
   If Not System.IO.Directory.Exists(sConfFolder) Then
    System.IO.Directory.CreateDirectory(sConfFolder)
   End If

   '
   ' first create the Application Domains CRUserRoles file if it does not exist
   '
   Dim crUserRoleFunctions As New CRUsersRoles.CRAdmin.CRUserRoleFunctions((sConfFolder + "Users.dat"), (sConfFolder + "Roles.dat"), (sConfFolder + "UserRoles.dat"))
   ' The default administrator is added only once; later domains only add role memberships for it
   ' and set its admin flag again.
   If crUserRoleFunctions.DoesUserExist("administrator") = False Then
    crUserRoleFunctions.AddUser("administrator", "manager", True)
   End If
   crUserRoleFunctions.SetAdminBit("administrator", True)
   crUserRoleFunctions.AddUserToRole("administrator", "Administer", TheAppDomain.m_ApplicationDomainName)
   crUserRoleFunctions.AddUserToRole("administrator", "Design", TheAppDomain.m_ApplicationDomainName)
   crUserRoleFunctions.AddUserToRole("administrator", "JobControl", TheAppDomain.m_ApplicationDomainName)
   crUserRoleFunctions = Nothing
  End Sub
  ''' <summary>
  ''' Public entry for adding a domain. It refuses while locked, builds the record stamped with the
  ''' current time and assembly version, and hands it to the private overload, which does the
  ''' duplicate check and the write.
  ''' </summary>
  Public Overloads Function CreateNew(ByVal AppDomain As String, ByVal UserWhoCreated As String, ByVal sFilePath As String) As Boolean
   If Me.IsLocked = True Then
    Me.m_CurrentErrorCode = ErrorCodes.IsLocked
    Me.m_CurrentErrorMsg = "Project File is currently locked, please wait a moment and try your request again"
    Me.m_ErrorState = ErrorState.WriteError
    Return False
   End If

   Dim newAppDomain As New CRApplicationDomain
   ' The path is stored ending in a separator, because its readers join it to the domain name
   ' without one, e.g. "D:\Data" is stored as "D:\Data\".
   If sFilePath <> "" AndAlso Not sFilePath.EndsWith("\") AndAlso Not sFilePath.EndsWith("/") Then
    sFilePath += "\"
   End If

   newAppDomain.m_ApplicationDomainName = AppDomain
   newAppDomain.m_CreatedOn = Now.ToString()
   newAppDomain.m_FilePath = sFilePath
   newAppDomain.m_Version = Me.m_CurrentVersion.ToString()
   newAppDomain.m_UserWhoCreated = UserWhoCreated
   Return Me.CreateNew(newAppDomain)
  End Function
  ''' <summary>
  ''' Adds the record under the lock, in order: the list is reloaded from disk so the duplicate
  ''' check sees the current file, the record is appended and its folders and files are set up, and
  ''' only then is the whole array written back to AppDomains.xml. The name match is exact,
  ''' case-sensitive string equality.
  ''' </summary>
  Private Overloads Function CreateNew(ByVal AppDomain As CRApplicationDomain) As Boolean
   Dim newDomain As CRApplicationDomain
   Me.m_WorkingAppDomain = AppDomain
   Dim appStream As FileStream = Nothing

   Me.IsLocked = True
   Me.m_CurrentAppDomains = Nothing
   Me.ReadLockedAppDomainFile()

   ' check if the domain already exists

   For Each newDomain In Me.m_CurrentAppDomains
    If newDomain.m_ApplicationDomainName = AppDomain.m_ApplicationDomainName Then
     Me.m_CurrentErrorCode = ErrorCodes.ProjectExists
     Me.m_CurrentErrorMsg = "Application Domain Already Exists"
     Me.m_ErrorState = ErrorState.WriteError
     Me.IsLocked = False
     Return False
    End If
   Next

   ' Grows the array by one. With 2 domains the upper bound is 1, so i = 2 and the new record goes
   ' in the third slot.
   Dim i As Integer = Me.m_CurrentAppDomains.GetUpperBound(0) + 1
   ReDim Preserve Me.m_CurrentAppDomains(i)
   Me.m_CurrentAppDomains(i) = AppDomain
   Me.ConfigureAppDomain(AppDomain)

   Try
    Dim appXmlSerializer As New System.Xml.Serialization.XmlSerializer(GetType(CRApplicationDomain()))
    appStream = New FileStream(Me.m_ServerAppDomainFile, FileMode.Open)
    appXmlSerializer.Serialize(appStream, Me.m_CurrentAppDomains)
   Catch ex As System.Exception
    Me.m_ErrorState = ErrorState.WriteError
    Me.m_CurrentErrorCode = ErrorCodes.ErrorCreatingDomainFile
    Me.m_CurrentErrorMsg = ex.Message
    Me.IsLocked = False
    Return False
   Finally
    If Not appStream Is Nothing Then
     appStream.Close()
     appStream = Nothing
    End If
   End Try
   Me.IsLocked = False
   Return True
  End Function
  ''' <summary>
  ''' Creates the domain's CRJobStatus.xml only when it is absent, reading ServerTimeout from the
  ''' app config on each call and passing it to the new file. The backslash is added to a local copy
  ''' only, so the record's m_FilePath is left unchanged.
  ''' </summary>
  Private Sub CreateNewCRJobStatusFile(ByVal ad As CRApplicationDomain)
   ' Here we need to read the config file to get the ServerTimeout value
   Dim crConfig As New CRAppConfig.CR.CRConfigFile
   Dim lServerTimeout As Integer

   lServerTimeout = crConfig.ConfigSettings.ServerTimeout
   crConfig.Cleanup()
   crConfig = Nothing

   Dim Filepath As String = ad.m_FilePath
   If Filepath(Filepath.Length - 1) <> "\" Then
    Filepath += "\"
   End If
   If System.IO.File.Exists(Filepath + ad.m_ApplicationDomainName + "\CRJobStatus.xml") Then
   Else
    Dim crjs As New CRJobStatusFunctions((Filepath + ad.m_ApplicationDomainName + "\CRJobStatus.xml"), lServerTimeout)
    crjs.CreateNew()
    crjs.Cleanup()
    crjs = Nothing
   End If
  End Sub
  ''' <summary>
  ''' Same steps as CreateNewCRJobStatusFile, for CRScheduler.xml.
  ''' </summary>
  Private Sub CreateNewCRSchedulerFile(ByVal ad As CRApplicationDomain)
   ' Here we need to read the config file to get the ServerTimeout value
   Dim crConfig As New CRAppConfig.CR.CRConfigFile
   Dim lServerTimeout As Integer

   lServerTimeout = crConfig.ConfigSettings.ServerTimeout
   crConfig.Cleanup()
   crConfig = Nothing

   Dim Filepath As String = ad.m_FilePath
   If Filepath(Filepath.Length - 1) <> "\" Then
    Filepath += "\"
   End If
   If System.IO.File.Exists(Filepath + ad.m_ApplicationDomainName + "\CRScheduler.xml") Then
   Else
    Dim crjs As New CRScheduler.CRServerObjects.CRSchedulerFunctions((Filepath + ad.m_ApplicationDomainName + "\CRScheduler.xml"), lServerTimeout)
    crjs.CreateNew()
    crjs.Cleanup()
    crjs = Nothing
   End If
  End Sub
  ''' <summary>
  ''' Replaces the cached list. There is no Catch here, so read and deserialize errors reach the
  ''' caller, and the success flags are set only after a full read.
  ''' </summary>
  Public Sub ReadAppDomainFile()
   Dim appFileStream As FileStream
   Dim appXmlSerializer As New System.Xml.Serialization.XmlSerializer(GetType(CRApplicationDomain()))

   appFileStream = New FileStream(Me.m_ServerAppDomainFile, FileMode.Open)
   Try
    Me.m_CurrentAppDomains = Nothing
    Me.m_CurrentAppDomains = DirectCast(appXmlSerializer.Deserialize(appFileStream), CRApplicationDomain())
   Finally
    appFileStream.Close()
   End Try
   Me.m_ReadSuccessful = True
   Me.m_ErrorState = ErrorState.NoError
  End Sub
  ''' <summary>
  ''' Deserializes the file afresh without touching the cached list or the lock flag. If several
  ''' records share the name the last one wins, and Nothing is returned when none match. Open and
  ''' parse errors reach the caller.
  ''' </summary>
  Public Function GetAppDomain(ByVal AppDomain As String) As CRApplicationDomain
   Dim newAppDomain As CRApplicationDomain
   Dim appDomains() As CRApplicationDomain
   Dim appFileStream As FileStream
   Dim appXmlSerializer As New System.Xml.Serialization.XmlSerializer(GetType(CRApplicationDomain()))
   Dim newCRAppDomain As CRApplicationDomain

   appFileStream = New FileStream(Me.m_ServerAppDomainFile, FileMode.Open)
   newCRAppDomain = Nothing
   Try
    appDomains = DirectCast(appXmlSerializer.Deserialize(appFileStream), CRApplicationDomain())
   Finally
    appFileStream.Close()
   End Try

   For Each newAppDomain In appDomains
    If newAppDomain.m_ApplicationDomainName = AppDomain Then
     newCRAppDomain = newAppDomain
    End If
   Next
   Me.m_ReadSuccessful = True
   Me.m_ErrorState = ErrorState.NoError

   Return newCRAppDomain
  End Function
  ''' <summary>
  ''' Removes a domain. It reloads the list under the lock, checks that the name exists and copies
  ''' the other records into a shorter array. It then deletes AppDomains.xml and writes that array
  ''' in its place, and WriteAppDomainFile clears the lock.
  ''' </summary>
  Public Function DeleteApplicationDomain(ByVal AppDomain As String) As Boolean
   If Me.IsLocked = True Then
    Me.m_CurrentErrorCode = ErrorCodes.IsLocked
    Me.m_CurrentErrorMsg = "Project File is currently locked, please wait a moment and try your request again"
    Me.m_ErrorState = ErrorState.WriteError
    Return False
   End If

   Dim domain As CRApplicationDomain
   Dim domFound As Boolean = False

   Me.IsLocked = True         ' lock the file
   Me.m_CurrentAppDomains = Nothing
   Me.ReadLockedAppDomainFile()
   For Each domain In Me.m_CurrentAppDomains
    If domain.m_ApplicationDomainName = AppDomain Then
     domFound = True
    End If
   Next
   ' Spin thru the list of domains and find the specifed domain
   ' once we've found it copy all except the one specified to a new list
   '
   If domFound = False Then
    Me.m_CurrentErrorCode = ErrorCodes.ProjectNotExists
    Me.m_CurrentErrorMsg = "Application Domain does not exist"
    Me.m_ErrorState = ErrorState.ReadError
    Me.IsLocked = False
    Return False
   End If

   ' Sized one less than the current count. With 3 domains the upper bound is 2, so newDoms(1)
   ' holds the 2 remaining records; with one domain, newDoms(-1) gives an empty array.
   Dim newDoms(Me.m_CurrentAppDomains.GetUpperBound(0) - 1) As CRApplicationDomain
   Dim i As Integer = 0
   For Each domain In Me.m_CurrentAppDomains
    If domain.m_ApplicationDomainName <> AppDomain Then
     newDoms(i) = domain
     i += 1
    End If
   Next
   Me.m_CurrentAppDomains = Nothing
   Dim Attrib As FileAttributes
   Attrib = File.GetAttributes(Me.m_ServerAppDomainFile)
   If (Attrib = IO.FileAttributes.Offline) Or ((Attrib = IO.FileAttributes.ReadOnly)) Then
    If (Attrib = IO.FileAttributes.Offline) Then
     Me.m_ErrorState = ErrorState.OtherError
     Me.m_CurrentErrorCode = ErrorCodes.FileIsOffline
     Me.m_CurrentErrorMsg = "The Application Domain File is currently unavailable and may be locked by another user"
    End If
    If (Attrib = IO.FileAttributes.ReadOnly) Then
     Me.m_ErrorState = ErrorState.OtherError
     Me.m_CurrentErrorCode = ErrorCodes.FileIsReadOnly
     Me.m_CurrentErrorMsg = "The Application Domain File is currently set to read-only"
    End If
    Me.IsLocked = False
    Return False
   Else
    Try
     ' The old file is removed first, so WriteAppDomainFile creates it from scratch.
     System.IO.File.Delete(Me.m_ServerAppDomainFile)
    Catch ex As System.Exception
     Me.m_ErrorState = ErrorState.SystemException
     Me.m_CurrentErrorCode = ErrorCodes.ErrorCreatingDomainFile
     Me.m_CurrentErrorMsg = ex.Message
     Me.IsLocked = False
     Return False
    End Try

    Return Me.WriteAppDomainFile(newDoms)
   End If
  End Function
  ''' <summary>
  ''' Sets the path on every cached record with the given name and writes the whole list back, with
  ''' the same attribute check, delete and rewrite as DeleteApplicationDomain. The new path is
  ''' stored as given, without the trailing separator CreateNew adds, and no folders or files are
  ''' created at the new location.
  ''' </summary>
  Public Function EditApplicationDomainPath(ByVal AppDomain As String, ByVal NewPath As String) As Boolean
   If Me.IsLocked = True Then
    Me.m_CurrentErrorCode = ErrorCodes.IsLocked
    Me.m_CurrentErrorMsg = "Project File is currently locked, please wait a moment and try your request again"
    Me.m_ErrorState = ErrorState.WriteError
    Return False
   End If
   Dim domain As CRApplicationDomain
   Dim domFound As Boolean

   Me.IsLocked = True         ' lock the file
   Me.m_CurrentAppDomains = Nothing
   Me.ReadLockedAppDomainFile()
   For Each domain In Me.m_CurrentAppDomains
    If domain.m_ApplicationDomainName = AppDomain Then
     ' Records are reference objects, so changing domain here changes the entry in
     ' m_CurrentAppDomains that is written at the end.
     domain.m_FilePath = NewPath
     domFound = True
    End If
   Next

   If domFound = False Then
    Me.m_CurrentErrorCode = ErrorCodes.ProjectNotExists
    Me.m_CurrentErrorMsg = "Application Domain does not exist"
    Me.m_ErrorState = ErrorState.ReadError
    Me.IsLocked = False
    Return False
   End If

   Dim Attrib As FileAttributes
   Attrib = File.GetAttributes(Me.m_ServerAppDomainFile)
   If (Attrib = IO.FileAttributes.Offline) Or ((Attrib = IO.FileAttributes.ReadOnly)) Then
    If (Attrib = IO.FileAttributes.Offline) Then
     Me.m_ErrorState = ErrorState.OtherError
     Me.m_CurrentErrorCode = ErrorCodes.FileIsOffline
     Me.m_CurrentErrorMsg = "The Application Domain File is currently unavailable and may be locked by another user"
    End If
    If (Attrib = IO.FileAttributes.ReadOnly) Then
     Me.m_ErrorState = ErrorState.OtherError
     Me.m_CurrentErrorCode = ErrorCodes.FileIsReadOnly
     Me.m_CurrentErrorMsg = "The Application Domain File is currently set to read-only"
    End If
    Me.IsLocked = False
    Return False
   Else
    Try
     System.IO.File.Delete(Me.m_ServerAppDomainFile)
    Catch ex As System.Exception
     Me.m_ErrorState = ErrorState.SystemException
     Me.m_CurrentErrorCode = ErrorCodes.ErrorCreatingDomainFile
     Me.m_CurrentErrorMsg = ex.Message
     Me.IsLocked = False
     Return False
    End Try

    Return Me.WriteAppDomainFile(Me.m_CurrentAppDomains)
   End If
  End Function
  ''' <summary>
  ''' Re-reads the domain file while the lock is held; a read error releases the lock before it
  ''' reaches the caller.
  ''' </summary>
  Private Sub ReadLockedAppDomainFile()
   Try
    Me.ReadAppDomainFile()
   Catch
    Me.IsLocked = False
    Throw
   End Try
  End Sub
  ''' <summary>
  ''' Rewrites the domain file with the given list and releases the lock whether or not the write
  ''' succeeds.
  ''' </summary>
  Private Function WriteAppDomainFile(ByVal doms As CRApplicationDomain()) As Boolean
   ' Create mode makes a new file or truncates an existing one. On failure it returns False after
   ' Finally has closed the stream and cleared the flag.
   Dim appXmlSerializer As New System.Xml.Serialization.XmlSerializer(GetType(CRApplicationDomain()))
   Dim appStream As FileStream = Nothing
   Try
    appStream = New FileStream(Me.m_ServerAppDomainFile, FileMode.Create)
    appXmlSerializer.Serialize(appStream, doms)
   Catch ex As System.Exception
    Me.m_ErrorState = ErrorState.SystemException
    Me.m_CurrentErrorCode = ErrorCodes.ErrorCreatingDomainFile
    Me.m_CurrentErrorMsg = ex.Message
    Return False
   Finally
    If Not appStream Is Nothing Then
     appStream.Close()
    End If
    Me.IsLocked = False
   End Try
   Return True
  End Function
  Private Sub GetVersion()
   Dim theExecutingAseembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
   Me.m_CurrentVersion = theExecutingAseembly.GetName().Version
  End Sub
  Public Function DoesFileExist(ByVal sFilename As String) As Boolean
   If System.IO.File.Exists(sFilename) = False Then
    Return False
   End If
   Return True
  End Function
  ''' <summary>
  ''' Joins m_FilePath and the domain name with no separator, relying on the path already ending in
  ''' one. It then makes sure the domain root exists, along with its XML, ODBC, OLEDB, Text, Hash,
  ''' Custom and Jobs subfolders.
  ''' </summary>
  Private Sub CreateAppDomainDirectories(ByVal crDom As CRApplicationDomain)
   Dim sAppDomainPath As String

   sAppDomainPath = crDom.m_FilePath + crDom.m_ApplicationDomainName
   If Not System.IO.Directory.Exists(sAppDomainPath) Then
    System.IO.Directory.CreateDirectory(sAppDomainPath)
   End If
   If Not System.IO.Directory.Exists(sAppDomainPath + "\XML") Then
    System.IO.Directory.CreateDirectory(sAppDomainPath + "\XML")
   End If

   If Not System.IO.Directory.Exists(sAppDomainPath + "\ODBC") Then
    System.IO.Directory.CreateDirectory(sAppDomainPath + "\ODBC")
   End If
   If Not System.IO.Directory.Exists(sAppDomainPath + "\OLEDB") Then
    System.IO.Directory.CreateDirectory(sAppDomainPath + "\OLEDB")
   End If
   If Not System.IO.Directory.Exists(sAppDomainPath + "\Text") Then
    System.IO.Directory.CreateDirectory(sAppDomainPath + "\Text")
   End If
   If Not System.IO.Directory.Exists(sAppDomainPath + "\Hash") Then
    System.IO.Directory.CreateDirectory(sAppDomainPath + "\Hash")
   End If
   If Not System.IO.Directory.Exists(sAppDomainPath + "\Custom") Then
    System.IO.Directory.CreateDirectory(sAppDomainPath + "\Custom")
   End If

   If Not System.IO.Directory.Exists(sAppDomainPath + "\Jobs") Then
    System.IO.Directory.CreateDirectory(sAppDomainPath + "\Jobs")
   End If

  End Sub
 End Class

#Region "CRApplicationDomain"
 ''' <summary>
 ''' One domain record as stored in AppDomains.xml. XmlSerializer writes its public fields and needs
 ''' the parameterless constructor to read them back.
 ''' </summary>
 <Serializable()> _
 Public Class CRApplicationDomain
  Public m_FilePath As String
  Public m_ApplicationDomainName As String
  Public m_Version As String
  Public m_CreatedOn As String
  Public m_UserWhoCreated As String

  Public Sub New()
  End Sub
  Public Sub New(ByVal FilePath As String, ByVal AppDomainName As String, ByVal Version As String, ByVal CreatedOn As String, ByVal User As String)
   Me.m_FilePath = FilePath
   Me.m_ApplicationDomainName = AppDomainName
   Me.m_Version = Version
   Me.m_CreatedOn = CreatedOn
   Me.m_UserWhoCreated = User
  End Sub
 End Class
#End Region


End Namespace
