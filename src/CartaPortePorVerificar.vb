' Holds one CartaPorte's package count, weight total, date and an initially empty list of
' PacoteVerificado entries.
Namespace Classes
Public Class CartaPortePorVerificar
    Public Property CartaPorte As String
    Public Property TotalPacotes As Integer
    Public Property TotalKgs As Decimal
    Public Property Data As DateTime
    Public Property Pacotes As New List(Of PacoteVerificado)
End Class
End Namespace
