' Holds one record: identifier, operator text, date, vehicle text, integer count and Boolean flag.
Namespace Classes
Public Class RegistoUsoViatura
    Public Property ID As Long
    Public Property Operador As String
    Public Property Data As Date
    Public Property Viatura As String
    Public Property KMs As Integer
    Public Property Inicio As Boolean
End Class
End Namespace
