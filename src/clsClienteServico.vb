' Holds three related strings: a service, a name and a company.
Namespace Classes
Public Class clsClienteServico
    Public Property Servico As String
    Public Property Nome As String
    Public Property Empresa As String
End Class
End Namespace
