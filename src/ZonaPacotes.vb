' Groups a zone's PacotePesos list with its code, name and Long service zone.
Namespace Classes
    Public Class ZonaPacotes
        Public Property Zona As String
        Public Property Nome As String
        Public Property ServicoZona As Long
        Public Property Pacotes As List(Of PacotePesos)
    End Class
End Namespace
