' Plain record with an integer Id, a Matricula, a Tipo, an integer Kms count, a date and a decimal
' Valor.
Namespace Classes
Public Class ManutencaoViatura
    Public Property Id As Integer
    Public Property Matricula As String
    Public Property Tipo As String
    Public Property Kms As Integer
    Public Property Data As Date
    Public Property Valor As Decimal

End Class
End Namespace
