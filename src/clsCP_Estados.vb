Namespace Classes
''' <summary>
''' Classe que contem todos os estados intermédios e final das Cartas de Porte
''' </summary>
Public Class clsCP_Estados
    Public Property Carta_Porte As Integer
    Public Property Serie As String

    Public Property Estado As String
    Public Property Observacoes As String
    Public Property Operador As String
    Public Property Data As Date
    ''' <summary>
    ''' Long, unlike the Integer waybill number.
    ''' </summary>
    Public Property ID As Long
    Public Property Plataforma As String
    Public Property Prova_Entrega As String
End Class
End Namespace
