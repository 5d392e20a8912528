' Describes a versioned term or alert for a user, whether acceptance is forced, and the acceptance
' text and date.
Namespace Classes
Public Class UtilizadorTermoEAlerta
    Public Property Codigo As String
    Public Property Nome As String
    Public Property Versao As String
    Public Property Titulo As String
    Public Property Data As Date
    Public Property Descricao As String
    Public Property ForcaAceitacao As Boolean
    Public Property TextoAceitacao As String
    ''' <summary>
    ''' Date is not nullable, so when unset this holds its default value rather than Nothing.
    ''' </summary>
    Public Property DataAceitacao As Date
End Class
End Namespace
