' Links one Zona string to one Cliente string.
Namespace Classes
Public Class clsZona_Clientes

    Public Property Zona As String
    Public Property Cliente As String
End Class
End Namespace
