' Groups search criteria: text filters, a date range, a list of service strings and a
' PaginacaoParametros object for paging.
Namespace Classes
Public Class PesquisaCartasPorte
    Public Property CartaPorte As String
    Public Property Referencia As String
    Public Property Cliente As String
    Public Property DataInicial As Date
    Public Property DataFinal As Date
    Public Property Estado As String
    Public Property Destinatario As String
    Public Property Empresa As String
    Public Property Filial As String
    ''' <summary>
    ''' Servicos is not initialised here, so it stays Nothing until a caller assigns a list.
    ''' </summary>
    Public Property Servicos As List(Of String)
    Public Property Paginacao As PaginacaoParametros
End Class
End Namespace
