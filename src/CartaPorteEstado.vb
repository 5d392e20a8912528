' Plain data holder made only of auto-properties, pairing a Guid ID and an integer Carta_Porte
' with seven descriptive strings.
Namespace Classes
Public Class CartaPorteEstado
    Public Property ID As Guid
    Public Property Carta_Porte As Integer
    Public Property Serie As String
    Public Property Estado As String
    Public Property Referencia As String
    Public Property Servico As String
    Public Property Operador As String
    Public Property NomeCliente As String

End Class
End Namespace
