' Plain data holder for a SessaoPicagem header, with its SessaoPicagemErro and
' SessaoPicagemCartaPorte records nested as lists.
Namespace Classes
Public Class SessaoPicagem
    Public Property Sessao As String
    Public Property Operador As String
    Public Property Empresa As String
    Public Property EmpresaNome As String
    Public Property Data As Date
    Public Property DataImpressao As Nullable(Of Date)
    ''' <summary>
    ''' Erros and CartasPorte are both created empty on construction.
    ''' </summary>
    Public Property Erros As New List(Of SessaoPicagemErro)
    Public Property CartasPorte As New List(Of SessaoPicagemCartaPorte)
    Public Property Filial As String

End Class
End Namespace
