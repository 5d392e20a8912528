Namespace Classes
''' <summary>
''' Holds the fields of one record as plain settable properties and derives two day-first display
''' strings from its dates. The text properties are computed from Data_Entrada and
''' Data_Entrega_Cliente on each read, so they always follow the current values and need no set-up
''' call.
''' </summary>
Public Class clsCarta_Porte_CODs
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
    Public Property Meio_Pagamento_Entrada As String
    Public Property Meio_Pagamento_Saida As String
    Public Property Caso As Boolean
    Public Property Observacoes As String
    Public Property Documento_Assinado As Boolean
    Public Property Data_Entrega_Cliente As Date
    Public Property Assinatura As String
    Public Property Observacoes_Pagamento As String
    Public Property Num_Carta_Porte_Ext As String
    ''' <summary>
    ''' Nullable, so a record may carry no ID_Envio, whereas the Date and Boolean properties cannot
    ''' be Nothing and start at their type defaults.
    ''' </summary>
    Public Property ID_Envio As Guid?
    Public Property FilialDestino As String
    ''' <summary>
    ''' Has no backing field, so later changes to Data_Entrada show up on the next read.
    ''' </summary>
    Public ReadOnly Property Data_Entrada_Texto As String
        Get
            ' #12:00:00 AM# is the default Date value, so a never-set date shows as an empty
            ' string rather than a year-1 date.
            If Me.Data_Entrada = #12:00:00 AM# Then
                Return ""
            End If
            ' Day and month are zero-padded and dash-separated, day first.
            Return Me.Data_Entrada.ToString("dd-MM-yyyy")
        End Get
    End Property
    ''' <summary>
    ''' Applies the same rule to Data_Entrega_Cliente: unset gives an empty string, and day 5 of
    ''' month 3 gives 05-03 followed by the year.
    ''' </summary>
    Public ReadOnly Property Data_Entrega_Cliente_Texto As String
        Get
            If Me.Data_Entrega_Cliente = #12:00:00 AM# Then
                Return ""
            End If
            Return Me.Data_Entrega_Cliente.ToString("dd-MM-yyyy")
        End Get
    End Property
End Class
End Namespace
