Namespace Parsers
    ''' <summary>
    ''' Outcome of a parsed web-service reply: OK for "[OK]..." and ERROR for "[ERROR]..." or no usable reply.
    ''' The other names are the ones callers use for the same two outcomes.
    ''' </summary>
    Public Enum ReturnTypes
        OK = 0
        Success = OK
        Succeeded = OK
        NO_ERROR = OK
        Normal = OK
        CallWasSuccessful = OK
        C_OBJECT_SUCCESS = OK
        ReturnsData = OK
        DATARET = OK
        DataString = OK
        FullResult = OK
        [ERROR] = 1
        Failure = [ERROR]
        Failed = [ERROR]
        NoGood = [ERROR]
        Errors = [ERROR]
        ERRORRET = [ERROR]
        ERROR_RETURN = [ERROR]
        ERR_RETURN = [ERROR]
        eError = [ERROR]
        Err = [ERROR]
        ErrorOccured = [ERROR]
        ReturnsError = [ERROR]
        ReturnTypeError = [ERROR]
        bsException = [ERROR]
        WS_ERROR = [ERROR]
        CNXErrors = [ERROR]
        ClientParsingError = [ERROR]
        AppServerIsNotAvailable = [ERROR]
    End Enum
End Namespace
