' Says who pays the carriage, stored as Short: sender 1, recipient 2, third party 3.
Namespace Classes
    Public Enum PagamentoPortesTipo As Short
        Remetente = 1
        Destinatário
        Terceiro
    End Enum
End Namespace
