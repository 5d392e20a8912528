' Plain data holder for an account: its code, a description and a Principal flag.
Namespace Classes
Public Class ContaEnvialia
    Public Property Conta As String
    Public Property Descricao As String
    Public Property Principal As Boolean
End Class
End Namespace
