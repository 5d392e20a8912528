' Holds a price row keyed by Servico, Zona, Cliente and Pacote, with two decimal prices, Preco_E
' and Preco_R. Each public property just reads or writes its private backing field with no checks.
' Any value is therefore stored exactly as given, and the strings stay Nothing until they are set.
Namespace Classes
Public Class clsZona_Preco_KG
    Private _Servico As String
    Private _Zona As String
    Private _Cliente As String
    Private _Pacote As String
    ''' <summary>
    ''' Both decimal fields start at 0, so an unset price reads as zero and cannot be told apart
    ''' from a real zero price.
    ''' </summary>
    Private _Preco_E As Decimal
    Private _Preco_R As Decimal

    Public Property Servico As String
        Get
            Return _Servico
        End Get
        Set
            _Servico = Value
        End Set
    End Property

    Public Property Zona As String
        Get
            Return _Zona
        End Get
        Set
            _Zona = Value
        End Set
    End Property

    Public Property Cliente As String
        Get
            Return _Cliente
        End Get
        Set
            _Cliente = Value
        End Set
    End Property

    Public Property Pacote As String
        Get
            Return _Pacote
        End Get
        Set
            _Pacote = Value
        End Set
    End Property

    Public Property Preco_E As Decimal
        Get
            Return _Preco_E
        End Get
        Set
            _Preco_E = Value
        End Set
    End Property

    Public Property Preco_R As Decimal
        Get
            Return _Preco_R
        End Get
        Set
            _Preco_R = Value
        End Set
    End Property

End Class
End Namespace
