' Flat record repeating the key fields of ServicoZona and ServicoPacotesPesos, but with
' non-nullable ids, a single Peso instead of a list, and decimal amounts.
Namespace Classes
Public Class ServicoZonaPacotePesos
    Public Property Servico As String
    Public Property ServicoNome As String
    Public Property ServicoZona As Int64
    Public Property Zona As String
    Public Property ZonaNome As String
    Public Property Tipo As String
    Public Property TipoNome As String
    Public Property ServicoPacote As Int64
    Public Property Pacote As String
    Public Property PacoteNome As String
    Public Property PrecoAdicional As Decimal
    Public Property ValorMinimoVolume As Decimal
    Public Property Peso As Decimal
    Public Property Valor As Decimal
End Class
End Namespace
