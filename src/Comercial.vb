' Holds a code and a name as two plain strings.
Namespace Classes
Public Class Comercial
    Public Property Comercial As String
    Public Property Nome As String
End Class
End Namespace
