' Holds one user or customer account record as plain properties: login fields, contact and address
' data, discount rates, carrier account codes, notification and logistics settings, and child
' collections. The class has no behaviour beyond its defaults and ToString, so filling and
' persisting the values is left to the code that uses it.
Namespace Classes
Public Class clsUtilizadores
#Region "Propriedades "
    Public Property Username As String
    Public Property Password As String
    Public Property Nome As String
    Public Property Cargo As String
    Public Property Email As String
    Public Property Contacto As String
    Public Property Telefone As String
    Public Property Morada As String
    Public Property Codigo_Postal As String
    Public Property Localidade As String
    Public Property Pais As String
    ''' <summary>
    ''' The five discount rates are non-nullable Decimal values, so a new instance starts with 0 for
    ''' each rather than an empty value.
    ''' </summary>
    Public Property Desconto_Taxa_Combustivel As Decimal
    Public Property Desconto_Contra_Reembolso_Nacional As Decimal
    Public Property Desconto_Contra_Reembolso_Internacional As Decimal
    Public Property Desconto_Seguro_Nacional As Decimal
    Public Property Desconto_Seguro_Internacional As Decimal
    Public Property NIF As String
    ''' <summary>
    ''' DateTime is not nullable here, so a record never given a last access keeps DateTime.MinValue
    ''' instead of Nothing.
    ''' </summary>
    Public Property Ultimo_Acesso As DateTime
    ''' <summary>
    ''' Only Contactos and Opcoes start as empty lists. This list, Servicos, ContasTerceiros,
    ''' DiasRecolha, Tabelas, Cargos, TermosEAlertas and Permissoes stay Nothing until assigned, so
    ''' check them for Nothing before iterating.
    ''' </summary>
    Public Property EmailQuantumView As List(Of clsEmailQuantumView)
    Public Property Servicos As List(Of clsClienteServico)
    ''' <summary>
    ''' New instances start with 1 here. Any other code must be assigned explicitly.
    ''' </summary>
    Public Property PagamentoPortes As Short = 1
    Public Property ContaTerceiros As String
    Public Property ContaSuspensa As Boolean
    Public Property MotivoSuspensao As String
    Public Property Conta_Faturacao As String
    Public Property UPS_Conta As String
    Public Property UPS_User As String
    Public Property UPS_Pass As String
    ''' <summary>
    ''' Nothing means no date has been set, which a plain Date could not express apart from its
    ''' default value.
    ''' </summary>
    Public Property SeguroNacionalData As Date?
    Public Property SeguroInternacionalData As Date?
    Public Property ContasTerceiros As List(Of clsContaTerceiros)
    Public Property EntregaRecolhaMorada As Boolean
    Public Property AgenciaEnvialia As String
    Public Property AgenciaTipsa As String
    Public Property AgenciaSV As String
    Public Property Filial As String
    Public Property Notas As String
    Public Property EmailsValidacaoPackingList As String
    Public Property ExportacaoAutomatica As Boolean
    ''' <summary>
    ''' Initialised when the object is created, so Add works at once without a Nothing check.
    ''' </summary>
    Public Property Contactos As List(Of UtilizadorContacto) = New List(Of UtilizadorContacto)
    Public Property Visitado As Boolean
    Public Property DataVisita As Date?
    Public Property ComercialVisita As String
    ''' <summary>
    ''' Defaults to 2, which differs from PagamentoPortes. Code that compares the two should not
    ''' assume they start equal.
    ''' </summary>
    Public Property PagamentoDespesasAlfandegarias As Short = 2
    Public Property PagamentoDespesasAlfandegariasConta As String
    Public Property Opcoes As List(Of UtilizadorOpcao) = New List(Of UtilizadorOpcao)
    Public Property AtualizarDados As Boolean
    Public Property GravacaoAutomaticaMoradas As Boolean
    Public Property CodigoClienteEnvialia As String
    Public Property CodigoClienteTipsa As String
    Public Property AgendamentoEntrega As Boolean
    Public Property Data_Criacao As Date
    Public Property Entidade As Guid?
    Public Property RecolhaFema As Boolean
    Public Property GoExpressConta As String
    Public Property CTTExpressoConta As String
    Public Property RedurConta As String
    Public Property CTTExpressoCentro As String
    Public Property FaturacaoConsolidada As Boolean
    Public Property RotaRecolha As String
    Public Property RotaEntrega As String
    Public Property DataEntrega As Date?
    Public Property AgendamentoRecolha As Boolean
    Public Property DiasRecolha As List(Of UtilizadorDiaRecolha)
    Public Property EnvioDACsEmails As String
    Public Property Tabelas As List(Of ClienteServicoPrecos)
    Public Property ConverterInterno As Boolean
    Public Property ConverterNacional As Boolean
    Public Property ConverterEspanha As Boolean
    Public Property BloquearAlteracaoServico As Boolean
    Public Property Cotacao As Boolean
    Public Property EtiquetaImpressao As Boolean
    Public Property HoraLimiteRecolha As Date
    Public Property PagamentoAto As Boolean
    Public Property FilialExterna As Boolean
    Public Property Cargos As List(Of String)
    ''' <summary>
    ''' Nullable, so it has three states: True, False, or Nothing when the case has not been
    ''' decided.
    ''' </summary>
    Public Property Particular As Boolean?
    Public Property NotificacaoSMS As Boolean
    Public Property NotificacaoEmail As Boolean
    Public Property NotificacaoTelefone As Boolean
    Public Property DeFerias As Boolean
    Public Property TermosEAlertas As List(Of UtilizadorTermoEAlerta)
    Public Property ModeloEntradaCaixas As String
    Public Property LogisticaModeloEmailValidacaoPackingList As String
    Public Property LogisticaModeloExportacaoStock As String
    Public Property LogisticaModeloCriacaoPedidoExpedicao As String
    Public Property LogisticaMetodoCriacaoPedidoExpedicao As String
    Public Property LogisticaCriarPedidoExpedicaoCarregaMoradasEntradaCaixas As Boolean
    Public Property LogisticaCriarPedidoExpedicaoSemExpedicao As Boolean
    Public Property LogisticaCriarPedidoExpedicaoCodigoNomeCliente As Boolean
    Public Property LogisticaCriarPedidoExpedicaoEncomendaCodigoCliente As Boolean
    Public Property LogisticaCriarPedidoExpedicaoEncomendaComCOD As Boolean
    Public Property EmailsNotificacaoCOD As String
    Public Property Permissoes As List(Of PermissaoSistema)
#End Region
    ''' <summary>
    ''' Builds the display text as Username, a spaced hyphen, then Nome. For Username "u1" and Nome
    ''' "Loja" it returns "u1 - Loja". A Nothing value interpolates as an empty string, so an empty
    ''' record yields " - " instead of throwing.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return $"{Username} - {Nome}"
    End Function
End Class
End Namespace
