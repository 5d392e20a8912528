' Pairs an integer Permissao code with its Descricao text.
Namespace Classes
Public Class PermissaoSistema
    Public Property Permissao As Integer
    Public Property Descricao As String

End Class
End Namespace
