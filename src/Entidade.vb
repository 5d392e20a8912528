' Data holder for one entity record that adds only auto-implemented properties to clsBase and has
' no logic of its own. It groups identity, addresses, meetings, attachments, prices, services,
' carrier accounts, users, invoicing options and collection routes.
Namespace Classes
Public Class Entidade
    Inherits clsBase

    ''' <summary>
    ''' Nullable, so an instance can exist before an identifier is assigned.
    ''' </summary>
    Public Property Entidade As Guid?
    Public Property Tipo As TiposEntidade
    Public Property Codigo As String
    Public Property Nome As String
    Public Property NIF As String
    Public Property SetorAtividade As String
    Public Property Concorrencia As String
    Public Property Notas As String
    Public Property Filial As String
    Public Property Comercial As Guid?
    ''' <summary>
    ''' The single Morada and the Moradas list are separate properties, and nothing here keeps them
    ''' consistent.
    ''' </summary>
    Public Property Morada As EntidadeMorada
    ''' <summary>
    ''' List properties start as Nothing until assigned, so callers must check before iterating or
    ''' adding.
    ''' </summary>
    Public Property Moradas As List(Of EntidadeMorada)
    Public Property AreasNegocio As List(Of String)
    Public Property Reunioes As List(Of Reuniao)
    ''' <summary>
    ''' Unlike DataEntrega, Data is not nullable and reads as Date.MinValue if never set.
    ''' </summary>
    Public Property Data As Date
    Public Property PropostasApresentadas As String
    Public Property MetodoEntrada As String
    Public Property MetodoEntradaDescricao As String
    Public Property Tabelas As List(Of EntidadeAnexo)
    Public Property TabelasValores As List(Of EntidadeServicoPrecos)
    Public Property Servicos As List(Of clsClienteServico)
    Public Property ContasExternas As EntidadeContaExterna

    Public Property Operador As String
    Public Property Site As String

    Public Property Utilizadores As List(Of clsUtilizadores)

    Public Property EnvioFaturaAutomaticaEmails As String
    Public Property EnvioFaturaAutomaticaExcel As Boolean
    Public Property EnvioFaturaPapel As Boolean
    Public Property RecolhaFema As Boolean
    Public Property GoExpressConta As String
    Public Property CTTExpressoConta As String
    Public Property NotasApoioCliente As String
    Public Property CTTExpressoCentro As String
    Public Property FichaDataBase As DataBaseFicha

    Public Property LinksDataBase As List(Of String)

    Public Property RotaRecolha As String
    Public Property RotaEntrega As String
    Public Property DataEntrega As Date?
    Public Property DiasRecolha As List(Of UtilizadorDiaRecolha)

    ''' <summary>
    ''' Nullable Boolean with three states: True, False, or Nothing when unknown.
    ''' </summary>
    Public Property Particular As Boolean?
    Public Property Situacao As String

    Public Property ZonaComercial As String
End Class
End Namespace
