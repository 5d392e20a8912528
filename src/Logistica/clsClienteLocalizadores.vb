' Groups a client's clsLocalizadorCaixas entries so that one Selecionado assignment selects or
' clears every localizador, and through each of them every clsCaixa they hold.
Namespace Classes.Logistica
    Public Class clsClienteLocalizadores

        Public Sub New()
            Me.Localizadores = New System.Collections.Generic.List(Of clsLocalizadorCaixas)
        End Sub

        Private _Selecionado As Boolean
        Public Property Selecionado As Boolean
            Get
                Return _Selecionado
            End Get
            Set(value As Boolean)
                _Selecionado = value
                ' The cascade runs on every set, even when the value is unchanged, and is skipped
                ' only if Localizadores has been replaced with Nothing.
                If Not Me.Localizadores Is Nothing Then Me.Localizadores.ForEach(Sub(x) x.Selecionado = value)
            End Set
        End Property

        Public Property Cliente As String
        Public Property Nome As String
        Public ReadOnly Property Total As Integer
            Get
                Return Me.Localizadores.Count
            End Get
        End Property

        Public Property Localizadores As System.Collections.Generic.List(Of clsLocalizadorCaixas)

    End Class

End Namespace
