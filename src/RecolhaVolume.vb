' Describes one volume line, with its dimensions, weight and count, linked by the nullable Recolha
' Guid.
Namespace Classes
Public Class RecolhaVolume
    Public Property Recolha As Guid?
    Public Property Tipo As Byte
    Public Property Descricao As String
    ''' <summary>
    ''' Tipo_Pacote starts as "Caixa", so a new volume has a default package type.
    ''' </summary>
    Public Sub New()
        Tipo_Pacote = "Caixa"
    End Sub
    Public Property Tipo_Pacote As String
    Public Property TipoPacoteDescricao As String
    Public Property Volumes As Int16
    Public Property Peso As Decimal
    Public Property Comprimento As Decimal
    Public Property Largura As Decimal
    Public Property Altura As Decimal
End Class
End Namespace
