' Links a client reference and a tracking string to a Guid.
Namespace Classes
Public Class NotificacaoTracking
    Public Property ReferenciaCliente As String
    Public Property Tracking As String
    Public Property ID_Carta_Porte As Guid
End Class
End Namespace
