' Maps a Pais to a Zona for a given Servico and Cliente. All four properties only read and write
' their private fields, with no validation. Strings that are never assigned remain Nothing.
Namespace Classes
Public Class clsZonas_Paises
    ''' <summary>
    ''' These backing fields are reached only through the matching properties below, so any rule
    ''' added to a setter covers every write.
    ''' </summary>
    Private _Servico As String
    Private _Zona As String
    Private _Pais As String
    Private _Cliente As String

    Public Property Servico As String
        Get
            Return _Servico
        End Get
        Set
            _Servico = Value
        End Set
    End Property

    Public Property Zona As String
        Get
            Return _Zona
        End Get
        Set
            _Zona = Value
        End Set
    End Property

    Public Property Pais As String
        Get
            Return _Pais
        End Get
        Set
            _Pais = Value
        End Set
    End Property

    Public Property Cliente As String
        Get
            Return _Cliente
        End Get
        Set
            _Cliente = Value
        End Set
    End Property
End Class
End Namespace
