Namespace Classes
''' <summary>
''' Holds one extra-cost line of a quote. Nothing here applies ValorMinimo or ValorMaximo, checks
''' that the minimum does not exceed the maximum, or adds the fuel surcharge. ValorAEnviar,
''' ValorFinalSemTxComb and ValorFinal are all set by the caller. Every decimal defaults to zero, so
''' an unset bound reads as 0, not as no bound.
''' </summary>
Public Class CotacaoValorCustoExtra
#Region "Properties"
    ''' <summary>
    ''' Grupo no qual se divide a fatura
    ''' </summary>
    ''' <returns>GrupoFatura.ID</returns>
    Public Property Servico() As String
    ''' <summary>
    '''  Identificação do custo extra
    ''' </summary>
    ''' <returns>CustoAdicional.ID</returns>
    Public Property CustoAdicional() As String
    ''' <summary>
    ''' Descrição do custo extra
    ''' </summary>
    ''' <returns>CustoAdicional.Descricao</returns>
    Public Property Descricao() As String      'CustoAdicional.Descricao
    ''' <summary>
    '''      Tipo de cálculo para o custo extra, pode ser Único ou por Kg.
    ''' </summary>
    ''' <returns>CustoAdicional.Tipo</returns>
    Public Property TipoCalculo() As String      'CustoAdicional.Tipo
    ''' <summary>
    ''' Valor mínimo a debitar para custos extra por Kg
    ''' </summary>
    ''' <returns>decimal</returns>
    Public Property ValorMinimo() As Decimal         'ce.ValorMinimo
    ''' <summary>
    ''' Valor máximo a debitar para custos extra por Kg
    ''' </summary>
    ''' <returns>decimal</returns>
    Public Property ValorMaximo() As Decimal         'ce.ValorMaximo
    ''' <summary>
    ''' Valor inicial do custo extra
    ''' </summary>
    ''' <returns>decimal</returns>
    Public Property Valor() As Decimal             'ce.Valor  ValorMaximo
    ''' <summary>
    ''' Valor acumulado para faturar
    ''' </summary>
    ''' <returns>decimal</returns>
    Public Property ValorAEnviar() As Decimal       'cd.Valor antes de ser aplicada a tx de combustivel
    ''' <summary>
    ''' Valor do custo extra sem incidência da taxa de Combustível
    ''' </summary>
    ''' <returns>decimal</returns>
    Public Property ValorFinalSemTxComb() As Decimal 'Valor antes de aplicar a tx de combustivel. Se a tx de combustivel esta ativa será o mesmo que ValorFinal
    ''' <summary>
    ''' Valor final do custo extra a aplicar na fatura
    ''' </summary>
    ''' <returns>decimal</returns>
    Public Property ValorFinal() As Decimal
    ''' <summary>
    '''       Taxa de combustível incide neste custo extra
    ''' </summary>
    ''' <returns>bool</returns>
    Public Property AplicaTaxaCombustivel() As Boolean         'CustoAdicional.IrADespacho
#End Region

End Class
End Namespace
