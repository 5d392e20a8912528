' Plain data holder for one carta de porte request: client, references, service, sender and
' recipient addresses, charges, package description, count, weight and dimensions, insurance and
' goods value, and export status, with no behaviour of its own.
Namespace Classes
Public Class PedidoCartaPorte
    Public Property ID As Guid

    Public Property Cliente As String
    Public Property CartaPorte As String
    Public Property Referencia As String

    Public Property Servico As String
    Public Property MoradaRemetente As clsMorada
    Public Property MoradaDestinatario As clsMorada

    ''' <summary>
    ''' COD is an amount here, while PedidoCotacao splits it into a Boolean flag and CODValor.
    ''' </summary>
    Public Property COD As Decimal
    Public Property DAC As Boolean

    Public Property Observacoes As String

    Public Property TipoPacote As String
    Public Property DescricaoVolumes As String
    Public Property NCaixas As Short
    Public Property PesoTotal As Decimal
    Public Property Comprimento As Decimal
    Public Property Largura As Decimal
    Public Property Altura As Decimal
    Public Property Seguro As Boolean
    Public Property Valor_Mercadoria As Decimal
    Public Property Data As Date

    ''' <summary>
    ''' Exportada and ErroExportacao are set independently, and nothing in this class keeps them in
    ''' step.
    ''' </summary>
    Public Property Exportada As Boolean
    Public Property ErroExportacao As String

End Class
End Namespace
