Imports Classes
Namespace Classes
Public Class clsCP_Pacotes
    Public Property Carta_Porte As Integer
    Public Property Serie As String
    ''' <summary>
    ''' Id do pacote na base de dados
    ''' </summary>
    Public Property Id_Pacote As Short
    ''' <summary>
    ''' Tipo de pacote (saco, paleta, caixa)
    ''' </summary>
    Public Property Tipo_Pacote As String
    ''' <summary>
    ''' Descrição geral do(s) pacote(s)
    ''' </summary>
    Public Property Descricao As String
    ''' <summary>
    ''' Peso do(s) pacote(s)
    ''' </summary>
    Public Property Peso As Decimal
    Public Property Comprimento As Decimal
    Public Property Largura As Decimal
    Public Property Altura As Decimal
    Public Property Preco As Decimal
    ''' <summary>
    ''' Peso volumétrico do(s) pacote(s)
    ''' </summary>
    Public Property PesoV As Decimal
    ''' <summary>
    ''' Número da Carta de porte externa no caso de ser enviada por outra empresa
    ''' </summary>
    Public Property Carta_Porte_Ext As String
    ''' <summary>
    ''' Estado do pacote, 1 - Entrada, 2 - Existência, 3 - Saída
    ''' </summary>
    Public Property Estado As String

    Public Property BarCode As String

    ''' <summary>
    ''' Declaring New(Numero) removes the implicit parameterless constructor, so this one keeps
    ''' New() available.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' Sets only the package id; every other field keeps its default.
    ''' </summary>
    Sub New(Numero As Short)
        Id_Pacote = Numero
    End Sub
End Class
End Namespace
