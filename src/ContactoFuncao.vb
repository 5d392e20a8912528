' Holds a single function name as plain text, nothing else.
Namespace Classes
Public Class ContactoFuncao
    Public Property Funcao As String
End Class
End Namespace
