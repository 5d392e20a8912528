' Holds one customer record as plain auto-properties: mostly strings, plus a Date and a Boolean
' flag, with no validation or behavior.
Namespace Classes
Public Class clsRegisto_Clientes
    Property ID As String
    Property Nome As String
    Property Morada As String
    Property CodigoPostal As String
    Property Localidade As String
    Property Pais As String
    Property Telefone As String
    Property email As String
    Property Contacto As String
    Property Data As Date
    Property NIF As String
    Property Particular As Boolean

End Class
End Namespace
