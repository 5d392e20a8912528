' Holds a vehicle record: plate, description, mileage, branch, make, model, registration date, and
' separate active and operational flags, plus whatever clsBase adds.
Namespace Classes
    Public Class Viatura
        Inherits clsBase

        Public Property Matricula As String
        Public Property Descricao As String
        Public Property KMs As Integer
        Public Property Filial As String
        Public Property Ativa As Boolean
        Public Property Operacional As Boolean
        Public Property Marca As String
        Public Property Modelo As String
        Public Property DataMatricula As Date
    End Class
End Namespace
