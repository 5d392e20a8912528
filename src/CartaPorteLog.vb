' Four auto-properties holding an operation, its details, a DateTime and an operator.
Namespace Classes
Public Class CartaPorteLog
    Public Property Operacao As String
    Public Property Detalhes As String
    Public Property Data As DateTime
    Public Property Operador As String

End Class
End Namespace
