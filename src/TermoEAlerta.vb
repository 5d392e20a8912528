' Data-only class with version, title, date, description, an active flag and acceptance settings.
Option Explicit On
Option Strict On

Namespace Classes
Public Class TermoEAlerta
    Property Versao As String
    Property Titulo As String
    Property Data As DateTime
    Property Descricao As String
    Property Ativo As Boolean
    ''' <summary>
    ''' Only a flag here; nothing in this class enforces acceptance.
    ''' </summary>
    Property ForcaAceitacao As Boolean
    Property TextoAceitacao As String
    Property Botoes As String

End Class
End Namespace
