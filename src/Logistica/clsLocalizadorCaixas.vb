' Lists the clsCaixa records under one Localizador; setting Selecionado copies the value to each
' box's Selecionada, and Total reports the list's size.
Namespace Classes.Logistica
    Public Class clsLocalizadorCaixas

        Public Sub New()
            Me.Caixas = New System.Collections.Generic.List(Of clsCaixa)
        End Sub

        Private _Selecionado As Boolean
        Public Property Selecionado As Boolean
            Get
                Return _Selecionado
            End Get
            Set(value As Boolean)
                _Selecionado = value
                If Not Me.Caixas Is Nothing Then Me.Caixas.ForEach(Sub(x) x.Selecionada = value)
            End Set
        End Property
        Public Property Localizador As String
        Public Property Caixas As List(Of clsCaixa)
        ''' <summary>
        ''' Total relies on Caixas not being Nothing, unlike the Selecionado setter; the constructor
        ''' starts it as an empty list.
        ''' </summary>
        Public ReadOnly Property Total As Integer
            Get
                Return Me.Caixas.Count
            End Get
        End Property

    End Class

End Namespace
