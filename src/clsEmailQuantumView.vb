Namespace Classes
''' <summary>
''' The flags default to False and are independent; nothing here stops Erro and Entregue both being
''' set.
''' </summary>
Public Class clsEmailQuantumView
    ''' <summary>
    ''' Endereço de email associado
    ''' </summary>
    Public Property Email As String
    ''' <summary>
    ''' Usado para identificar que já foi enviado
    ''' </summary>
    Public Property Envio As Boolean
    ''' <summary>
    ''' Endereço de email não é válido
    ''' </summary>
    Public Property Erro As Boolean
    ''' <summary>
    ''' Já foi entregue (Entrega Confirmada)
    ''' </summary>
    Public Property Entregue As Boolean
End Class
End Namespace
