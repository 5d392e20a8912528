' Links a typed, described clsMorada address to an owning entity.
Namespace Classes
Public Class EntidadeMorada
    Inherits clsBase

    ''' <summary>
    ''' Not nullable, so it reads as Guid.Empty when never assigned.
    ''' </summary>
    Public Property Entidade As Guid
    Public Property Tipo As TiposMorada
    Public Property Descricao As String
    Public Property Morada As clsMorada
End Class
End Namespace
