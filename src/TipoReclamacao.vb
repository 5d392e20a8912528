' Lookup pair of a Short Tipo code and its Descricao.
Namespace Classes
Public Class TipoReclamacao
    Public Property Tipo As Short
    Public Property Descricao As String
End Class
End Namespace
