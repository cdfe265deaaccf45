Namespace Global.PelreTo

    Public Enum ConnectionProblemCodes As Short
        None
        FatalError
    End Enum

End Namespace
