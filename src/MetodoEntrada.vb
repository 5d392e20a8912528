Namespace Classes
''' <summary>
''' Plain data holder with one auto-implemented string property, initially Nothing.
''' </summary>
Public Class MetodoEntrada
    Public Property Metodo As String
End Class
End Namespace
