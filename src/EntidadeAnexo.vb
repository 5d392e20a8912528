' Attachment record that adds an owning entity identifier and a type string.
Namespace Classes
Public Class EntidadeAnexo
    Inherits Anexo

    ''' <summary>
    ''' Nullable, so the attachment may not be linked to an entity.
    ''' </summary>
    Public Property Entidade As Guid?
    Public Property Tipo As String
End Class
End Namespace
