''' <summary>
''' Setting key paths in slash-separated form, used by cEnvironment. AppKeys holds application-wide
''' keys saved with Utility.SaveSetting, and UserKeys holds per-user keys saved with
''' Utility.SaveUserSetting. Each key is paired with exactly one cEnvironment field.
''' </summary>
Public Class cSettingsConstants

    Public Class AppKeys
        ' Blue Sky settings 
        Public Const BlueSkyHome As String = "Application/Config/BlueSkyHome"
        Public Const QueryHistoryDirectory As String = "Application/Config/QueryHistoryDirectory"
    End Class

    Public Class UserKeys
        Public Const UserID As String = "Query/UserAccount/UserID"
        Public Const LastQueryScopeID As String = "Query/UserAccount/LastQueryScopeID"
        Public Const LastQueryScopeFolder As String = "Query/UserAccount/LastQueryScopeFolder"
        Public Const LastModule As String = "Query/UserAccount/LastModule"
        Public Const LastQueryImportFolder As String = "Query/UserAccount/LastQueryImportFolder"
        Public Const LastQueryExportFolder As String = "Query/UserAccount/LastQueryExportFolder"
    End Class

End Class
