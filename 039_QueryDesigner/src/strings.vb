' Shared message strings. strFromFoxPro and strQueryError end in a colon and a space, so text can
' be appended directly.
Option Strict Off
Option Explicit On
Public Module Strings        

   Public ReadOnly strSelectOneTable As String = "Please select a table first."

   Public Const strFromFoxPro As String = "FROM FoxPro: "
   Public Const strQueryError As String = "Query Error: "

End Module
