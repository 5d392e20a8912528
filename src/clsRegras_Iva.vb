' Plain holder of a one-character code, description and IVA text.
Namespace Classes
Public Class clsRegras_Iva
    Property Codigo As Char
    Property Descricao As String
    Property IVA As String
End Class
End Namespace
