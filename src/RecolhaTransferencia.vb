' Carries three string values, recolha, estafeta and operador, with no logic.
Namespace Classes
Public Class RecolhaTransferencia
    Public Property recolha As String
    Public Property estafeta As String
    Public Property operador As String
End Class
End Namespace
