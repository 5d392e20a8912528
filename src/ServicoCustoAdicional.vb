' Plain record of text, flag and decimal fields, and nothing here checks that any minimum stays
' below its maximum.
Namespace Classes
Public Class ServicoCustoAdicional
    Public Property ServicoCustoAdicional As Int64
    Public Property Contem As Boolean
    Public Property CustoAdicional As String
    Public Property Descricao As String
    Public Property TipoCalculo As String
    Public Property ValorMinimo As Decimal
    Public Property ValorMaximo As Decimal
    Public Property Unidade As String
    ''' <summary>
    ''' The per-kg figures carry their own bounds, separate from ValorMinimo and ValorMaximo.
    ''' </summary>
    Public Property ValorKg As Decimal
    Public Property ValorKgMinimo As Decimal
    Public Property ValorKgMaximo As Decimal
    Public Property ValorGeral As Decimal

End Class
End Namespace
