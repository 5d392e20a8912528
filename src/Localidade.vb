' Pairs a locality name with its postal code, both as strings.
Namespace Classes
Public Class Localidade

    Public Property Localidade As String
    Public Property CodigoPostal As String

End Class
End Namespace
