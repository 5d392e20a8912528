' Plain record keyed by country and postal code, holding the matching Procedencia, Zona and
' Terminal values.
Namespace Classes
    Public Class clsMencad

        Public Property Pais As String
        Public Property Codigo_Postal As String
        Public Property Procedencia As String
        Public Property Zona As String
        Public Property Terminal As String

    End Class
End Namespace
