' Data record for one session error, with its Tipo and Erro text.
Namespace Classes
Public Class SessaoPicagemErro
    Public Property Sessao As String
    Public Property Tipo As String
    Public Property [Erro] As String
End Class
End Namespace
