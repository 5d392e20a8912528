' Flat record holding an error message together with its Serie and Carta_Porte.
Namespace Classes
Public Class CartaPorteRecolhidaErros

    Public Property Serie As String
    Public Property Carta_Porte As Integer
    Public Property Erro As String

End Class
End Namespace
