' Holds a Pacote code, its description and a separate Codigo_UPS string.
Namespace Classes
Public Class clsTipos_Pacote
    Public Property Pacote As String
    Public Property Descricao As String
    Public Property Codigo_UPS As String
End Class
End Namespace
