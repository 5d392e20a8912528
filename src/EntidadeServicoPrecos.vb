' Carries the same price fields as ClienteServicoPrecos, with a Codigo where that class has
' Cliente and Empresa. Both nullable decimals may be Nothing.
Namespace Classes
Public Class EntidadeServicoPrecos
    Public Property Codigo As String
    Public Property Servico As String
    Public Property ServicoNome As String

    Public Property Tipos As List(Of TipoZona)
    Public Property CustosAdicionais As List(Of CustoAdicionalPreco)
    Public Property TipoVolumesExtras As List(Of ServicoTipoVolumeExtra)

    Public Property Volumetria As Decimal?
    Public Property TaxaCombustivel As Decimal?

End Class
End Namespace
