' Shares ReferenciaEstado's first four properties but carries a tracking string instead of a
' state.
Namespace Classes
Public Class ReferenciaTracking
    Public Property Referencia As String
    Public Property Carta_Porte_ID As Guid
    Public Property Carta_Porte As Integer
    Public Property Serie As String
    Public Property Tracking As String
End Class
End Namespace
