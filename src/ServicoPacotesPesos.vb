' Holds a nullable id, text keys and a decimal list that starts as Nothing.
Namespace Classes
Public Class ServicoPacotesPesos
    Public Property ServicoPacote As Nullable(Of Int64)
    Public Property Servico As String
    Public Property Pacote As String
    Public Property PacoteNome As String
    Public Property Pesos As List(Of Decimal)
End Class
End Namespace
