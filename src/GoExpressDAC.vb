' Holds a Guid, a link string, an integer Carta_Porte and a series string.
Namespace Classes
Public Class GoExpressDAC
    Public Property ID As Guid
    Public Property Link As String
    Public Property Carta_Porte As Integer
    Public Property Serie As String
End Class
End Namespace
