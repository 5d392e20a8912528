' Minimal code and name pair whose ToString returns Nome, so any text rendering shows the name
' rather than the code.
Namespace Classes
Public Class clsSimples
    Public Property Codigo As String
    Public Property Nome As String
    Public Overrides Function ToString() As String
        Return Nome
    End Function

    Public Sub New()
    End Sub

    Public Sub New(umCodigo As String, umNome As String)
        Codigo = umCodigo
        Nome = umNome
    End Sub
End Class
End Namespace
