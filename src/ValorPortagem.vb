' Records a toll amount for a vehicle plate on a date in a given country.
Namespace Classes
Public Class ValorPortagem
    Public Property Id As Integer
    Public Property Matricula As String
    Public Property Data As DateTime
    Public Property Valor As Decimal
    Public Property Pais As String
End Class
End Namespace
