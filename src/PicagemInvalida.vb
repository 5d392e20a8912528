' Holds a barcode, an operator and a Date, with no behaviour.
Namespace Classes
Public Class PicagemInvalida
    Public Property Barcode As String
    Public Property Operador As String
    Public Property Data As Date
End Class
End Namespace
