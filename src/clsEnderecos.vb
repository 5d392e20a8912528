' Plain client address record with one computed rule: the state value is exposed only for United
' States or Canada addresses.
Namespace Classes
    Public Class clsEnderecos

        Public Property ID_Endereco As String
        Public Property Cliente As String
        Public Property Codigo As String
        Public Property Nome As String
        Public Property Contacto As String
        Public Property Telefone As String
        Public Property Morada1 As String
        Public Property Morada2 As String
        Public Property CodigoPostal As String
        Public Property Cidade As String
        Public Property Pais As String
        Public Property Email As String

        Private _USA_Estado As String

        ''' <summary>
        ''' The getter returns the stored state only when Pais is exactly "US" or "CA", and the
        ''' comparison is case-sensitive. Otherwise it returns an empty string, so Pais "PT" yields
        ''' "" even after a state was set.
        ''' </summary>
        Public Property USA_Estado As String
            Get
                If Pais = "US" OrElse Pais = "CA" Then
                    Return _USA_Estado
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                ' The setter stores the value whatever Pais holds, so a later change of Pais to
                ' "US" or "CA" makes the earlier value visible again.
                _USA_Estado = value
            End Set
        End Property

        Public Property PaisNome As String

        Public Property EstadoNome As String

    End Class


End Namespace
