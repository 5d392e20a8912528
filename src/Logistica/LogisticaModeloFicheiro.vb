' Three plain string properties, Tipo, Modelo and Descricao, with no logic.
Namespace Classes.Logistica
Public Class LogisticaModeloFicheiro
    Public Property Tipo As String
    Public Property Modelo As String
    Public Property Descricao As String
End Class
End Namespace
