' Data record for a Task with a Tipo, a Parametros string, a Short Estado code, DataAgendamento,
' and a DataExecucao that can be Nothing.
Namespace Classes
Public Class Task
    Public Property Id As Guid
    Public Property Data As Date
    Public Property DataAgendamento As Date
    Public Property Estado As Short
    Public Property Tipo As String
    Public Property Parametros As String
    Public Property DataExecucao As Nullable(Of Date)
    Public Property Erro As String
    Public Property Operador As String
End Class
End Namespace
