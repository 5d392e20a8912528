' Wraps a list of ChamadasGrupoAtendimento rows with a Dia, a group_by key, an sEcho string and
' two record counts.
Namespace Classes
Public Class ConsultaChamadasGrupoAtendimento
#Region "Proriedades"
    Property Dia As DateTime

    Property group_by As String

    Property iTotalRecords As Integer

    Property sEcho As String

    ''' <summary>
    ''' A String here, while iTotalRecords is an Integer, so the two counts need parsing before
    ''' comparison.
    ''' </summary>
    Property iTotalDisplayRecords As String

    Property aaData As List(Of ChamadasGrupoAtendimento)

#End Region

End Class
End Namespace
