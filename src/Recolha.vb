' Holds one record's data as plain properties on top of clsBase. Apart from read-only getters, it
' has no behaviour of its own. Two clsMorada values, MoradaRecolha and MoradaEntrega, hold the
' addresses. The Recolha and Entrega getters copy selected fields of each address into top-level
' strings, so a caller reading a flat view needs no null checks of its own. Per-volume detail
' lives in the Volumes list of RecolhaVolume, and status history lives in Estados; the class does
' not create either list, so both stay Nothing until a caller assigns them.
Imports Classes

Namespace Classes
Public Class Recolha
    Inherits clsBase

    Public Property ID As Guid?
    Public Property Tipo As RecolhaTipos
    Public Property t As String
    Public Property Cliente As String
    Public Property ClienteNome As String
    Public Property ClienteHorarioLimiteRecolha As DateTime?
    ''' <summary>
    ''' Data, DataRecolhaPedida and DataUltimaAlteracao are non-nullable, so an unset value reads as
    ''' DateTime.MinValue rather than Nothing, unlike the nullable dates in this class.
    ''' </summary>
    Public Property Data As DateTime
    Public Property DataRecolhaPedida As DateTime
    Public Property DataRecolhaMarcada As DateTime?
    Public Property Referencia As String
    Public Property Observacoes As String
    Public Property Estado As RecolhaEstados
    Public Property MoradaRecolha As clsMorada
    Public Property MoradaEntrega As clsMorada
    ''' <summary>
    ''' Each Entrega getter returns Nothing when MoradaEntrega is unset instead of throwing. When an
    ''' address is present, Morada1 is the only address line exposed here.
    ''' </summary>
    Public ReadOnly Property EntregaNome As String
        Get
            Return If(MoradaEntrega Is Nothing, Nothing, MoradaEntrega.Nome)
        End Get
    End Property
    Public ReadOnly Property EntregaMorada As String
        Get
            Return If(MoradaEntrega Is Nothing, Nothing, MoradaEntrega.Morada1)
        End Get
    End Property
    Public ReadOnly Property EntregaCidade As String
        Get
            Return If(MoradaEntrega Is Nothing, Nothing, MoradaEntrega.Cidade)
        End Get
    End Property
    Public ReadOnly Property EntregaCodigoPostal As String
        Get
            Return If(MoradaEntrega Is Nothing, Nothing, MoradaEntrega.CodigoPostal)
        End Get
    End Property
    Public ReadOnly Property EntregaPais As String
        Get
            Return If(MoradaEntrega Is Nothing, Nothing, MoradaEntrega.Pais)
        End Get
    End Property
    Public ReadOnly Property EntregaTelefone As String
        Get
            Return If(MoradaEntrega Is Nothing, Nothing, MoradaEntrega.Telefone)
        End Get
    End Property
    Public ReadOnly Property EntregaTelemovel As String
        Get
            Return If(MoradaEntrega Is Nothing, Nothing, MoradaEntrega.Telemovel)
        End Get
    End Property
    ''' <summary>
    ''' These getters follow the same pattern for MoradaRecolha: when that address is missing, every
    ''' Recolha field yields Nothing.
    ''' </summary>
    Public ReadOnly Property RecolhaNome As String
        Get
            Return If(MoradaRecolha Is Nothing, Nothing, MoradaRecolha.Nome)
        End Get
    End Property
    Public ReadOnly Property RecolhaMorada As String
        Get
            Return If(MoradaRecolha Is Nothing, Nothing, MoradaRecolha.Morada1)
        End Get
    End Property
    Public ReadOnly Property RecolhaCidade As String
        Get
            Return If(MoradaRecolha Is Nothing, Nothing, MoradaRecolha.Cidade)
        End Get
    End Property
    Public ReadOnly Property RecolhaCodigoPostal As String
        Get
            Return If(MoradaRecolha Is Nothing, Nothing, MoradaRecolha.CodigoPostal)
        End Get
    End Property
    Public ReadOnly Property RecolhaPais As String
        Get
            Return If(MoradaRecolha Is Nothing, Nothing, MoradaRecolha.Pais)
        End Get
    End Property
    Public ReadOnly Property RecolhaTelefone As String
        Get
            Return If(MoradaRecolha Is Nothing, Nothing, MoradaRecolha.Telefone)
        End Get
    End Property
    Public ReadOnly Property RecolhaTelemovel As String
        Get
            Return If(MoradaRecolha Is Nothing, Nothing, MoradaRecolha.Telemovel)
        End Get
    End Property
    Public Property Servico As String
    Public Property Empresa As String
    Public Property TipoPacote As String
    Public Property DescricaoVolumes As String
    ''' <summary>
    ''' NCaixas defaults to 0, whereas NCaixasMarcadas is nullable, so its Nothing stays distinct
    ''' from an explicit zero.
    ''' </summary>
    Public Property NCaixas As Short
    Public Property Comprimento As Decimal
    Public Property Largura As Decimal
    Public Property Altura As Decimal
    Public Property Peso As Decimal
    ''' <summary>
    ''' M3 is stored on its own; nothing in this class derives it from Comprimento, Largura and
    ''' Altura, so it changes only when assigned.
    ''' </summary>
    Public Property M3 As Decimal
    Public Property Estafeta As String

    Public Property ServicoMarcado As String
    Public Property CartaPorteExt As String
    Public Property RecolhaExt As String
    Public Property Operador As String
    Public Property NCaixasMarcadas As Short?
    Public Property EstafetaAceite As Boolean
    Public Property EstafetaLeitura As Boolean
    ''' <summary>
    ''' The class does not initialise this list, so it is Nothing until assigned; check it before
    ''' iterating.
    ''' </summary>
    Public Property Volumes As List(Of RecolhaVolume)
    Public Property DataRecolhaPedidaFinal As DateTime?
    Public Property DataRecolhaPedidaInicial2 As DateTime?
    Public Property DataRecolhaPedidaFinal2 As DateTime?

    ' EXTRA
    Public Property Filial As String
    Public Property RotaRecolhaCliente As String
    Public Property Estados As List(Of ObjectoEstado)
    Public Property DataUltimaAlteracao As Date
    Public Property ValorCobrar As Decimal
    Public Property MetodoPagamento As String

End Class

End Namespace
