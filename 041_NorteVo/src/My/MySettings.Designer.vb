Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The library's settings: the default address of the LanreVex web service, which callers replace with the
    ''' address they are given.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl), _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost/LanreVex/LanreVexWebServices.asmx")> _
        Public ReadOnly Property QueryDesignObjects_LanreVex_LanreVexWebServices() As String
            Get
                Return CType(Me("QueryDesignObjects_LanreVex_LanreVexWebServices"), String)
            End Get
        End Property
    End Class
End Namespace
