' Extends clsBase with a Servico, a TipoVolume and a TipoVolumeBase, each paired with its own name
' field, plus a decimal Valor.
Namespace Classes
Public Class ServicoTipoVolumeExtra
    Inherits clsBase

    Public Property Servico As String
    Public Property TipoVolume As String
    Public Property TipoVolumeNome As String
    Public Property TipoVolumeBase As String
    Public Property TipoVolumeBaseNome As String
    Public Property Valor As Decimal

End Class
End Namespace
