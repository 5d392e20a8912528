' Record keyed by a Guid, holding Nome, Tipo, Agenda and Comando strings, an Ativo flag, an
' Operador and a Data. UltimaExecucao is nullable, so it stays Nothing until a value is assigned.
Namespace Classes
Public Class TalkSchedule
    Public Property Id As Guid
    Public Property Nome As String
    Public Property Tipo As String
    Public Property Agenda As String
    Public Property Comando As String
    Public Property Ativo As Boolean
    Public Property UltimaExecucao As Date?
    Public Property Operador As String
    Public Property Data As Date
End Class
End Namespace
