' Describes one record built on clsBase and linked to a clsCartas_Porte both by Guid key and by
' object reference. It also holds a type, a packaging type, Decimal amounts, closing details and a
' list of attachments.
Namespace Classes
Public Class Reclamacao
    Inherits clsBase

    Public Property Id As System.Guid
    ''' <summary>
    ''' CartaPorteId and CartaPorte are set independently; nothing here keeps the key and the object
    ''' in step, and the same holds for TipoId and Tipo.
    ''' </summary>
    Public Property CartaPorteId As Guid
    Public Property CartaPorte As clsCartas_Porte
    Public Property Numero As String
    Public Property TipoId As Short
    Public Property Tipo As Classes.TipoReclamacao
    Public Property Descricao As String
    Public Property DescricaoMercadoria As String
    ''' <summary>
    ''' TipoEmbalagemId is a String, unlike the Short TipoId, so it must match the key type used by
    ''' clsTipos_Pacote.
    ''' </summary>
    Public Property TipoEmbalagemId As String
    Public Property TipoEmbalagem As clsTipos_Pacote
    Public Property PesoDanificado As Decimal
    Public Property ValorMercadoria As Decimal
    Public Property ValorMercadoriaDanificada As Decimal
    Public Property AnaliseCausa As String
    Public Property ValorOperador As Decimal
    Public Property FaturaOperador As String
    Public Property ValorCliente As Decimal
    Public Property FaturaCliente As String
    ''' <summary>
    ''' The dates and Contacto are nullable, so Nothing means not set, whereas the Decimal amounts
    ''' default to zero.
    ''' </summary>
    Public Property DataFecho As Date?
    Public Property ObservacoesFecho As String
    Public Property Estado As Classes.ReclamacaoEstados
    Public Property Contacto As Guid?
    Public Property CartaPorteReposicao As String
    Public Property Operador As String
    Public Property OperadorNome As String
    Public Property Data As Date?
    ''' <summary>
    ''' Anexos is not initialised, so it is Nothing until a caller assigns a list.
    ''' </summary>
    Public Property Anexos As List(Of Classes.ReclamacaoAnexo)
    Public Property CartaPorteDevolucao As String
    Public Property ProcessoOperador As String
End Class
End Namespace
