' Volume entry that repeats the Serie and Carta_Porte fields of CartaPorteRecolhida, whose Volumes
' list holds these objects.
Namespace Classes
Public Class CartaPorteRecolhidaPacote
    Public Property Serie As String
    Public Property Carta_Porte As Integer
    Public Property Volume As Short
    Public Property Picagens As Short
    Public Property Data As DateTime

End Class
End Namespace
