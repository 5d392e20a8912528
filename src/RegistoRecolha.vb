' Holds one record as five text properties and a date, with no logic.
Namespace Classes
Public Class RegistoRecolha
    Public Property Recolha As String
    Public Property Estado As String
    Public Property Observacoes As String
    Public Property POD As String
    Public Property Data As Date
    Public Property Operador As String
End Class
End Namespace
