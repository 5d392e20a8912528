' Plain property bag for one additional cost, with strings describing it, decimal limits and
' per-kilogram values, and a Boolean flag; it performs no calculation.
Option Explicit On
Option Strict On

Namespace Classes
Public Class clsCustosAdicionais
    Property CustoAdicional As String
    Property Descricao As String
    ''' <summary>
    ''' Free-form string, so no set of calculation types is enforced here.
    ''' </summary>
    Property TipoCalculo As String
    ''' <summary>
    ''' Decimal defaults to 0 when unset, as do the other amounts.
    ''' </summary>
    Property ValorMinino As Decimal
    Property ValorMaximo As Decimal
    Property Categoria As String
    Property AplicaTaxaCombustivel As Boolean
    Property Unidade As String
    Property ValorKg As Decimal
    Property ValorKgMinimo As Decimal
    Property ValorKgMaximo As Decimal
    Property ValorGeral As Decimal
End Class
End Namespace
