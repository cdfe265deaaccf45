Namespace Shell

    ''' <summary>A module of the shell (the one last used is kept in the user's settings).</summary>
    Public Class [Module]
    End Class

    ''' <summary>The shell's manager of the panels in its work area; a panel keeps a reference to it.</summary>
    Public Class PanelManager
    End Class

End Namespace
