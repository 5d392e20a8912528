' Plain data record linking a Pedido_Expedicao Guid and client reference to a CartaPorte, its
' date, a box number and a barcode.
Namespace Classes.Logistica
    Public Class PedidosExpedicaoCartaPorteCaixas
        Public Property Pedido_Expedicao As Guid
        Public Property RefereciaCliente As String
        Public Property CartaPorteData As Date
        Public Property CartaPorte As String
        Public Property NumeroCaixa As Short
        Public Property BarCode As String

    End Class

End Namespace
