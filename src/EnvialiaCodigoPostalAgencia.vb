' Holds a postal code, an agency string and a date, with no logic.
Namespace Classes
Public Class EnvialiaCodigoPostalAgencia
    Public Property CodigoPostal As String
    Public Property Agencia As String
    Public Property Data As Date
End Class
End Namespace
