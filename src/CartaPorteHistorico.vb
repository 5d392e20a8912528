' Holds one shipment record as plain auto-implemented properties with no logic of its own, so the
' code that fills or reads an instance decides what each value means and whether related values
' agree. Two parallel groups of fields share the same stems, one ending in Remetente and one in
' Destinatario, each with phone, two address lines, postal code, city, country and US state.
Namespace Classes
Public Class CartaPorteHistorico

    ''' <summary>
    ''' ID is a plain Guid structure, so it always holds a value; the CTTExpresso Guid fields
    ''' further down are Nullable and can be Nothing instead.
    ''' </summary>
    Public Property ID As Guid
    Public Property CartaPorte As String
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
    Public Property Tipo_Destinatario As Char
    ''' <summary>
    ''' Contra_Reembolso is a separate Boolean from its Valor and Percentagem amounts; those
    ''' Decimals default to 0 and nothing here clears or checks them when the flag is False.
    ''' </summary>
    Public Property Contra_Reembolso As Boolean
    Public Property Valor As Decimal
    Public Property Contra_Reembolso_Valor As Decimal
    Public Property Contra_Reembolso_Percentagem As Decimal
    Public Property paga_observacoes As String
    Public Property Empresa_Externa As String
    Public Property Num_Carta_Porte_Ext As String
    Public Property Servico_Ext As String
    ''' <summary>
    ''' Total_Pacotes and Recolha_Pacotes are Short, so any count above 32767 cannot be stored and
    ''' converting a larger number into them fails.
    ''' </summary>
    Public Property Total_Pacotes As Short
    Public Property Total_Kgs As Decimal
    Public Property Relacao As Decimal
    Public Property Taxa_Combustivel As Decimal
    Public Property Taxa_Combustivel_Desconto As Decimal
    Public Property Total As Decimal
    ''' <summary>
    ''' Data and Hora_Fecho are non-nullable Date, so an unset value reads as Date.MinValue rather
    ''' than Nothing.
    ''' </summary>
    Public Property Data As Date
    Public Property Estado As String
    Public Property Hora_Fecho As Date
    Public Property validacao As String
    Public Property Tipo_Pacote As String
    Public Property Pedido_Documento_Observacoes As String
    Public Property Seguro As Boolean
    Public Property Seguro_Valor As Decimal
    Public Property Recolha_Entrega As Boolean
    Public Property Recolha_Pacotes As Short
    Public Property Recolha_Exportada As Boolean
    Public Property Seguimento_Observacoes As String
    Public Property Erro_Faturacao As Boolean
    Public Property CartaPorteRecolha As Boolean
    Public Property Recolha_Efetuada As Boolean
    Public Property N_Recolha As String
    ''' <summary>
    ''' The Nullable(Of Date) fields can stay Nothing when no date applies, which lets callers tell
    ''' "not set" apart from a real date.
    ''' </summary>
    Public Property Data_Recolha As Nullable(Of Date)
    Public Property DataRecolhaFinal As Nullable(Of Date)
    Public Property DataRecolhaInicial2 As Nullable(Of Date)   '  Esta Data_Recolha_Inicial2 e diferente de DataRecolhaInicial porque é a data que passou a ter maneira diferente 
    Public Property DataRecolhaFinal2 As Nullable(Of Date)      '  porque estou a usar dois calendários nos filtros
    Public Property N_Carta_Porte_Recolha As String
    Public Property Data_Chegada_Recolha As Nullable(Of Date)
    ''' <summary>
    ''' Cods, Dacs and Servico_Ficha are object references that start as Nothing; assign them before
    ''' reading their members.
    ''' </summary>
    Public Property Cods As clsCarta_Porte_CODs
    Public Property Dacs As clsCarta_Porte_DACs
    Public Property Servico_Ficha As clsServicos
    Public Property EmailRemetente As String
    Public Property EmailDestinatario As String
    Public Property ReferenciaCliente As String
    Public Property Pedido_Expedicao As Nullable(Of Guid)
    Public Property AgenciaEnvialia As String
    Public Property AgenciaTipsa As String
    Public Property AgenciaSV As String
    Public Property ContaTerceirosCodigoPostal As String
    Public Property ContaTerceirosPais As String
    Public Property DAC As String
    Public Property PagamentoDespesasAlfandegarias As PagamentoPortesTipo
    Public Property PagamentoDespesasAlfandegariasConta As String
    Public Property PagamentoDespesasAlfandegariasCodigoPostal As String
    Public Property PagamentoDespesasAlfandegariasPais As String
    Public Property CobrancaDinheiro As Boolean
    ''' <summary>
    ''' Extras is the only property with an initializer, giving each instance its own empty list so
    ''' items can be added at once; Alertas has none and is Nothing until assigned.
    ''' </summary>
    Public Property Extras As New List(Of CartaPorteExtra)
    Public Property AcompanhamentoManual As Boolean
    Public Property ServicoFaturacao As String
    Public Property Filial As String
    Public Property PrecoManual As Decimal
    Public Property CodigoClienteEnvialia As String
    Public Property CodigoClienteTipsa As String
    ''' <summary>
    ''' Declared without an access modifier, these properties are still Public, since that is the
    ''' default for a Property in a VB class.
    ''' </summary>
    Property DataEntregaInicial As Nullable(Of Date)
    Property DataEntregaFinal As Nullable(Of Date)
    Public Property GoExpressAccountCode As String
    Public Property CTTExpressoAuthenticationID As Nullable(Of Guid)
    Public Property CTTExpressoClientId As String
    Public Property CTTExpressoContractId As String
    Public Property CTTExpressoUserId As Nullable(Of Guid)
    Public Property FilialDestino As String
    Public Property Alertas As List(Of CartaPorteAlertaFaturacao)
    ''' <summary>
    ''' UPSCustosExpedicao is a Decimal like the other amounts and defaults to 0 when never set.
    ''' </summary>
    Public Property UPSCustosExpedicao As Decimal

End Class
End Namespace
