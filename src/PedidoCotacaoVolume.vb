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
            ' Set Volumes first: with zero volumes the total is always 0 and Peso stays as it is.
            If Volumes <> 0 Then Peso = value / Volumes
        End Set
    End Property

    Public Property Comprimento As Decimal
    Public Property Largura As Decimal
    Public Property Altura As Decimal

    Public Property TipoVolume As String

End Class
End Namespace
