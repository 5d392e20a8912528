' Plain data record of a state entry attached to another object through IDObjecto. It holds a
' numeric Estado with its name, remarks, operator, a notification flag and two timestamps.
Namespace Classes
Public Class ObjectoEstado
    Public Property Id As Guid
    Public Property IDObjecto As Guid
    Public Property Tipo As String
    Public Property Estado As Byte
    Public Property EstadoNome As String
    Public Property Observacoes As String
    Public Property Data As DateTime
    Public Property Operador As String
    Public Property Notificado As Boolean
    Public Property DataSistema As DateTime

End Class
End Namespace
