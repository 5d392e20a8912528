' Pairs two Decimal values, with no validation or behaviour of its own.
Namespace Classes
Public Class PesoPreco
    Public Property Peso As Decimal
    Public Property Valor As Decimal
End Class
End Namespace
