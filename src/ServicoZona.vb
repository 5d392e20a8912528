' Holds a nullable id, text fields and two lists, of clsPaises and of strings, both Nothing until
' assigned.
Namespace Classes
Public Class ServicoZona
    Public Property ServicoZona As Nullable(Of Int64)
    Public Property Servico As String
    Public Property Zona As String
    Public Property ZonaNome As String
    Public Property Tipo As String
    Public Property Paises As List(Of clsPaises)
    Public Property CodigosPostais As List(Of String)
End Class
End Namespace
