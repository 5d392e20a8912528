' Pairs a Zona code with its Descricao text.
Namespace Classes
Public Class clsZonas
    Public Property Zona As String
    Public Property Descricao As String
End Class
End Namespace
