' Declares plain data classes for box entries, packing lists and automatic dispatch requests, and
' only one of them has any logic. EntradaCaixas and PedidoExpedicaoAutomatico are set up for
' System.Xml.Serialization. Each maps to a Movimentos root and writes its box list as repeated
' Movimento elements. EntradaCaixas holds EntradaCaixa rows, and PedidoExpedicaoAutomatico holds
' PedidoExpedicaoAutomaticoCaixa rows. PedidoExpedicaoAutomaticoReturn pairs a list of Guid values
' with errors keyed by barcode.
Namespace Classes.Logistica
Public Class EntradaCaixa
    Public Property PackingList As String
    Public Property Entrega As Date
    Public Property Fabrica As String
    Public Property CodigoBarras As String
    Public Property Encomenda As String
    Public Property CodClienteFinal As String
    Public Property NomeClienteFinal As String
    Public Property Pais As String
    Public Property RefArtigo As String
    Public Property DescArtigo As String
    Public Property Pares As Integer
    Public Property Cartoes As Integer
    Public Property Comprimento As Decimal
    Public Property Largura As Decimal
    Public Property Altura As Decimal
    Public Property PesoLiquido As Decimal
    Public Property PesoBruto As Decimal
    Public Property Guia As String
    Public Property Morada As clsMorada
    Public Property DataEntregaInicial As Date
    Public Property DataEntregaFinal As Date
    Public Property Material As String
    Public Property Cor As String
    Public Property DescPares As String
    Public Property Colecao As String
    Public Property Anulada As Boolean
End Class

Public Class BarCodePedidoCliente
    Public Property Barcode As String
    Public Property PedidoCliente As String
End Class

''' <summary>
''' The root element is named Movimentos instead of taking the class name, so matching XML must use
''' that tag. PedidoExpedicaoAutomatico uses the same root name, so the root tag alone does not tell
''' the two documents apart.
''' </summary>
<System.Xml.Serialization.XmlRoot("Movimentos")>
Public Class EntradaCaixas
    Public Property PackingList As String
    Public Property Cliente As String
    ''' <summary>
    ''' With XmlElement on the list, each item is written as a sibling Movimento element directly
    ''' under the root, with no wrapping Caixas element. Without it, the serializer would nest
    ''' EntradaCaixa items inside a Caixas element.
    ''' </summary>
    <System.Xml.Serialization.XmlElement("Movimento")>
    Public Property Caixas As List(Of EntradaCaixa)
End Class

Public Class PackingListCaixa
    Public Property Cliente As String
    Public Property PackingList As String
    Public Property Data As Date
    ''' <summary>
    ''' Being Nullable lets an unset send date stay distinct from the default Date value.
    ''' </summary>
    Public Property DataEnvio As Nullable(Of Date)
    Public Property Fechado As Boolean
End Class

Public Class PackingListCaixas
    Public Property PackingList As String
    Public Property Localizadores As List(Of clsLocalizadorNCaixas)
    ''' <summary>
    ''' Returns True at the first locator whose NCaixas differs from its Picadas. A Nothing or empty
    ''' list returns False. For example, locators with counts (5,5) and (3,2) return True when the
    ''' second one is checked.
    ''' </summary>
    Public Function Erros() As Boolean
        If Localizadores Is Nothing Then Return False
        For Each loc As clsLocalizadorNCaixas In Localizadores
            If Not (loc.NCaixas = loc.Picadas) Then Return True
        Next
        Return False
    End Function
End Class

<System.Xml.Serialization.XmlRoot("Movimentos")>
Public Class PedidoExpedicaoAutomatico
    Public Property Cliente As String
    Public Property Operador As String
    ''' <summary>
    ''' As in EntradaCaixas, the boxes appear as repeated Movimento elements under the root, with no
    ''' wrapper element.
    ''' </summary>
    <System.Xml.Serialization.XmlElement("Movimento")>
    Public Property Caixas As List(Of PedidoExpedicaoAutomaticoCaixa)
End Class

Public Class PedidoExpedicaoAutomaticoCaixa
    Public Property Incoterm As String
    Public Property CondEntrega As String
    Public Property CodigoBarras As String
    Public Property Valor As Decimal
    Public Property MoedaFact As String
    Public Property CodClienteFinal As String
    Public Property NomeClienteFinal As String
    Public Property Rua As String
    Public Property Localidade As String
    Public Property CodPostal As String
    Public Property Pais As String
    Public Property Estado As String
    Public Property Email As String
    Public Property Telefone As String
    Public Property Quantidade As Integer
    Public Property Contacto As String
End Class

Public Class PedidoExpedicaoAutomaticoErros
    Public Property CodigoBarras As String
    Public Property Erro As String
End Class

Public Class PedidoExpedicaoAutomaticoReturn
    Public Property Pedidos As List(Of Guid)
    Public Property Erros As List(Of PedidoExpedicaoAutomaticoErros)
End Class

Public Class PedidoExpedicaoEstado
    Public Property ID As Long
    Public Property RefereciaCliente As String
    Public Property Estado As String
    Public Property Data As Date
End Class
End Namespace
