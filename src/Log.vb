' Holds one log entry: Guid id, operator, date, type and free-text details.
Namespace Classes
Public Class Log

    Public Property ID As Guid
    Public Property Operador As String
    Public Property Data As Date
    Public Property Tipo As String
    Public Property Detalhes As String

End Class
End Namespace
