''' <summary>
''' Holds shared values: a key constant, a shared Hashtable and run types.
''' </summary>
Public Module ForecastGlobals

    Public Const gKey As String = "YOUR_KEY_HERE"
    Public gWorldsUserCanAccess As Hashtable

    Public Enum RunTypes
        Generate
        ReGenerate
        LoadExisting
        HistoryOnly
    End Enum

End Module
