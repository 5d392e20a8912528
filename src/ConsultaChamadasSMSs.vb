' Same shape as ConsultaChamadasGrupoAtendimento, but the aaData rows are ChamadaSMS items.
Namespace Classes
Public Class ConsultaChamadasSMSs
#Region "Proriedades"
    Property Dia As DateTime
    Property group_by As String
    Property iTotalRecords As Integer

    Property sEcho As String

    ''' <summary>
    ''' A String here, unlike iTotalRecords, which is an Integer.
    ''' </summary>
    Property iTotalDisplayRecords As String
    Property aaData As List(Of ChamadaSMS)
#End Region
End Class
End Namespace
