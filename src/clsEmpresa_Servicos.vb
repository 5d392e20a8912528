' Plain data holder pairing a company code with a service code and that service's name.
Namespace Classes
    Public Class clsEmpresa_Servicos
        Public Property Empresa As String
        Public Property Servico As String
        Public Property Nome As String
    End Class
End Namespace
