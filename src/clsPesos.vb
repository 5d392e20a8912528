' Holds a weight value for one service and package pair, with no logic.
Namespace Classes
Public Class clsPesos


    Public Sub New()

    End Sub

    Property Servico As String
    Property Pacote As String
    Property Peso As Decimal
End Class
End Namespace
