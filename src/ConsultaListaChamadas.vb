' Wraps a list of Chamada rows for a Dia, with sEcho and two record counts but no group_by key.
Namespace Classes
Public Class ConsultaListaChamadas
#Region "Propriedades"

    Property Dia As DateTime
    Property aaData As List(Of Chamada)
    Property iTotalRecords As Integer
    Property sEcho As String
    ''' <summary>
    ''' An Integer here, unlike the String used by the other two Consulta classes.
    ''' </summary>
    Property iTotalDisplayRecords As Integer
#End Region
End Class
End Namespace
