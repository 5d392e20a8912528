Namespace Classes
''' <summary>
''' One line of identical packages. Peso and PesoV are per package, and the totals multiply them by
''' Volumes.
''' </summary>
Public Class CotacaoValorVolumes
#Region "Properties"
    ''' <summary>
    ''' Grupo no qual se divide a fatura
    ''' </summary>
    ''' <returns>pfc.Servico</returns>
    Public Property Servico() As String                 'pfc.Servico
    ''' <summary>
    ''' Número de identicas do volume, representado por número N
    ''' </summary>
    ''' <returns>pfc.Volumes</returns>
    Public Property Volumes As Int16                      'pfc.Volumes
    ''' <summary>
    ''' Peso Total dos volumes
    ''' </summary>
    ''' <returns>decimal</returns>
    Public Property Peso As Decimal                         'pfc.Peso
    ''' <summary>
    ''' Peso Volumétrico do Volume
    ''' </summary>
    ''' <returns>decimal</returns>
    Public Property PesoV As Decimal                         'pfc.PesoV
    ''' <summary>
    ''' Peso minimo do grupo para o volume em questão
    ''' Soma do peso Por volume
    ''' </summary>
    ''' <returns>decimal</returns>
    Public Property PesoTotal() As Decimal
        Get
            ' Peso 2.5 with Volumes 4 gives 10. Volumes left at 0 gives 0.
            Return Me.Peso * Me.Volumes
        End Get
        Set(value As Decimal)
            ' Volumes must be set first. With Volumes 0 the total is always 0 and Peso stays as it is.
            If Me.Volumes <> 0 Then Me.Peso = value / Me.Volumes
        End Set
    End Property
    ''' <summary>
    ''' Peso Vol minimo do grupo para o volume em questão
    ''' Soma do peso Vol por volume
    ''' </summary>
    ''' <returns>decimal</returns>
    Public Property PesoTotalV() As Decimal
        Get
            Return Me.PesoV * Me.Volumes
        End Get
        Set(value As Decimal)
            ' Same rule as PesoTotal.
            If Me.Volumes <> 0 Then Me.PesoV = value / Me.Volumes
        End Set
    End Property
    ''' <summary>
    ''' Dimensão C para análise
    ''' </summary>
    ''' <returns>decimal</returns>
    Public Property Comprimento As Decimal              'pt.C
    ''' <summary>
    ''' Dimensão L para análise
    ''' </summary>
    ''' <returns>decimal</returns>
    Public Property Largura As Decimal                  'pt.L
    ''' <summary>
    ''' Dimensão A para análise
    ''' </summary>
    ''' <returns>decimal</returns>
    Public Property Altura As Decimal                   'pt.A
    ''' <summary>
    ''' Valor cobrado considerando os volumes
    ''' </summary>
    ''' <returns>decimal</returns>
    Public Property Valor As Decimal                       'pr.i
    ''' <summary>
    ''' Erros no cálculo do valor
    ''' </summary>
    ''' <returns>string (varchar(255))</returns>
    Public Property Erros() As String                   'Validações de erros onforme os dados dos preços
    Public Property ValorMinimoVolume() As Decimal
    Public Property TotalVolumes() As Int16
#End Region
End Class
End Namespace
