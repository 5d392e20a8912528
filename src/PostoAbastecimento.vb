' Pairs a Short number with a name string; no logic attached.
Namespace Classes
Public Class PostoAbastecimento
    Public Property Posto As Short
    Public Property Nome As String
End Class
End Namespace
