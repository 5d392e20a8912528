' Adds flat contact and location strings on top of every inherited Entidade property.
Namespace Classes
Public Class EntidadeLista
    Inherits Entidade

    Public Property Telefone As String
    Public Property Telemovel As String
    Public Property Email As String

    ''' <summary>
    ''' Stored alongside the inherited Filial string, with no link kept between them.
    ''' </summary>
    Public Property FilialNome As String
    Public Property CodigoPostal As String
    Public Property Cidade As String
End Class
End Namespace
