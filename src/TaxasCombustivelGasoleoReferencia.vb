' Groups a TaxaCombustivel list and one reference decimal under a single Data, and the list stays
' Nothing until it is assigned.
Namespace Classes
Public Class TaxasCombustivelGasoleoReferencia
    Public Property Data As Date
    Public Property Taxas As List(Of TaxaCombustivel)
    Public Property ValorGasoleoReferencia As Decimal
End Class
End Namespace
