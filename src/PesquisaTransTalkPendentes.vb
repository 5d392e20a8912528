' Search criteria: a day, a nullable Estado that may be left empty, and a Tipo string.
Namespace Classes
Public Class PesquisaTransTalkPendentes
    Public Property Dia As Date
    Public Property Estado As Integer?
    Public Property Tipo As String
End Class
End Namespace
