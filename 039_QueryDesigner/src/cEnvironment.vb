' Holds the query designer's settings for the running process as one shared object, reached
' through Current and created on first use. Property setters change only memory. SaveSettings
' writes the home path, the history folder, the user ID and the last-used scope, module and
' import/export folders through Utility, and the single-key Save methods write one of these at a
' time. SetDefaultTimeoutInformation fills the nine default timeouts from a server reply, and
' first seeds the server with 5 for each timeout when no stored XML is found. This class keeps max
' records, query optimization, connection information and the book-editor flag only in memory.
Option Explicit On
Option Strict Off
Imports RSI.Framework
Imports RSI.Framework.DataAccess
Imports RSI.Framework.Shell
Imports NorteVo.LanreVex

Public Class cEnvironment
    ''' <summary>
    ''' One instance per AppDomain. Current creates it on the first read and returns the same object
    ''' after that.
    ''' </summary>
    Shared instance As cEnvironment

    'Settings
    Private mConnectionInformation As ConnectionProperties
    ''' <summary>
    ''' Backs DefaultMaxRecords and starts at 0. Like mOptimizeQueries, SaveSettings does not write
    ''' it.
    ''' </summary>
    Private mMaxRecords As Integer
    Private mOptimizeQueries As Boolean
    Private mBlueSkyHome As String
    Private mUserID As String
    Private mLastQueryScopeID As String
    Private mLastQueryScopeFolder As String
    ''' <summary>
    ''' SaveSettings passes the Module object itself under UserKeys.LastModule, and
    ''' Utility.SaveUserSetting decides how it is stored.
    ''' </summary>
    Private mLastModule As RSI.Framework.Shell.Module
    Private mLastQueryImportFolder As String
    Private mLastQueryExportFolder As String
    ''' <summary>
    ''' SetDefaultTimeoutInformation resets the nine timeout fields to 0 and then fills them. The
    ''' property setters can change them until that method runs again.
    ''' </summary>
    Private mDefaultBuildScriptTimeout As Integer
    Private mDefaultCopyTableTimeout As Integer
    Private mDefaultFillGridTimeout As Integer
    Private mDefaultFillLookupsTimeout As Integer
    Private mDefaultFillTreeTimeout As Integer
    Private mDefaultFlattenTreeTimeout As Integer
    Private mDefaultPivotGridTimeout As Integer
    Private mDefaultPopulateTableTimeout As Integer
    Private mDefaultTestBuildScriptTimeout As Integer
    ''' <summary>
    ''' Saved under an application key rather than a user key, both by SaveSettings and by
    ''' SaveQueryHistoryDirectory.
    ''' </summary>
    Private mQueryHistoryDirectory As String
    ''' <summary>
    ''' Starts False. Nothing in this class loads or saves it.
    ''' </summary>
    Private mIsBookFileEditor As Boolean = False

    ''' <summary>
    ''' Lazy creation: the first call constructs the object and later calls return the stored one. A
    ''' value set through any reference is therefore seen through every other.
    ''' </summary>
    Public Shared ReadOnly Property Current() As cEnvironment
        Get
            If instance Is Nothing Then
                instance = New cEnvironment
            End If
            Return instance
        End Get
    End Property

    ''' <summary>
    ''' Writes eight values. BlueSkyHome and QueryHistoryDirectory go to application settings and
    ''' the other six go to per-user settings. A value changed in memory is persisted only if this
    ''' method or a matching single-key Save method runs afterwards.
    ''' </summary>
    Public Sub SaveSettings()
        Utility.SaveSetting(cSettingsConstants.AppKeys.BlueSkyHome, mBlueSkyHome)
        ' Reads the property rather than the field, but the property simply returns
        ' mQueryHistoryDirectory, so the same value is written.
        Utility.SaveSetting(cSettingsConstants.AppKeys.QueryHistoryDirectory, QueryHistoryDirectory)
        Utility.SaveUserSetting(cSettingsConstants.UserKeys.UserID, mUserID)
        Utility.SaveUserSetting(cSettingsConstants.UserKeys.LastQueryScopeID, mLastQueryScopeID)
        Utility.SaveUserSetting(cSettingsConstants.UserKeys.LastQueryScopeFolder, mLastQueryScopeFolder)
        Utility.SaveUserSetting(cSettingsConstants.UserKeys.LastModule, mLastModule)
        Utility.SaveUserSetting(cSettingsConstants.UserKeys.LastQueryImportFolder, mLastQueryImportFolder)
        Utility.SaveUserSetting(cSettingsConstants.UserKeys.LastQueryExportFolder, mLastQueryExportFolder)
    End Sub

    ''' <summary>
    ''' Persists only the history folder and leaves every other stored setting as it was last saved.
    ''' </summary>
    Public Sub SaveQueryHistoryDirectory()
        Utility.SaveSetting(cSettingsConstants.AppKeys.QueryHistoryDirectory, QueryHistoryDirectory)
    End Sub

    ''' <summary>
    ''' Writes the current field value, so set LastQueryScopeID before calling this.
    ''' </summary>
    Public Sub SaveLastQueryScopeId()
        Utility.SaveUserSetting(cSettingsConstants.UserKeys.LastQueryScopeID, mLastQueryScopeID)
    End Sub

    Public Sub SaveLastQueryScopeFolder()
        Utility.SaveUserSetting(cSettingsConstants.UserKeys.LastQueryScopeFolder, mLastQueryScopeFolder)
    End Sub

    ''' <summary>
    ''' There is a single-key saver for the import folder but not for the export folder; the export
    ''' folder is written only by SaveSettings.
    ''' </summary>
    Public Sub SaveLastQueryImportFolder()
        Utility.SaveUserSetting(cSettingsConstants.UserKeys.LastQueryImportFolder, mLastQueryImportFolder)
    End Sub

    ''' <summary>
    ''' Writes any application-level key the caller names, for example one of the
    ''' cSettingsConstants.AppKeys paths. No check is made that the key is one of those constants.
    ''' </summary>
    Public Sub SaveAppSetting(ByVal key As String, ByVal value As String)
        Utility.SaveSetting(key, value)
    End Sub

    Public Property BlueSkyHome() As String
        Get
            Return mBlueSkyHome
        End Get
        Set(ByVal Value As String)
            mBlueSkyHome = Value
        End Set
    End Property

    ''' <summary>
    ''' No range check is made, so 0 or a negative value is stored as given.
    ''' </summary>
    Public Property DefaultMaxRecords() As Integer
        Get
            Return mMaxRecords
        End Get
        Set(ByVal Value As Integer)
            mMaxRecords = Value
        End Set
    End Property

    Public Property DefaultOptimizeQueries() As Boolean
        Get
            Return mOptimizeQueries
        End Get
        Set(ByVal Value As Boolean)
            mOptimizeQueries = Value
        End Set
    End Property

    Public Property UserID() As String
        Get
            Return mUserID
        End Get
        Set(ByVal Value As String)
            mUserID = Value
        End Set
    End Property

    Public Property LastQueryScopeID() As String
        Get
            Return mLastQueryScopeID
        End Get
        Set(ByVal Value As String)
            mLastQueryScopeID = Value
        End Set
    End Property

    Public Property LastQueryScopeFolder() As String
        Get
            Return mLastQueryScopeFolder
        End Get
        Set(ByVal Value As String)
            mLastQueryScopeFolder = Value
        End Set
    End Property

    Public Property LastModule() As RSI.Framework.Shell.Module
        Get
            Return mLastModule
        End Get
        Set(ByVal value As RSI.Framework.Shell.Module)
            mLastModule = value
        End Set
    End Property

    Public Property QueryHistoryDirectory() As String
        Get
            Return mQueryHistoryDirectory
        End Get
        Set(ByVal Value As String)
            mQueryHistoryDirectory = Value
        End Set
    End Property

    Public Property LastQueryImportFolder() As String
        Get
            Return mLastQueryImportFolder
        End Get
        Set(ByVal Value As String)
            mLastQueryImportFolder = Value
        End Set
    End Property

    Public Property LastQueryExportFolder() As String
        Get
            Return mLastQueryExportFolder
        End Get
        Set(ByVal Value As String)
            mLastQueryExportFolder = Value
        End Set
    End Property

    ''' <summary>
    ''' A plain setter. A value set here lasts only until SetDefaultTimeoutInformation runs again
    ''' and overwrites it.
    ''' </summary>
    Public Property DefaultBuildScriptTimeout() As Integer
        Get
            Return mDefaultBuildScriptTimeout
        End Get
        Set(ByVal Value As Integer)
            mDefaultBuildScriptTimeout = Value
        End Set
    End Property

    Public Property DefaultCopyTableTimeout() As Integer
        Get
            Return mDefaultCopyTableTimeout
        End Get
        Set(ByVal Value As Integer)
            mDefaultCopyTableTimeout = Value
        End Set
    End Property

    Public Property DefaultFillGridTimeout() As Integer
        Get
            Return mDefaultFillGridTimeout
        End Get
        Set(ByVal Value As Integer)
            mDefaultFillGridTimeout = Value
        End Set
    End Property

    Public Property DefaultFillLookupsTimeout() As Integer
        Get
            Return mDefaultFillLookupsTimeout
        End Get
        Set(ByVal Value As Integer)
            mDefaultFillLookupsTimeout = Value
        End Set
    End Property

    Public Property DefaultFillTreeTimeout() As Integer
        Get
            Return mDefaultFillTreeTimeout
        End Get
        Set(ByVal Value As Integer)
            mDefaultFillTreeTimeout = Value
        End Set
    End Property

    Public Property DefaultFlattenTreeTimeout() As Integer
        Get
            Return mDefaultFlattenTreeTimeout
        End Get
        Set(ByVal Value As Integer)
            mDefaultFlattenTreeTimeout = Value
        End Set
    End Property

    Public Property DefaultPivotGridTimeout() As Integer
        Get
            Return mDefaultPivotGridTimeout
        End Get
        Set(ByVal Value As Integer)
            mDefaultPivotGridTimeout = Value
        End Set
    End Property

    Public Property DefaultPopulateTableTimeout() As Integer
        Get
            Return mDefaultPopulateTableTimeout
        End Get
        Set(ByVal Value As Integer)
            mDefaultPopulateTableTimeout = Value
        End Set
    End Property

    Public Property DefaultTestBuildScriptTimeout() As Integer
        Get
            Return mDefaultTestBuildScriptTimeout
        End Get
        Set(ByVal Value As Integer)
            mDefaultTestBuildScriptTimeout = Value
        End Set
    End Property

    ''' <summary>
    ''' Loads all nine default timeouts from the server's timeout XML. It zeroes the fields, fetches
    ''' the XML, seeds defaults when the reply has no root element, and then parses each element in
    ''' a fixed order. Any failure is thrown to the caller.
    ''' </summary>
    Public Sub SetDefaultTimeoutInformation()
        Dim cResults As ExecutionResults
        Dim hRetValue As String

        ' Zeroing first means a failure partway through leaves the later timeouts at 0 rather than
        ' at values from an earlier run. For example, if the third element fails to parse, the
        ' first two hold server values and the remaining seven are 0.
        mDefaultBuildScriptTimeout = 0
        mDefaultCopyTableTimeout = 0
        mDefaultFillGridTimeout = 0
        mDefaultFillLookupsTimeout = 0
        mDefaultFillTreeTimeout = 0
        mDefaultFlattenTreeTimeout = 0
        mDefaultPivotGridTimeout = 0
        mDefaultPopulateTableTimeout = 0
        mDefaultTestBuildScriptTimeout = 0

        Try
            ' Success is judged from cResults.IsSuccess right after the call, and UserError
            ' becomes the exception message.
            hRetValue = cLanreVex.zentavioGetServerFileTimeout(cResults)
            If (Not cResults.IsSuccess) Then
                Throw New Exception(cResults.UserError)
            End If

            ' A reply without "<root>" is treated as having no stored configuration. An empty
            ' string gives IndexOf -1, for example. In that case default XML with every timeout at
            ' 5 is built and sent to the server.
            If hRetValue.IndexOf("<root>") < 0 Then
                hRetValue = "<root><DefaultBuildScriptTimeout>5</DefaultBuildScriptTimeout>" &
                    "<DefaultCopyTableTimeout>5</DefaultCopyTableTimeout>" &
                    "<DefaultFillGridTimeout>5</DefaultFillGridTimeout>" &
                    "<DefaultFillLookupsTimeout>5</DefaultFillLookupsTimeout>" &
                    "<DefaultFillTreeTimeout>5</DefaultFillTreeTimeout>" &
                    "<DefaultFlattenTreeTimeout>5</DefaultFlattenTreeTimeout>" &
                    "<DefaultPivotGridTimeout>5</DefaultPivotGridTimeout>" &
                    "<DefaultPopulateTableTimeout>5</DefaultPopulateTableTimeout>" &
                    "<DefaultTestBuildScriptTimeout>5</DefaultTestBuildScriptTimeout></root>"
                ' The set call's return value replaces hRetValue, so the parsing below reads what
                ' the server sent back, not the literal above. That reply therefore has to contain
                ' all nine elements for parsing to succeed.
                hRetValue = cLanreVex.zentavioSetServerFileTimeout(hRetValue, cResults)
                If (Not cResults.IsSuccess) Then
                    Throw New Exception(cResults.UserError)
                End If
            End If

            ' Each timeout is read the same way: GetXMLNode takes the named element from the XML,
            ' CdataStrip processes its text, and CInt converts it. Example:
            ' <DefaultBuildScriptTimeout>5</DefaultBuildScriptTimeout> gives 5. Text that is not
            ' numeric makes CInt throw InvalidCastException, and the remaining elements are then
            ' not read.
            mDefaultBuildScriptTimeout = CInt(Microsoft.VisualBasic.XML.Util.CdataStrip(Utility.GetXMLNode(hRetValue, "DefaultBuildScriptTimeout", True)))
            ' Each parsed value goes to Utility.CheckForInvalidValue with 0 before the next
            ' element is read, so a throw from that check also stops the sequence.
            Utility.CheckForInvalidValue(mDefaultBuildScriptTimeout, 0)
            mDefaultCopyTableTimeout = CInt(Microsoft.VisualBasic.XML.Util.CdataStrip(Utility.GetXMLNode(hRetValue, "DefaultCopyTableTimeout", True)))
            Utility.CheckForInvalidValue(mDefaultCopyTableTimeout, 0)
            mDefaultFillGridTimeout = CInt(Microsoft.VisualBasic.XML.Util.CdataStrip(Utility.GetXMLNode(hRetValue, "DefaultFillGridTimeout", True)))
            Utility.CheckForInvalidValue(mDefaultFillGridTimeout, 0)
            mDefaultFillLookupsTimeout = CInt(Microsoft.VisualBasic.XML.Util.CdataStrip(Utility.GetXMLNode(hRetValue, "DefaultFillLookupsTimeout", True)))
            Utility.CheckForInvalidValue(mDefaultFillLookupsTimeout, 0)
            mDefaultFillTreeTimeout = CInt(Microsoft.VisualBasic.XML.Util.CdataStrip(Utility.GetXMLNode(hRetValue, "DefaultFillTreeTimeout", True)))
            Utility.CheckForInvalidValue(mDefaultFillTreeTimeout, 0)
            mDefaultFlattenTreeTimeout = CInt(Microsoft.VisualBasic.XML.Util.CdataStrip(Utility.GetXMLNode(hRetValue, "DefaultFlattenTreeTimeout", True)))
            Utility.CheckForInvalidValue(mDefaultFlattenTreeTimeout, 0)
            mDefaultPivotGridTimeout = CInt(Microsoft.VisualBasic.XML.Util.CdataStrip(Utility.GetXMLNode(hRetValue, "DefaultPivotGridTimeout", True)))
            Utility.CheckForInvalidValue(mDefaultPivotGridTimeout, 0)
            mDefaultPopulateTableTimeout = CInt(Microsoft.VisualBasic.XML.Util.CdataStrip(Utility.GetXMLNode(hRetValue, "DefaultPopulateTableTimeout", True)))
            Utility.CheckForInvalidValue(mDefaultPopulateTableTimeout, 0)
            mDefaultTestBuildScriptTimeout = CInt(Microsoft.VisualBasic.XML.Util.CdataStrip(Utility.GetXMLNode(hRetValue, "DefaultTestBuildScriptTimeout", True)))
            Utility.CheckForInvalidValue(mDefaultTestBuildScriptTimeout, 0)

        Catch theException As Exception
            Throw theException
        End Try
    End Sub

    ''' <summary>
    ''' Kept in memory only. It starts False and no Save method writes it.
    ''' </summary>
    Public Property IsBookFileEditor As Boolean
        Get
            Return mIsBookFileEditor
        End Get
        Set(value As Boolean)
            mIsBookFileEditor = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as Nothing until a caller assigns it, and this class never persists it.
    ''' </summary>
    Public Property ConnectionInformation As ConnectionProperties
        Get
            Return mConnectionInformation
        End Get
        Set(value As ConnectionProperties)
            mConnectionInformation = value
        End Set
    End Property

End Class
