' Holds one user option: whether the user has it, its code, description and value.
Namespace Classes
    Public Class UtilizadorOpcao
        Public Property Possui As Boolean
        Public Property Opcao As String
        Public Property Descricao As String
        Public Property Valor As Decimal
    End Class
End Namespace
