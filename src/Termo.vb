' Data record pairing a Versao string with its Termos text.
Namespace Classes
Public Class Termo
    Public Property Versao As String
    Public Property Termos As String

End Class
End Namespace
