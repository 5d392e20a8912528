Namespace Classes
Public Class PedidoCotacaoVolume
    Public Property Volumes As Short

    ''' <summary>
    ''' Peso de cada volume
    ''' </summary>
    Public Property Peso As Decimal

    ''' <summary>
    ''' Peso Total dos volumes
    ''' </summary>
    Public Property PesoTotal As Decimal
        Get
            Return Peso * Volumes
        End Get
        Set(ByVal value As Decimal)
            ' Set Volumes first, because zero throws DivideByZeroException. Rounding to cents
            ' drifts: a total of 10 over 3 gives 3.33, which reads back as 9.99.
            Peso = Math.Round(value / Volumes, 2)
        End Set
    End Property

    Public Property Comprimento As Decimal
    Public Property Largura As Decimal
    Public Property Altura As Decimal

    Public Property TipoVolume As String

End Class
End Namespace
