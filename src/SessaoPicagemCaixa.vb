' Data record linking a Sessao, Serie, Carta_Porte and Pacote number with a Data value.
Namespace Classes
Public Class SessaoPicagemCaixa
    Public Property Sessao As String
    Public Property Serie As String
    Public Property Carta_Porte As Integer
    Public Property Pacote As Short
    Public Property Data As Date
End Class
End Namespace
