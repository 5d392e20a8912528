' String-coded Tipo with Descricao and a Zonas list that starts as Nothing.
Namespace Classes
Public Class TipoZona
    Public Property Tipo As String
    Public Property Descricao As String
    Public Property Zonas As List(Of ZonaPacotes)
End Class
End Namespace
