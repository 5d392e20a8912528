' Groups the CartaPortePorVerificar records of one client; the list starts empty rather than
' Nothing.
Namespace Classes
Public Class ClientesPorVerificar
    Public Property Cliente As String
    Public Property CartasPorte As New List(Of CartaPortePorVerificar)
End Class
End Namespace
