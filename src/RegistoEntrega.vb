' Plain data holder pairing a CartaPorte with Assinatura, POD, a date and an Operador.
Namespace Classes
Public Class RegistoEntrega
    Public Property CartaPorte As String
    Public Property Assinatura As String
    Public Property POD As String
    Public Property Data As Date
    Public Property Operador As String
End Class
End Namespace
