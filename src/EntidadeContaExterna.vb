' Per-entity settings for external carrier accounts, holding UPS and Envialia data as plain
' properties with no logic.
Namespace Classes
Public Class EntidadeContaExterna

    Public Property Entidade As Guid?

    Public Property UPSConta As String
    Public Property UPSUser As String
    Public Property UPSPass As String
    Public Property UPSPagamentoPortes As Short
    ''' <summary>
    ''' Each payment Short has its own account string, and nothing here ties the two together.
    ''' </summary>
    Public Property UPSPagamentoPortesConta As String
    Public Property UPSPagamentoDespesasAlfandegarias As Short
    Public Property UPSPagamentoDespesasAlfandegariasConta As String

    Public Property EnvialiaAgencia As String
    Public Property EnvialiaCodigoCliente As String
End Class
End Namespace
