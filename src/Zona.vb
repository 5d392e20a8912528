' Pairs a zone code with its description.
Namespace Classes
    Public Class Zona
        Public Property Zona As String
        Public Property Descricao As String
    End Class
End Namespace
