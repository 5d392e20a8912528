' Flattens one order's history into a single row: identifiers, recipient, package count, service,
' state and an optional delivery date, plus its boxes.
Imports Classes.Logistica
Namespace Classes
Public Class PedidoExpedicaoHistorico
    Public Property Pedido_Expedicao As Guid
    Public Property Data As Date
    Public Property Pedido As Long
    Public Property Referencia As String
    Public Property NomeDestinatario As String
    Public Property PaisDestinatario As String
    ''' <summary>
    ''' Short caps the package count at 32767.
    ''' </summary>
    Public Property Total_Pacotes As Short
    Public Property Carta_Porte As String
    Public Property Servico As String
    Public Property Estado As String
    ''' <summary>
    ''' Holds Nothing when no delivery date is known.
    ''' </summary>
    Public Property DataEntrega As Nullable(Of Date)
    Public Property Seguimento_Observacoes As String
    Public Property Num_Carta_Porte_Ext As String
    Public Property ReferenciaCliente As String
    ''' <summary>
    ''' Stays Nothing until a list is assigned, because no initializer creates it.
    ''' </summary>
    Public Property Caixas As List(Of clsCaixa)
End Class
End Namespace
