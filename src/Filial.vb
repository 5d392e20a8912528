' Groups a code, a name and two clsMorada addresses with a flag for external entries, without any
' logic.
Namespace Classes
Public Class Filial
    Public Property Filial As String
    Public Property Nome As String
    Public Property CTTExpressoCentro As String
    Public Property Morada As clsMorada
    Public Property Centro As clsMorada
    Public Property Externa As Boolean
End Class
End Namespace
