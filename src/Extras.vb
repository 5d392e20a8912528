' Holds one code string and its description as plain properties.
Namespace Classes
Public Class Extras
    Public Property Extra As String
    Public Property Descricao As String
End Class
End Namespace
