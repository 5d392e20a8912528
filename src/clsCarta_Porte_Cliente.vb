' Extends the base waybill class with the client's name, billing account, national and
' international insurance, and country.
Namespace Classes
Public Class clsCarta_Porte_Cliente : Inherits clsCartas_Porte
    Public Property Cliente_Nome As String
    Public Property Cliente_Conta_Faturacao As String
    Public Property Cliente_Seguro_Nacional As String
    Public Property Cliente_Seguro_Internacional As String
    Public Property Cliente_Pais As String
End Class
End Namespace
