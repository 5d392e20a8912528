' Groups a list of clsCarta_Porte_DACs under a Username and Nome, and keeps a group-level
' selection flag that pushes its value down to the entries.
Namespace Classes
Public Class clsCliente_Carta_Porte_DACs
    Public Property Selecionada As Boolean
        Get
            Return _Selecionada
        End Get
        Set
            ' Setting the group flag copies the same value onto every entry currently in the list,
            ' while entries added later keep their own flag.
            _Selecionada = Value
            For Each cp In Cartas_Porte
                cp.Selecionada = Value
            Next
        End Set
    End Property
    Private _Selecionada As Boolean
    Public Property Username As String
    Public Property Nome As String
    Public Property Cartas_Porte As New List(Of clsCarta_Porte_DACs)
    Public ReadOnly Property Cartas_Porte_Selecionada As Boolean
        Get
            ' Returns True as soon as one entry is selected and False for an empty list. The
            ' result can differ from Selecionada once single entries are changed.
            For Each carta In Cartas_Porte
                If carta.Selecionada = True Then Return True
            Next
            Return False
        End Get
    End Property
End Class
End Namespace
