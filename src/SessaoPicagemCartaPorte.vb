' Data record for one carta porte in a session, holding identifier, recipient, service and amount
' fields plus its SessaoPicagemCaixa entries, whose count Picados reports.
Namespace Classes
Public Class SessaoPicagemCartaPorte
    Public Property Sessao As String
    Public Property CartaPorte As String
    Public Property Serie As String
    Public Property Carta_Porte As Integer
    Public Property Data As Date
    Public Property Cliente As String
    Public Property Destinatario As String
    Public Property Destino As String
    ''' <summary>
    ''' Starts as an empty list, so Picados is 0 until entries are added.
    ''' </summary>
    Public Property Caixas As New List(Of SessaoPicagemCaixa)
    Public Property TotalVolumes As Short
    Public Property Servico As String
    Public Property CartaPorteExt As String
    Public Property Peso As Decimal
    Public Property MoradaDestinatario As String
    Public Property PaisDestinatario As String
    Public Property Observacoes As String
    Public Property ContraReembolso As Decimal
    Public Property ServicoExterno As String
    Public Property ServicoExternoEmpresa As String

    ''' <summary>
    ''' Computed from Caixas, not stored; gives 0 if Caixas was set to Nothing, and 3 when it holds
    ''' three entries.
    ''' </summary>
    Public ReadOnly Property Picados As Integer
        Get
            Return If(Caixas Is Nothing, 0, Caixas.Count)
        End Get
    End Property

End Class
End Namespace
