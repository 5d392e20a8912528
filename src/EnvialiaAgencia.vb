' Plain data holder for an Envialia agency's code, name, route and date.
Namespace Classes
Public Class EnvialiaAgencia
    Public Property Agencia As String
    Public Property Nome As String
    Public Property Rota As String
    Public Property Data As Date
End Class
End Namespace
