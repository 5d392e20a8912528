' Groups a user's carta-porte records and copies the user-level selection flag onto every record
' in the list.
Namespace Classes
Public Class ClienteCartasPorte
    Inherits clsUtilizadores

    Private _Selecionada As Boolean
    Public Property Selecionada() As Boolean
        Get
            Return _Selecionada
        End Get
        Set(ByVal Value As Boolean)
            _Selecionada = Value
            ' When the list is Nothing, only the own flag changes.
            If CartasPorte IsNot Nothing Then
                For Each oCarta In CartasPorte
                    oCarta.Selecionada = Value
                Next
            End If

        End Set
    End Property

    Public Property CartasPorte As IList(Of clsSCartas_Porte)

End Class
End Namespace
