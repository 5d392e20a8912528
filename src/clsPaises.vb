' Country record holding its code and name, invoice and guide flags, a single-character VAT rule
' and an EU membership flag.
Namespace Classes
    Public Class clsPaises
        Public Property Pais As String
        Public Property Nome As String
        Public Property Factura As Boolean
        Public Property Guia As Boolean
        Public Property Regra_Iva As Char
        Public Property UE As Boolean
    End Class
End Namespace
