' The proxy's default URL setting, which 041 NorteVo does not hold yet (My.MySettings); the tests set Url themselves.
Namespace My
    Friend Class MySettings
        Public Shared ReadOnly Property [Default] As New MySettings
        Public ReadOnly Property QueryDesignObjects_LanreVex_LanreVexWebServices As String = "http://127.0.0.1/LanreVex/LanreVexWebServices.asmx"
    End Class
End Namespace
