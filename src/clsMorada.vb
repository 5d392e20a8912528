' Address record with an optional Guid identifier, whose text form summarises the name, postal
' code and city.
Namespace Classes
    Public Class clsMorada

        ''' <summary>
        ''' Holds Nothing when no identifier is assigned.
        ''' </summary>
        Public Property Morada As Nullable(Of Guid)
        Public Property Nome As String
        Public Property Contacto As String
        Public Property Telefone As String
        Public Property Telemovel As String
        Public Property Morada1 As String
        Public Property Morada2 As String
        Public Property CodigoPostal As String
        Public Property Cidade As String
        Public Property Pais As String
        Public Property Estado As String
        Public Property Email As String


        ''' <summary>
        ''' Produces "Nome - CodigoPostal Cidade", for example "Loja - 1000-001 Lisboa". Fields that
        ''' are Nothing format as empty text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return String.Format("{0} - {1} {2}", Nome, CodigoPostal, Cidade)
        End Function
    End Class
End Namespace
