' Auto-property data holder with no logic; its amounts are Decimal, which keeps exact base-10
' values.
Namespace Classes
Public Class CartaPorteExtra
    ''' <summary>
    ''' Nullable, so an instance can exist without any linked Guid.
    ''' </summary>
    Public Property CartaPorte As Guid?
    Public Property Extra As String
    Public Property Descricao As String
    Public Property Valor As Decimal
    Public Property ValorFornecedor As Decimal
    Public Property TaxaCombustivel As Decimal
    Public Property Operador As String
    Public Property Quantidade As Short

End Class
End Namespace
