' Carries one export record: a numeric key, text fields, two optional dates and a list of
' clsCartas_Porte items. Only Nome changes its input; every other property stores values as given.
Namespace Classes
Public Class PedidoExportacao
    Public Sub New()
        ' CartasPorte starts as an empty list, so items can be added right after construction
        ' without a null check.
        CartasPorte = New List(Of clsCartas_Porte)
    End Sub

    Public Property PedidoExportacao As Long
    Private _Nome As String
    Public Property Modelo As String
    Public Property Nome As String
        Set(value As String)
            If Not String.IsNullOrEmpty(value) Then
                ' Every backslash and forward slash becomes an underscore, so "A/B\C" is stored as
                ' "A_B_C"; null and empty values pass through unchanged.
                value = value.Replace("\", "_").Replace("/", "_")
            End If
            _Nome = value
        End Set
        Get
            Return _Nome
        End Get
    End Property
    Public Property Operador As String
    Public Property Empresa As String
    Public Property Data As Date?
    Public Property DataExportacao As Date?
    Public Property CartasPorte As List(Of clsCartas_Porte)
    Public Property ErrosExportacao As String
End Class
End Namespace
