' Extends the base waybill class with a single UPS service field.
Namespace Classes
Public Class clsCarta_Porte_UPS : Inherits clsCartas_Porte
    Public Property Servico_UPS As String
End Class
End Namespace
