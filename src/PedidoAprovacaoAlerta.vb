' Plain data holder for one alert approval request: the carta de porte by Guid and number, the
' alert and its description, who asked and when, and the approval result.
Namespace Classes
Public Class PedidoAprovacaoAlerta
    Public Property CartaPorte As Guid
    Public Property CartaPorteNumero As String

    Public Property Alerta As Byte

    Public Property AlertaDescricao As String

    Public Property Observacoes As String


    Public Property Operador As String


    Public Property DataPedido As Date

    Public Property ObservacoesSeguimento As String

    Public Property Aprovado As Boolean

    Public Property OperadorAprovacao As String

End Class
End Namespace
