' Account entry with a description and a Principal Boolean that defaults to False.
Namespace Classes
Public Class ContaGoExpress
    Public Property Conta As String
    Public Property Descricao As String
    Public Property Principal As Boolean
End Class
End Namespace
