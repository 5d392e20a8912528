' Gives the three states a dispatch request can have, numbered 0 to 2.
Namespace Classes.Logistica
Public Enum enumPedidoExpedicaoEstado
    SemExpedicao = 0
    PorValidar = 1
    Expedidas = 2
End Enum
End Namespace
