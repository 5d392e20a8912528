' Holds one contact person of a user, with role, name, email, phone and an active flag, identified
' by a Guid.
Namespace Classes
    Public Class UtilizadorContacto
        Public Property UtilizadorContacto As Guid
        Public Property Utilizador As String
        Public Property Funcao As String
        Public Property Nome As String
        Public Property Email As String
        Public Property Telefone As String
        Public Property Ativo As Boolean
    End Class
End Namespace
