' Describes one service as a flat set of auto-properties: identifiers and descriptions, weight,
' size, volume and perimeter limits, feature flags, and lists of related package, zone, extra-cost
' and volume-type entries. It declares no methods of its own and inherits whatever clsBase adds.
Namespace Classes
Public Class clsServicos
    Inherits clsBase

    Public Property Servico As String
    Public Property Nome As String
    Public Property Descricao As String
    Public Property Tipo As String
    Public Property Conversao As Decimal
    Public Property Taxa_Combustivel As Decimal
    Public Property Peso_Max As Decimal
    Public Property Largura_MAX As Decimal
    Public Property Altura_MAX As Decimal
    Public Property Comprimento_MAX As Decimal
    Public Property Empresa As String
    Public Property Empresa_Servico As String
    Public Property Recolha_Entrega As Boolean
    ''' <summary>
    ''' Short limits the volume count to 32767, and assigning a larger value overflows.
    ''' </summary>
    Public Property N_Volumes_MAX As Short
    Public Property Volumetria_MAX As Decimal
    Public Property Peso_Max_CP As Decimal
    Public Property Volumetria_Max_CP As Decimal
    Public Property Entrega_Sabado As Boolean
    Public Property Cobranca As Boolean
    Public Property ModoFaturacao As String


    ''' <summary>
    ''' These lists have no initializer, so each stays Nothing until a caller assigns it, and code
    ''' that reads them must check for Nothing before iterating.
    ''' </summary>
    Public Property Pacotes As List(Of ServicoPacotesPesos)
    Public Property Zonas As List(Of ServicoZona)
    Public Property CustosAdicionais As List(Of ServicoCustoAdicional)


    Public Property AgendamentoEntrega As Boolean


    Public Property ContaUPS As String


    Public Property CobrancaDinheiro As Boolean


    Public Property Ativo As Boolean


    Public Property DAC As Boolean
    Public Property AgendamentoRecolha As Boolean
    Public Property ServicoInterno As String
    Public Property ForcaMedidas As Boolean


    Public Property Seguro As Boolean
    Public Property ServicoTaxa As String
    Public Property PerimetroMAX As Decimal
    Public Property PerimetroFormulaCalculo As PerimetroFormulasCalculo
    Public Property Perimetro As Decimal


    ''' <summary>
    ''' A second set of limits with a _Base suffix mirrors the limits above, but nothing in this
    ''' class copies or compares the two sets.
    ''' </summary>
    Public Property Peso_Max_Base As Decimal
    Public Property Largura_MAX_Base As Decimal
    Public Property Altura_MAX_Base As Decimal
    Public Property Comprimento_MAX_Base As Decimal
    Public Property N_Volumes_MAX_Base As Short
    Public Property Volumetria_MAX_Base As Decimal
    Public Property Peso_Max_CP_Base As Decimal
    Public Property Volumetria_Max_CP_Base As Decimal
    Public Property PerimetroMAX_base As Decimal
    Public Property Perimetro_Base As Decimal
    Public Property TipoVolumesExtras As List(Of ServicoTipoVolumeExtra)
    ''' <summary>
    ''' Reuses clsTipos_Pacote and, like the lists above, starts as Nothing.
    ''' </summary>
    Public Property TiposVolumesDisponiveis As List(Of clsTipos_Pacote)

End Class
End Namespace
