' Package pricing record; unlike the other lists here, Pesos is not initialised and stays Nothing
' until assigned.
Namespace Classes
Public Class PacotePesos
    Public Property Pacote As String
    Public Property Nome As String
    Public Property PrecoAdicional As Decimal
    Public Property ValorMinimoVolume As Decimal
    Public Property ServicoPacote As Long
    Public Property Pesos As List(Of PesoPreco)
End Class
End Namespace
