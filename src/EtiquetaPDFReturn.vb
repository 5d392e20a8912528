' Plain data holder that carries a file, a FormatoEtiqueta format, an orientation flag, a Preview
' flag that starts as False, a name and a copy count.
Namespace Classes
Public Class EtiquetaPDFReturn
    Public Property File As String
    Public Property Format As FormatoEtiqueta
    Public Property Landscape As Boolean
    Public Property Preview As Boolean = False
    Public Property Nome As String
    Public Property Copias As Integer
End Class
End Namespace
