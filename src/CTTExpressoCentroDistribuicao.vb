' Holds one distribution centre's code, name and address as plain properties.
Namespace Classes
Public Class CTTExpressoCentroDistribuicao


    Public Property Centro As String
    Public Property Nome As String
    Public Property Morada As clsMorada

End Class
End Namespace
