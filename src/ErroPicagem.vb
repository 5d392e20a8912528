' Pairs an error message with a barcode; neither value is validated.
Namespace Classes
Public Class ErroPicagem
    Public Property Erro As String
    Public Property BarCode As String
End Class
End Namespace
