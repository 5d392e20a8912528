' Plain data record pairing a Carta_Porte with an Estado, Observacoes and Plataforma.
Namespace Classes
Public Class Carta_Porte_Estado
#Region "Propriedades"
    Property Carta_Porte As String
    Property Estado As String
    Property Observacoes As String
    ''' <summary>
    ''' Defaults to the local time at which the object is created.
    ''' </summary>
    Property Data As DateTime = Now
    Property Plataforma As String
#End Region
End Class
End Namespace
