' Record derived from clsBase with a RotaTipos value, text fields and a list left Nothing until
' assigned.
Namespace Classes
Public Class Rota
    Inherits clsBase
    Public Property Rota As String
    Public Property Tipo As RotaTipos
    Public Property Descricao As String
    Public Property Filial As String
    Public Property Estafeta As String
    Public Property EstafetaNome As String
    Public Property CodigosPostais As List(Of CodigoPostalInterno)
End Class
End Namespace
