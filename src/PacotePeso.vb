' Pairs a package identifier with a single decimal weight.
Namespace Classes
Public Class PacotePeso
    Public Property Pacote As String
    Public Property Peso As Decimal
End Class
End Namespace
