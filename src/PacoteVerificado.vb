' Records verification and pickup flags for one package, the courier and a time, with Pacote held
' as a Short.
Namespace Classes
Public Class PacoteVerificado
    Public Property Pacote As Short
    Public Property Verificado As Boolean
    Public Property Recolhido As Boolean
    Public Property Estafeta As String
    Public Property Data As DateTime
End Class
End Namespace
