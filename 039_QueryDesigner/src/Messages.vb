' Module of read-only user-facing message strings. Because it is a Module, every member, such as
' strConnecting, can be used anywhere in the project without qualification.
Option Strict Off
Option Explicit On 

Module Messages
    Public ReadOnly strConfirmRemoveAllLinks As String = "Are you sure you want to remove all links?"
    Public ReadOnly strNoTablesSelected As String = "No tables are selected.  Please Select 1 or more tables."
    Public ReadOnly strSelectColumnAreFirst As String = "Please select columns from a Multi-Use Query Field Selection screen first."
    Public ReadOnly strScriptValueNotSet As String = "Script value not set."
    Public ReadOnly strConnecting As String = "Connecting..."
End Module
