''' <summary>
''' Holds one constant message, joined from literals with +, shown when publishing filter
''' information cannot be retrieved. The message tells the user how to set up the report.
''' </summary>
Public Class QDesErrorMessages

    Public Const UNEXPECTED_STRING As String = "Program cannot retrieve crystal publishing wizard filter information. " +
    "This report is not setup for publishing. To setup, run DBID command using the same custom class name as listed in " +
    "properties layout of the DAS. Then, observe log directory under RSI modules directory and search for qsdotdesign file " +
    " containing that same low class name found in properties layout."
End Class
