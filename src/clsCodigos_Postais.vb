' Plain record pairing a country and postal code with a locality.
Namespace Classes
Public Class clsCodigos_Postais
    Public Property Pais As String

    Public Property Codigo_Postal As String

    Public Property Localidade As String

End Class
End Namespace
