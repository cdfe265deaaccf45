Imports System.CodeDom.Compiler
Imports System.IO

''' <summary>
''' The result of compiling one job on the server.
''' </summary>
<Serializable()> _
Public Class CompilationReturnObject
    Public JobName As String = ""
    Public Status As String = ""
    Public Output As String = ""
    Public AdditionalMessages As String = ""
    Public TheCode As String = ""
    Public CompileErrors As CRCompilerErrorCollection
    Public IsJobRunning As String = ""
    Public JobEXEFile As String = ""
    Public JobVBFile As String = ""
    Public JobControlFile As String = ""
    Public JobStatusFile As String = ""
    Public JobParamFile As String = ""
    Public JobStatisticsFile As String = ""
    Public JobLogFile As String = ""
    Public JobLastLogFile As String = ""
    Public JobCacheDbFile As String = ""
    Public JobBaseDirectory As String = ""
End Class

<Serializable()> _
Public Class CompilationReturnObjects
    Inherits System.Collections.CollectionBase

    Public Function Add(ByVal Value As CompilationReturnObject) As CompilationReturnObject
        InnerList.Add(Value)
        Return Value
    End Function

    Default Public ReadOnly Property Item(ByVal idx As Integer) As CompilationReturnObject
        Get
            Return CType(InnerList(idx), CompilationReturnObject)
        End Get
    End Property
End Class

<Serializable()> _
Public Class CRCompilerError
    Public ErrorText As String = ""
    Public ErrorNumber As String = ""
    Public FileName As String = ""
    Public Line As Integer
    Public Column As Integer
    Public IsWarning As Boolean
    Public IsOtherError As Boolean
End Class

<Serializable()> _
Public Class CRCompilerErrorCollection
    Inherits System.Collections.CollectionBase

    Public HasErrors As Boolean
    Public HasWarnings As Boolean

    Public Function Add(ByVal Value As CRCompilerError) As CRCompilerError
        InnerList.Add(Value)
        Return Value
    End Function

    ''' <summary>The web service hands the errors on as XML, which reads a collection through its indexer.</summary>
    Default Public ReadOnly Property Item(ByVal idx As Integer) As CRCompilerError
        Get
            Return CType(InnerList(idx), CRCompilerError)
        End Get
    End Property

    ''' <summary>
    ''' Adds one CRCompilerError for each of the compiler's errors and warnings.
    ''' </summary>
    Public Sub BuildCollection(ByVal errors As CompilerErrorCollection)
        If errors Is Nothing Then Exit Sub
        For Each ce As CompilerError In errors
            Dim e As New CRCompilerError
            e.ErrorText = ce.ErrorText
            e.ErrorNumber = ce.ErrorNumber
            e.FileName = ce.FileName
            e.Line = ce.Line
            e.Column = ce.Column
            e.IsWarning = ce.IsWarning
            If ce.IsWarning Then HasWarnings = True Else HasErrors = True
            Add(e)
        Next
    End Sub
End Class
