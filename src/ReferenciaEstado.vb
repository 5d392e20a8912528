' Ties a reference to a Carta_Porte Guid, an integer number and a series, plus a Short state code
' and its text.
Namespace Classes
Public Class ReferenciaEstado
    Public Property Referencia As String
    Public Property Carta_Porte_ID As Guid
    Public Property Carta_Porte As Integer
    Public Property Serie As String
    Public Property EstadoID As Short
    Public Property Estado As String
End Class
End Namespace
