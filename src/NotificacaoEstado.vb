' Carries a Short state code with its text, a Long ID, a date kept as a string and a client
' reference.
Namespace Classes
Public Class NotificacaoEstado
    Public Property ID As Long
    Public Property EstadoID As Short
    Public Property Estado As String
    Public Property Data As String
    Public Property ReferenciaCliente As String
End Class
End Namespace
