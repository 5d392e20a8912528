' Holds one date with a description; nothing here enforces unique dates.
Namespace Classes
Public Class Feriado
    Public Property Dia As Date
    Public Property Descricao As String
End Class
End Namespace
