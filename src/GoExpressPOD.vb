' Has the same four properties as GoExpressDAC, but the two types are separate and not
' interchangeable.
Namespace Classes
Public Class GoExpressPOD
    Public Property ID As Guid
    Public Property Link As String
    Public Property Carta_Porte As Integer
    Public Property Serie As String
End Class
End Namespace
