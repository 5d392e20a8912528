' Tells whether an incident arose during collection (0) or delivery (1).
Namespace Classes
    Public Enum TiposIncidencia
        Recolha = 0
        Entrega = 1
    End Enum
End Namespace
