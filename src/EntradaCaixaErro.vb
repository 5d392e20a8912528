' Pairs a barcode string with an error message text.
Namespace Classes
Public Class EntradaCaixaErro
    Public Property CodigoBarras As String
    Public Property Erro As String
End Class
End Namespace
