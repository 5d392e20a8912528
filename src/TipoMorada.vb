' Lookup pair of an Integer Tipo code and its Descricao.
Namespace Classes
Public Class TipoMorada
    Public Property Tipo As Integer
    Public Property Descricao As String

End Class
End Namespace
