' Holds one Carta_Porte row with its Serie, names, values, dates and flags, and a Selecionada flag
' that clsCliente_Carta_Porte_DACs can set for a whole group at once. Two read-only properties
' turn the entry date and the client delivery date into dd-MM-yyyy text. Each returns an empty
' string when its date was never set.
Namespace Classes
Public Class clsCarta_Porte_DACs
    Public Property Selecionada As Boolean
    Public Property Carta_Porte As Integer
    Public Property Serie As String
    Public Property Data As Date
    Public Property Nome As String
    Public Property NomeRemetente As String
    Public Property NomeDestinatario As String
    Public Property CidadeDestinatario As String
    Public Property Valor As Decimal
    Public Property Data_Entrada As Date
    Public Property Caso As Boolean
    Public Property Observacoes As String
    Public Property Documento_Assinado As Boolean
    Public Property Data_Entrega_Cliente As Date
    Public Property Assinatura As String
    Public Property Observacoes_Pagamento As String
    Public Property DAC As String
    Public Property ID_Envio As Guid?

    Public ReadOnly Property Data_Entrada_Texto As String
        Get
            ' A Date that was never assigned holds DateTime.MinValue, so that value means no date
            ' and gives an empty string rather than a formatted minimum date.
            If Data_Entrada = DateTime.MinValue Then Return ""
            Return Data_Entrada.ToString("dd-MM-yyyy")
        End Get
    End Property

    Public ReadOnly Property Data_Entrega_Cliente_Texto As String
        Get
            ' The same MinValue check applies here, so a missing delivery date shows as empty
            ' text.
            If Data_Entrega_Cliente = DateTime.MinValue Then Return ""
            Return Data_Entrega_Cliente.ToString("dd-MM-yyyy")
        End Get
    End Property
End Class
End Namespace
