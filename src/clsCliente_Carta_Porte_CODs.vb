' Groups a user's COD waybills under one selectable entry, cascading the group's selection to each
' waybill and reporting whether any waybill is selected.
Namespace Classes
Public Class clsCliente_Carta_Porte_CODs
    Public Property Selecionada As Boolean
        Get
            Return _Selecionada
        End Get
        Set(value As Boolean)
            _Selecionada = value
            ' Only items in the list at this moment are updated; items added later keep their own
            ' flag.
            For Each Carta_Porte_Cod In Cartas_Porte
                Carta_Porte_Cod.Selecionada = value
            Next
        End Set
    End Property
    Private _Selecionada As Boolean
    Public Property Username As String
    Public Property Nome As String
    Public Property Cartas_Porte As List(Of clsCarta_Porte_CODs) = New List(Of clsCarta_Porte_CODs)
    Public ReadOnly Property Cartas_Porte_Selecionada As Boolean
        Get
            For Each Carta_Porte_Cod In Cartas_Porte
                ' Returns on the first selected item, so an empty list gives False.
                If Carta_Porte_Cod.Selecionada = True Then
                    Return True
                End If
            Next
            Return False
        End Get
    End Property
End Class
End Namespace
