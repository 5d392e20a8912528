' Extends Anexo with a nullable Guid named Reclamacao plus number and operator strings.
Namespace Classes
Public Class ReclamacaoAnexo
    Inherits Anexo

    Public Property Reclamacao As Guid?
    Public Property Numero As String
    Public Property Operador As String
End Class
End Namespace
