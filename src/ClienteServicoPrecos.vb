' Plain data holder with no logic for one client's prices on a service. Volumetria and
' TaxaCombustivel are nullable, so Nothing means no value was set.
Namespace Classes
Public Class ClienteServicoPrecos
    Public Property Empresa As List(Of clsEmpresa_Servicos)
    Public Property Cliente As String
    Public Property Servico As String
    Public Property ServicoNome As String

    Public Property Tipos As List(Of TipoZona)
    Public Property CustosAdicionais As List(Of CustoAdicionalPreco)
    Public Property TipoVolumesExtras As List(Of ServicoTipoVolumeExtra)

    Public Property Volumetria As Decimal?
    Public Property TaxaCombustivel As Decimal?
End Class
End Namespace
