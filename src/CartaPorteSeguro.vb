' Extends clsSCartas_Porte with one added Boolean property, Interno.
Namespace Classes
Public Class CartaPorteSeguro
    Inherits clsSCartas_Porte

    Property Interno As Boolean
End Class


End Namespace
