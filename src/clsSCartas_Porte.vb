' Extends clsCartas_Porte with state flags, and ClienteCartasPorte.Selecionada overwrites
' Selecionada on each listed record.
Namespace Classes
Public Class clsSCartas_Porte
    Inherits clsCartas_Porte
    Public Property Selecionada As Boolean
    Public Property Incidencia As Boolean
    Public Property Recolhida As Boolean
    Public Property DataRecolha As Date?
End Class
End Namespace
