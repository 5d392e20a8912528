' Holds an account with a postal code, a country value and its name.
Namespace Classes
Public Class clsContaTerceiros
    Public Property Conta As String
    Public Property CodigoPostal As String
    Public Property Pais As String
    Public Property PaisNome As String
End Class
End Namespace
