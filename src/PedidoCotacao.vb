' Plain data holder for one quote request: origin and destination by country code and name, postal
' code and locality, package type, optional services, and the volumes. Each priced option pairs a
' Boolean with a value (COD with CODValor, Seguro with SeguroValor, Fatura with ValorFatura), and
' nothing here ties the value to its flag.
Namespace Classes
Public Class PedidoCotacao
    Public Property Cliente As String

    Public Property PaisOrigem As String
    Public Property PaisOrigemNome As String

    Public Property CodigoPostalOrigem As String
    Public Property LocalidadeOrigem As String

    Public Property PaisDestino As String
    Public Property PaisDestinoNome As String

    Public Property CodigoPostalDestino As String
    Public Property LocalidadeDestino As String

    Public Property TipoPacote As String

    Public Property TipoPacoteNome As String
    Public Property COD As Boolean
    Public Property CODValor As Decimal

    Public Property DAC As Boolean
    Public Property Seguro As Boolean
    Public Property SeguroValor As Decimal

    Public Property EntregaParticulares As Boolean
    Public Property EntregaSabado As Boolean
    Public Property SaidaSabado As Boolean
    Public Property Fatura As Boolean
    Public Property ValorFatura As Decimal

    Public Property EntregaGrandesSup As Boolean

    Public Property Despacho As Boolean

    ''' <summary>
    ''' TotalVolumes is stored, not computed from Volumes, and each PedidoCotacaoVolume entry has
    ''' its own count. Volumes is Nothing until a caller assigns a list.
    ''' </summary>
    Public Property TotalVolumes As Short
    Public Property Volumes As List(Of PedidoCotacaoVolume)

    Public Property OrigemCotacao As String
End Class
End Namespace
