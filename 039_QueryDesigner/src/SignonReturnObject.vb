''' <summary>
''' The object which is returned from the call to GetIsValidUser or GetIsValidADUser in the BLL
''' </summary>
''' <remarks></remarks>
Public Class SignonReturnObject : Implements System.Runtime.Serialization.ISerializable

#Region "Variables"
    ''' <summary>
    ''' Initial values here are what a newly constructed object carries until the setters run; the
    ''' deserialization constructor reuses the same values as its fallbacks, so keep the two in step
    ''' when changing a default.
    ''' </summary>
    Private m_ValidateUserSignon As Boolean = False
    Private m_CleanUserName As String = ""
    ''' <summary>
    ''' -1 is the value before any assignment and also the fallback when deserialization cannot read
    ''' m_UserId.
    ''' </summary>
    Private m_UserId As Integer = -1
    Private m_IsUserASysAdmin As Boolean = False
    Private m_UserType As String = ""
    Private m_UserCanSchedule As Boolean = False
    Private m_UserHasControlCenter As Boolean = False
    Private m_UserHasVMI As Boolean = False
    ''' <summary>
    ''' Created up front so AddWorldUserCanAccess can append straight away without the caller
    ''' supplying a list first.
    ''' </summary>
    Private m_WorldsUserCanAccess As New ArrayList
    Private m_ErrorMessage As String = ""
    Private m_BlueSkyHome As String = ""
    Private m_SmartClientURL As String = ""
    Private m_Encrypted As String = ""
    ''' <summary>
    ''' Unlike the string fields above, this one and m_KPITitle and m_KPIURL have no initializer, so
    ''' a newly constructed object holds Nothing here while a failed deserialization read yields "".
    ''' </summary>
    Private m_HelpURL As String
    Private m_HideRSILinks As Boolean
    Private m_KPIShow As Boolean
    Private m_KPITitle As String
    Private m_KPIURL As String
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Leaves every field at its declared initializer; callers fill the object through the
    ''' properties and AddWorldUserCanAccess.
    ''' </summary>
    Public Sub New()
        ' nothing for now
    End Sub

    ''' <summary>
    ''' Deserialization constructor: each key is read inside its own Try, so a missing key or a
    ''' failed conversion only resets that one field to its default and the remaining fields are
    ''' still read; for example, data written without m_KPIURL still loads, with KPIURL = "".
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        Try
            ' GetValue returns Object, and the assignment relies on an implicit conversion to the
            ' field type; a stored value that cannot convert lands in the Catch like a missing
            ' key.
            m_ValidateUserSignon = info.GetValue("m_ValidateUserSignon", GetType(Boolean))
        Catch ex As Exception
            m_ValidateUserSignon = False
        End Try
        Try
            m_CleanUserName = info.GetValue("m_CleanUserName", GetType(String))
        Catch ex As Exception
            m_CleanUserName = ""
        End Try
        Try
            m_UserId = info.GetValue("m_UserId", GetType(Integer))
        Catch ex As Exception
            m_UserId = -1
        End Try
        Try
            m_IsUserASysAdmin = info.GetValue("m_IsUserASysAdmin", GetType(Boolean))
        Catch ex As Exception
            m_IsUserASysAdmin = False
        End Try
        Try
            m_UserType = info.GetValue("m_UserType", GetType(String))
        Catch ex As Exception
            m_UserType = ""
        End Try
        Try
            m_UserCanSchedule = info.GetValue("m_UserCanSchedule", GetType(Boolean))
        Catch ex As Exception
            m_UserCanSchedule = False
        End Try
        Try
            m_UserHasControlCenter = info.GetValue("m_UserHasControlCenter", GetType(Boolean))
        Catch ex As Exception
            m_UserHasControlCenter = False
        End Try
        Try
            m_UserHasVMI = info.GetValue("m_UserHasVMI", GetType(Boolean))
        Catch ex As Exception
            m_UserHasVMI = False
        End Try
        Try
            ' If the serialized list was Nothing, GetValue returns Nothing without throwing, so
            ' the field stays Nothing and not a new empty list.
            m_WorldsUserCanAccess = info.GetValue("m_WorldsUserCanAccess", GetType(ArrayList))
        Catch ex As Exception
            ' A fresh empty list keeps AddWorldUserCanAccess usable after a failed read.
            m_WorldsUserCanAccess = New ArrayList
        End Try
        Try
            m_ErrorMessage = info.GetValue("m_ErrorMessage", GetType(String))
        Catch ex As Exception
            m_ErrorMessage = ""
        End Try

        Try
            m_BlueSkyHome = info.GetValue("m_BlueSkyHome", GetType(String))
        Catch ex As Exception
            m_BlueSkyHome = ""
        End Try

        Try
            m_SmartClientURL = info.GetValue("m_SmartClientURL", GetType(String))
        Catch ex As Exception
            m_SmartClientURL = ""
        End Try
        Try
            m_Encrypted = info.GetValue("m_Encrypted", GetType(String))
        Catch ex As Exception
            m_Encrypted = ""
        End Try
        Try
            m_HelpURL = info.GetValue("m_HelpURL", GetType(String))
        Catch ex As Exception
            m_HelpURL = ""
        End Try
        Try
            m_HideRSILinks = info.GetValue("m_HideRSILinks", GetType(Boolean))
        Catch ex As Exception
            m_HideRSILinks = False
        End Try
        Try
            m_KPIShow = info.GetValue("m_KPIShow", GetType(Boolean))
        Catch ex As Exception
            m_KPIShow = False
        End Try
        Try
            m_KPITitle = info.GetValue("m_KPITitle", GetType(String))
        Catch ex As Exception
            m_KPITitle = ""
        End Try
        Try
            m_KPIURL = info.GetValue("m_KPIURL", GetType(String))
        Catch ex As Exception
            m_KPIURL = ""
        End Try

    End Sub
#End Region

#Region "ISerializable"
    ''' <summary>
    ''' Called to Serialize this object
    ''' </summary>
    ''' <param name="info"></param>
    ''' <param name="context"></param>
    ''' <remarks></remarks>
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        ' Key strings must match the names read in the deserialization constructor exactly; a key
        ' renamed on only one side makes that field silently fall back to its default on every
        ' load.
        info.AddValue("m_ValidateUserSignon", m_ValidateUserSignon)
        info.AddValue("m_CleanUserName", m_CleanUserName)
        info.AddValue("m_UserId", m_UserId)
        info.AddValue("m_IsUserASysAdmin", m_IsUserASysAdmin)
        info.AddValue("m_UserType", m_UserType)
        info.AddValue("m_UserCanSchedule", m_UserCanSchedule)
        info.AddValue("m_UserHasControlCenter", m_UserHasControlCenter)
        info.AddValue("m_UserHasVMI", m_UserHasVMI)
        ' Stores the ArrayList object itself, so its elements must be serializable too;
        ' AddWorldUserCanAccess only adds String values.
        info.AddValue("m_WorldsUserCanAccess", m_WorldsUserCanAccess)
        info.AddValue("m_ErrorMessage", m_ErrorMessage)
        info.AddValue("m_BlueSkyHome", m_BlueSkyHome)
        info.AddValue("m_SmartClientURL", m_SmartClientURL)
        info.AddValue("m_Encrypted", m_Encrypted)
        ' When HelpURL was never set this writes Nothing, and reading it back gives Nothing, not
        ' "", because no exception occurs.
        info.AddValue("m_HelpURL", m_HelpURL)
        info.AddValue("m_HideRSILinks", m_HideRSILinks)
        info.AddValue("m_KPIShow", m_KPIShow)
        info.AddValue("m_KPITitle", m_KPITitle)
        info.AddValue("m_KPIURL", m_KPIURL)
    End Sub
#End Region

#Region "TypeDefs"
    ''' <summary>
    ''' Every property below is a plain pass-through to its backing field with no validation or
    ''' change notification.
    ''' </summary>
    Property ValidateUserSignon() As Boolean
        Get
            Return m_ValidateUserSignon
        End Get
        Set(ByVal Value As Boolean)
            m_ValidateUserSignon = Value
        End Set
    End Property
    Property CleanUserName() As String
        Get
            Return m_CleanUserName
        End Get
        Set(ByVal Value As String)
            m_CleanUserName = Value
        End Set
    End Property
    ''' <summary>
    ''' Accepts any Integer; nothing here checks that the value differs from the -1 default.
    ''' </summary>
    Property UserId() As Integer
        Get
            Return m_UserId
        End Get
        Set(ByVal Value As Integer)
            m_UserId = Value
        End Set
    End Property
    Property IsUserASysAdmin() As Boolean
        Get
            Return m_IsUserASysAdmin
        End Get
        Set(ByVal Value As Boolean)
            m_IsUserASysAdmin = Value
        End Set
    End Property
    Property UserType() As String
        Get
            Return m_UserType
        End Get
        Set(ByVal Value As String)
            m_UserType = Value
        End Set
    End Property
    Property UserCanSchedule() As Boolean
        Get
            Return m_UserCanSchedule
        End Get
        Set(ByVal Value As Boolean)
            m_UserCanSchedule = Value
        End Set
    End Property
    Property UserHasControlCenter() As Boolean
        Get
            Return m_UserHasControlCenter
        End Get
        Set(ByVal Value As Boolean)
            m_UserHasControlCenter = Value
        End Set
    End Property
    Property UserHasVMI() As Boolean
        Get
            Return m_UserHasVMI
        End Get
        Set(ByVal Value As Boolean)
            m_UserHasVMI = Value
        End Set
    End Property
    ''' <summary>
    ''' Get returns the internal list by reference, so changes made by the caller show up in this
    ''' object and in what GetObjectData writes.
    ''' </summary>
    Property WorldsUserCanAccess() As ArrayList
        Get
            Return m_WorldsUserCanAccess
        End Get
        Set(ByVal Value As ArrayList)
            ' Replaces the list reference outright; assigning Nothing makes a later
            ' AddWorldUserCanAccess call throw a NullReferenceException.
            m_WorldsUserCanAccess = Value
        End Set
    End Property
    Property ErrorMessage() As String
        Get
            Return m_ErrorMessage
        End Get
        Set(ByVal Value As String)
            m_ErrorMessage = Value
        End Set
    End Property
    Property BlueSkyHome() As String
        Get
            Return m_BlueSkyHome
        End Get
        Set(ByVal Value As String)
            m_BlueSkyHome = Value
        End Set
    End Property
    Property SmartClientURL() As String
        Get
            Return m_SmartClientURL
        End Get
        Set(ByVal Value As String)
            m_SmartClientURL = Value
        End Set
    End Property
    ''' <summary>
    ''' Holds whatever string a caller assigns; this class does no encryption or decryption of the
    ''' value.
    ''' </summary>
    Property Encrypted() As String
        Get
            Return m_Encrypted
        End Get
        Set(ByVal Value As String)
            m_Encrypted = Value
        End Set
    End Property
    Property HelpURL() As String
        Get
            Return m_HelpURL
        End Get
        Set(ByVal value As String)
            m_HelpURL = value
        End Set
    End Property
    Property HideRSILinks() As Boolean
        Get
            Return m_HideRSILinks
        End Get
        Set(ByVal value As Boolean)
            m_HideRSILinks = value
        End Set
    End Property
    ''' <summary>
    ''' KPIShow, KPITitle and KPIURL are independent fields; nothing here requires the title or URL
    ''' to be set when KPIShow is True.
    ''' </summary>
    Property KPIShow() As Boolean
        Get
            Return m_KPIShow
        End Get
        Set(ByVal value As Boolean)
            m_KPIShow = value
        End Set
    End Property
    Property KPITitle() As String
        Get
            Return m_KPITitle
        End Get
        Set(ByVal value As String)
            m_KPITitle = value
        End Set
    End Property
    Property KPIURL() As String
        Get
            Return m_KPIURL
        End Get
        Set(ByVal value As String)
            m_KPIURL = value
        End Set
    End Property

    ''' <summary>
    ''' Adds a location as having accessible records to the user
    ''' </summary>
    ''' <param name="Location"></param>
    ''' <remarks></remarks>
    Sub AddWorldUserCanAccess(ByVal Location As String)
        ' Appends without checking for duplicates, so adding the same location twice leaves two
        ' entries in the list.
        m_WorldsUserCanAccess.Add(Location)
    End Sub

    ''' <summary>
    ''' Returns the worlds (databases) that the user has access to based upon the call to GetIsValidUser
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetWorldsUserCanAccess() As ArrayList
        ' Returns the same list instance as the WorldsUserCanAccess property, not a copy, so both
        ' give access to one shared list.
        Return m_WorldsUserCanAccess
    End Function

#End Region

End Class
