' Holds one shipment record as a plain data object with auto-properties only and no methods, so it
' enforces no rules and computes nothing from its own values. It covers identification, sender and
' recipient addresses, cash-on-delivery and insurance amounts, packages and status history, pickup
' scheduling, payment parties, billing figures and audit data. Three collections and two
' payment-party fields have initial values; every other reference-typed property stays Nothing
' until a caller assigns it.
Namespace Classes
Public Class clsCartas_Porte
    Public Property ID As String
    ''' <summary>
    ''' CartaPorte (text) and Carta_Porte (integer) are independent, and nothing here keeps them in
    ''' step, so code that changes one must update the other itself.
    ''' </summary>
    Public Property CartaPorte As String
    Public Property Carta_Porte As Integer
    Public Property Serie As String
    Public Property Utilizador As String
    Public Property Cliente As String
    Public Property Servico As String
    Public Property De As String
    Public Property NomeRemetente As String
    Public Property TelefoneRemetente As String
    Public Property Morada1Remetente As String
    Public Property Morada2Remetente As String
    Public Property CodigoPostalRemetente As String
    Public Property CidadeRemetente As String
    Public Property PaisRemetente As String
    Public Property USA_EstadoRemetente As String
    Public Property Para As String
    Public Property NomeDestinatario As String
    Public Property TelefoneDestinatario As String
    Public Property Morada1Destinatario As String
    Public Property Morada2Destinatario As String
    Public Property CodigoPostalDestinatario As String
    Public Property CidadeDestinatario As String
    Public Property PaisDestinatario As String
    Public Property USA_EstadoDestinatario As String
    ''' <summary>
    ''' As a Char, this starts as the null character (ChrW(0)) rather than an empty string, so a
    ''' check for "not set" must compare against that.
    ''' </summary>
    Public Property Tipo_Destinatario As Char
    ''' <summary>
    ''' The flag and the amounts below are separate; clearing the flag leaves Contra_Reembolso_Valor
    ''' and Contra_Reembolso_Percentagem unchanged, and each Decimal starts at 0.
    ''' </summary>
    Public Property Contra_Reembolso As Boolean
    Public Property Valor As Decimal
    Public Property Contra_Reembolso_Valor As Decimal
    Public Property Contra_Reembolso_Percentagem As Decimal
    Public Property paga_observacoes As String
    Public Property Empresa_Externa As String
    Public Property Num_Carta_Porte_Ext As String
    Public Property Servico_Ext As String
    Public Property Total_Pacotes As Short
    Public Property Total_Kgs As Decimal
    Public Property Relacao As Decimal
    Public Property Taxa_Combustivel As Decimal
    Public Property Taxa_Combustivel_Desconto As Decimal
    Public Property Total As Decimal
    ''' <summary>
    ''' Data and Hora_Fecho are non-nullable and default to Date.MinValue, unlike the Date? fields
    ''' further down, which can hold Nothing for "not set".
    ''' </summary>
    Public Property Data As Date
    Public Property Estado As String
    Public Property Hora_Fecho As Date
    Public Property validacao As String
    Public Property Tipo As Char
    Public Property Pri_NumDoc As Integer
    Public Property Pri_TipoDoc As String
    Public Property Pri_Serie As String
    Public Property Pri_Filial As String
    Public Property Tipo_Pacote As String
    Public Property Pedido_Documento As Boolean
    Public Property Pedido_Documento_Observacoes As String
    Public Property Forma_Irregular As Boolean
    Public Property Valor_Forma_Irregular As Decimal
    Public Property Seguro As Boolean
    Public Property Valor_Mercadoria As Decimal
    Public Property Seguro_Valor As Decimal
    Public Property Seguro_Desconto As Decimal
    Public Property Recolha_Entrega As Boolean
    Public Property Recolha_Pacotes As Short
    Public Property Recolha_Exportada As Boolean
    ''' <summary>
    ''' Each instance gets its own empty list here, so callers can Add packages or status entries
    ''' straight away without a null check.
    ''' </summary>
    Public Property Pacotes As New List(Of clsCP_Pacotes)
    Public Property Estados As New List(Of clsCP_Estados)
    Public Property Prova_Entrega As String
    Public Property Seguimento_Observacoes As String
    Public Property Erro_Faturacao As Boolean
    Public Property CartaPorteRecolha As Boolean
    Public Property Recolha_Efetuada As Boolean
    Public Property N_Recolha As String
    ''' <summary>
    ''' These nullable dates can stay Nothing, so readers must check HasValue before using .Value.
    ''' </summary>
    Public Property Data_Recolha As Date?
    Public Property DataRecolhaFinal As Date?
    Public Property DataRecolhaInicial2 As Date?
    Public Property DataRecolhaFinal2 As Date?
    Public Property N_Carta_Porte_Recolha As String
    Public Property Data_Chegada_Recolha As Date?
    ''' <summary>
    ''' Cods, Dacs and Servico_Ficha have no initializer and stay Nothing until assigned.
    ''' </summary>
    Public Property Cods As clsCarta_Porte_CODs
    Public Property Dacs As clsCarta_Porte_DACs
    Public Property Servico_Ficha As clsServicos
    Public Property EmailRemetente As String
    Public Property EmailDestinatario As String
    Public Property ReferenciaCliente As String
    Public Property Pedido_Expedicao As Guid?
    Public Property EmailQuantumView As New List(Of clsEmailQuantumView)
    ''' <summary>
    ''' Shipping charges default to the sender, while customs charges below default to the
    ''' recipient; the matching account, postal code and country fields are not filled in by these
    ''' defaults.
    ''' </summary>
    Public Property PagamentoPortes As PagamentoPortesTipo = PagamentoPortesTipo.Remetente
    Public Property ContaTerceiros As String
    Public Property EntregaSabado As Boolean
    Public Property EntregaRecolhaMorada As Boolean
    Public Property AgenciaEnvialia As String
    Public Property AgenciaTipsa As String
    Public Property AgenciaSV As String
    Public Property ContaTerceirosCodigoPostal As String
    Public Property ContaTerceirosPais As String
    Public Property DAC As String
    Public Property PagamentoDespesasAlfandegarias As PagamentoPortesTipo = PagamentoPortesTipo.Destinatário
    Public Property PagamentoDespesasAlfandegariasConta As String
    Public Property PagamentoDespesasAlfandegariasCodigoPostal As String
    Public Property PagamentoDespesasAlfandegariasPais As String
    Public Property CobrancaDinheiro As Boolean
    Public Property Extras As New List(Of CartaPorteExtra)
    Public Property AcompanhamentoManual As Boolean
    Public Property ServicoFaturacao As String
    Public Property Filial As String
    Public Property PrecoManual As Decimal
    Public Property CodigoClienteEnvialia As String
    Public Property CodigoClienteTipsa As String
    Public Property DataEntregaInicial As Date?
    Public Property DataEntregaFinal As Date?
    Public Property GoExpressAccountCode As String
    Public Property CTTExpressoAuthenticationID As Guid?
    Public Property CTTExpressoClientId As String
    Public Property CTTExpressoContractId As String
    Public Property CTTExpressoUserId As Guid?
    Public Property FilialDestino As String
    ''' <summary>
    ''' Unlike Pacotes, Estados, EmailQuantumView and Extras, this list and Auditorias start as
    ''' Nothing, so code must create the list before adding items.
    ''' </summary>
    Public Property Alertas As List(Of CartaPorteAlertaFaturacao)
    Public Property UPSCustosExpedicao As Decimal
    Public Property CodigoAT As String
    Public Property CentroCustos As String
    Public Property Auditorias As List(Of AuditoriaVolume)
    Public Property PesoAuditado As Decimal
    Public Property TrackingURL As String
    Public Property Reclamacao As Reclamacao
    Public Property NomeCliente As String
    Public Property NomeServico As String
    Public Property FemaPro As Decimal
    Public Property NomeServicoFaturacao As String
    Public Property PrecoManualFornecedor As Decimal
    Public Property PrecoManualTaxaCombustivel As Decimal
    Public Property AccessPointID As String
    ''' <summary>
    ''' AccessPointMoradaID and AccessPointMorada are stored independently; setting the object does
    ''' not update the ID, and the reverse holds too.
    ''' </summary>
    Public Property AccessPointMoradaID As Guid?
    Public Property AccessPointMorada As clsMorada
    Public Property EnvioUrgente As Boolean
    Public Property CodigoReturnService As String
    ''' <summary>
    ''' The insurance status, operator and description fields are free text with no checks here, so
    ''' any allowed values are enforced only by the code that sets them.
    ''' </summary>
    Public Property Estado_Seguro As String
    Public Property Validacao_Seguro_Operador As String
    ''' <summary>
    ''' Stays Nothing until a date is assigned, separately from Estado_Seguro.
    ''' </summary>
    Public Property Data_Validacao_Seguro As Date?
    Public Property Texto_Mercadoria_Seguro As String
    Public Property Tipo_Mercadoria_Seguro As String
    Public Property Descricao_Mercadoria_Seguro As String
    Public Property Converteu As Boolean
    Public Property Zona As String

End Class
End Namespace
