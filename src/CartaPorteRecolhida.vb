' Data holder that groups one record's header fields with two lists: error strings in Erros and
' CartaPorteRecolhidaPacote entries in Volumes.
Namespace Classes
Public Class CartaPorteRecolhida
    Public Property ID As Guid
    Public Property Serie As String
    Public Property Carta_Porte As Integer
    Public Property NomeRemetente As String
    Public Property NomeDestinatario As String

    Public Property CidadeDestinatario As String
    Public Property CodigoPostalDestinatario As String
    Public Property PaisDestinatario As String
    Public Property Servico As String
    Public Property Estado As String
    Public Property Total_Kgs As Decimal
    Public Property Total_Pacotes As Short
    ''' <summary>
    ''' DateTime is a value type, so an unset date reads as DateTime.MinValue rather than Nothing.
    ''' </summary>
    Public Property Data As DateTime
    Public Property DataInicial As DateTime

    Public Property EstafetaInicial As String
    Public Property DataFinal As DateTime

    Public Property EstafetaFinal As String
    Public Property Localizacao As String
    ''' <summary>
    ''' Neither list is created here, so Erros and Volumes stay Nothing until a caller assigns a
    ''' list.
    ''' </summary>
    Public Property Erros As List(Of String)
    Public Property Volumes As List(Of CartaPorteRecolhidaPacote)

End Class
End Namespace
