' Pairs a one-character TipoDestinatario code with its description text.
Namespace Classes
Public Class clsTiposDestinatario
    Property TipoDestinatario As Char
    Property Descricao As String
End Class
End Namespace
