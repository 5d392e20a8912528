' Single-field holder wrapping one Metodo string.
Namespace Classes
Public Class MetodoPagamento
    Public Property Metodo As String
End Class
End Namespace
