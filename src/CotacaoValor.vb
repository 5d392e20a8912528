Namespace Classes
''' <summary>
''' Holds one service's quote result. No property is computed here: Valor, ValorFinal and ValorTotal
''' are whatever the caller sets, so changing how the fuel surcharge or extras apply means changing
''' the filling code, not this class. Extras and Volumes start as Nothing and must be assigned
''' before iterating. NVolumes and Peso are stored separately and are never checked against the
''' Volumes list.
''' </summary>
Public Class CotacaoValor
#Region "Properties"
    ''' <summary>
    ''' Grupo no qual se divide a fatura
    ''' </summary>
    ''' <returns>GrupoFatura.ID</returns>
    Public Property Servico() As String
    ''' <summary>
    '''  Nome do grupo
    ''' </summary>
    ''' <returns>GrupoFatura.Nome</returns>
    Public Property Nome() As String             'GrupoFatura.Codigo
    ''' <summary>
    ''' Modo como o cliente é faturado, em encomendas (auto) ou em adiantamento (pre)
    ''' </summary>
    ''' <returns>PessoaCliente.MododeFacturacao</returns>
    Public Property Cliente() As String   'Cliente.Modo
    ''' <summary>
    ''' Modo de faturação, podendo ser encomendas ou adiantamentos
    ''' </summary>
    ''' <returns>PessoaCliente.MododeFacturacao</returns>
    Public Property ModoFaturacao() As String   'Cliente.Modo
    ''' <summary>
    ''' Numero de Volumes a cotar
    ''' </summary>
    ''' <returns>int</returns>
    Public Property NVolumes As Integer
    ''' <summary>
    ''' Soma total dos pesos dos volumes
    ''' </summary>
    ''' <returns>decimal</returns>
    Public Property Peso As Decimal
    ''' <summary>
    ''' Valor cobrado a imprimir na fatura
    ''' </summary>
    ''' <returns>decimal</returns>
    Public Property Valor() As Decimal
    ''' <summary>
    ''' Erros nos dados a cobrar com este serviço
    ''' </summary>
    ''' <returns>string (varchar(255))</returns>
    Public Property Erros() As String
    ''' <summary>
    ''' Tabela geral a utilizar
    ''' </summary>
    ''' <returns>string</returns>
    Public Property TabelaGeral() As String
    ''' <summary>
    '''  Taxa de combustível a aplicar sobre o valor total (em %)
    ''' </summary>
    ''' <returns>decimal</returns>
    Public Property TaxaCombustivel as Decimal
    ''' <summary>
    ''' Valor final, com Taxa de combustível e outros custos adicionais configurados pelo admin
    ''' </summary>
    ''' <returns>decimal</returns>
    Public Property ValorFinal() As Decimal
    ''' <summary>
    ''' Valor total de todos os serviços
    ''' </summary>
    ''' <returns>decimal</returns>
    Public Property ValorTotal() As Decimal
    ''' <summary>
    ''' Serviço efetua entrega
    ''' </summary>
    ''' <returns>bool</returns>
    Public Property TemServico() As Boolean
    ''' <summary>
    ''' Lista de custos extra para o serviço
    ''' </summary>
    ''' <returns>List(Of CotacaoValorCustoExtra)</returns>
    Public Property Extras As List(Of CotacaoValorCustoExtra)
    ''' <summary>
    ''' Lista de volumes a cotar
    ''' </summary>
    ''' <returns>List(Of CotacaoValorVolumes)</returns>
    Public Property Volumes As List(Of CotacaoValorVolumes)
#End Region
End Class
End Namespace
