' Lists the logistics template and creation-method kinds, each pinned to a fixed integer value.
Namespace Classes.Logistica
Public Enum TiposModelosLogistica
    EntradaCaixas = 0
    EmailValidacaoPackingList = 1
    ExportacaoStock = 2
    ModeloCriacaoPedidoExpedicao = 3
    MetodoCriacaoPedidoExpedicao = 4
End Enum
End Namespace
