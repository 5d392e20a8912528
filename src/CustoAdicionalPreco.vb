' Holds one extra cost's pricing for a service: ids and names of both, a flat value, a per-kg
' value and two flags.
Namespace Classes
Public Class CustoAdicionalPreco

    Public Property ServicoCustoAdicional As Long
    Public Property Servico As String
    Public Property ServicoNome As String
    Public Property CustoAdicional As String
    Public Property CustoAdicionalNome As String
    Public Property Valor As Decimal
    Public Property ValorKg As Decimal
    Public Property ValorEspecial As Boolean
    Public Property Isento As Boolean

End Class
End Namespace
