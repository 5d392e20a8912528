' Pairs two strings; here CartaPorte is a String rather than a Guid or Integer.
Namespace Classes
Public Class CartaPorteReferencia

    Public Property CartaPorte As String
    Public Property Referencia As String

End Class
End Namespace
