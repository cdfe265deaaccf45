Namespace CRCryptographyServices

    ''' <summary>
    ''' The callers' name for the clients' string encryption: the first commit's Crypto of 041
    ''' (CryptographyServices/Crypto.vb, compiled into this library), used as it stands.
    ''' </summary>
    Public Class Crypto
        Inherits CryptographyServices.Crypto

        Public Sub New(ByVal CryptoPassPhrase As String)
            MyBase.New(CryptoPassPhrase)
        End Sub

    End Class

End Namespace
