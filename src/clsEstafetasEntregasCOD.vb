' Plain data record with no logic: a note reference, client, sender and recipient names, a Decimal
' amount, a cash flag with remarks, and routing fields held as strings.
Namespace Classes
Public Class clsEstafetasEntregasCOD
    Public Property CartaPorte As String
    Public Property Cliente As String
    Public Property NomeRemetente As String
    Public Property NomeDestinatario As String
    Public Property Valor As Decimal
    Public Property paga_observacoes As String
    Public Property CobrancaDinheiro As Boolean
    Public Property NomeEstafeta As String
    Public Property FilialDestino As String
    Public Property TiposRecebimentoCOD As String
End Class
End Namespace
