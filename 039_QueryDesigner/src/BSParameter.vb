Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization
''' <summary>
''' Contains a Parameters Prompt, Name, Value, FormatMask and Helptext
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public Class BSParameter
    Implements ISerializable

    ''' <summary>
    ''' Used in dataentry during parameter entry
    ''' </summary>
    Public pPrompt As String
    ''' <summary>
    ''' the name of the parameter
    ''' </summary>
    Public pName As String
    ''' <summary>
    ''' Contains the current value of the parameter
    ''' </summary>
    Public pValue As String
    ''' <summary>
    ''' Display Format of value
    ''' </summary>
    Public pFormatMask As String
    ''' <summary>
    ''' Text used during dataentry as a hint to what this parameter is used for
    ''' </summary>
    Public pHelpText As String

#Region "Constructors"
    ''' <summary>
    ''' Creates an instance of a parameter object
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        Me.pPrompt = ""
        Me.pName = ""            'Member of a Collection of Parameter
        Me.pValue = ""           'Contains current Value of this Parameter
        Me.pFormatMask = ""      'Display Format for Value
        Me.pHelpText = ""        'Hint:  Datatype, Description of Parameter, etc
    End Sub

    ''' <summary>
    ''' Creates an instance of a parameter object
    ''' </summary>
    ''' <param name="Name">Name of the Parameter</param>
    ''' <param name="Value">Value of the Parameter as collected from dataentry or set from IBSParameters.Parameters.Add(name, value) statement</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Name As String, ByVal Value As String)
        Me.pName = Name            'Member of a Collection of Parameter
        Me.pValue = Value           'Contains current Value of this Parameter
        Me.pPrompt = ""
        Me.pFormatMask = ""      'Display Format for Value
        Me.pHelpText = ""        'Hint:  Datatype, Description of Parameter, etc

    End Sub

    ''' <summary>
    ''' Creates an instance of a parameter object
    ''' </summary>
    ''' <param name="Name">Name of the Parameter</param>
    ''' <param name="Value">Value of the Parameter as collected from dataentry or set from IBSParameters.Parameters.Add(name, value) statement</param>
    ''' <param name="Prompt">Prompt is a screen display tag used to prompt a user to enter a value.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Name As String, ByVal Value As String, ByVal Prompt As String)
        Me.pName = Name            'Member of a Collection of Parameter
        Me.pValue = Value           'Contains current Value of this Parameter
        Me.pPrompt = Prompt
        Me.pFormatMask = ""      'Display Format for Value
        Me.pHelpText = ""        'Hint:  Datatype, Description of Parameter, etc
    End Sub

    ''' <summary>
    ''' Creates an instance of a parameter object
    ''' </summary>
    ''' <param name="Name">Name of the Parameter</param>
    ''' <param name="Value">Value of the Parameter as collected from dataentry or set from IBSParameters.Parameters.Add(name, value) statement</param>
    ''' <param name="Prompt">Prompt is a screen display tag used to prompt a user to enter a value.</param>
    ''' <param name="HelpText">HelpText as a tag to display what data type this parameter should be</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Name As String, ByVal Value As String, ByVal Prompt As String, ByVal HelpText As String)
        Me.pName = Name            'Member of a Collection of Parameter
        Me.pValue = Value           'Contains current Value of this Parameter
        Me.pPrompt = Prompt
        Me.pFormatMask = ""        'Display Format for Value
        Me.pHelpText = HelpText        'Hint:  Datatype, Description of Parameter, etc
    End Sub

    ''' <summary>
    ''' Creates an instance of a parameter object
    ''' </summary>
    ''' <param name="Name">Name of the parameter</param>
    ''' <param name="Value">Value of the parameter</param>
    ''' <param name="Prompt">Prompt of the parameter</param>
    ''' <param name="FormatMask">Format mask used to display the parameter</param>
    ''' <param name="HelpText">Help text of the parameter</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Name As String, ByVal Value As String, ByVal Prompt As String, ByVal FormatMask As String, ByVal HelpText As String)
        Me.pName = Name            'Member of a Collection of Parameter
        Me.pValue = Value           'Contains current Value of this Parameter
        Me.pPrompt = Prompt
        Me.pFormatMask = FormatMask        'Display Format for Value
        Me.pHelpText = HelpText        'Hint:  Datatype, Description of Parameter, etc
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        Try
            pName = CStr(info.GetValue("pName", GetType(String)))
        Catch ex As Exception
            pName = ""
        End Try
        Try
            pValue = CStr(info.GetValue("pValue", GetType(String)))
        Catch ex As Exception
            pValue = ""
        End Try
        Try
            pPrompt = CStr(info.GetValue("pPrompt", GetType(String)))
        Catch ex As Exception
            pPrompt = ""
        End Try
        Try
            pFormatMask = CStr(info.GetValue("pFormatMask", GetType(String)))
        Catch ex As Exception
            pFormatMask = ""
        End Try
        Try
            pHelpText = CStr(info.GetValue("pHelpText", GetType(String)))
        Catch ex As Exception
            pHelpText = ""
        End Try
    End Sub

    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        info.AddValue("pName", pName)
        info.AddValue("pValue", pValue)
        info.AddValue("pPrompt", pPrompt)
        info.AddValue("pFormatMask", pFormatMask)
        info.AddValue("pHelpText", pHelpText)
    End Sub

#End Region

End Class
