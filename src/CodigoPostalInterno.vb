' Data holder linking a postal code string to Filial, Rota and Pais, with an Exclusao flag.
Namespace Classes
Public Class CodigoPostalInterno
    Public Property CodigoPostal As String
    ''' <summary>
    ''' Defaults to False when not set.
    ''' </summary>
    Public Property Exclusao As Boolean
    Public Property Filial As String
    Public Property Rota As String
    Public Property Pais As String
End Class
End Namespace
