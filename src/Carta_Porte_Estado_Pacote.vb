' Plain data record tying an Estado to one ID_Volume of a Carta_Porte.
Namespace Classes
Public Class Carta_Porte_Estado_Pacote
#Region "Proriedades"
    Property Carta_Porte As String
    Property Estado As String
    Property ID_Volume As String
#End Region
End Class
End Namespace
