' Pairs a Localizador with its box count, picked count, client order and boxes, as held in
' clsPedido_Expedicao.LocalizadorNCaixas. Only NCaixas raises PropertyChanged, so bound views
' refresh for that count alone.
Imports System.ComponentModel
Namespace Classes.Logistica
    Public Class clsLocalizadorNCaixas
        Implements INotifyPropertyChanged

        Public Property Localizador As String
        Private _NCaixas As Short
        Public Property NCaixas As Short
            Get
                Return Me._NCaixas
            End Get
            Set(value As Short)
                Me._NCaixas = value
                Me.NotifyPropertyChanged("NCaixas")
            End Set
        End Property
        Public Property Picadas As Short
        Public Property PedidoCliente As String
        ''' <summary>
        ''' No list is created here, so this stays Nothing until a caller assigns one.
        ''' </summary>
        Public Property Caixas As List(Of clsCaixa)

        Private Sub NotifyPropertyChanged(info As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        End Sub

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    End Class

End Namespace
