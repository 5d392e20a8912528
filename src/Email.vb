Namespace Classes
''' <summary>
''' Holds one outgoing message. The three address lists start as Nothing and are never created here,
''' so assign a list before adding addresses. Data may stay Nothing.
''' </summary>
Public Class Email
    ''' <summary>
    ''' Email do operador que esta a enviar
    ''' </summary>
    Public Property Operador As String
    ''' <summary>
    ''' Assunto do Email
    ''' </summary>
    Public Property Assunto As String
    ''' <summary>
    ''' Texto associado ao Email
    ''' </summary>
    Public Property Texto As String
    ''' <summary>
    ''' Email de Resposta
    ''' </summary>
    Public Property ReplyTo As String
    ''' <summary>
    ''' Endereço para onde enviar o email
    ''' </summary>
    Public Property ToList As List(Of String)
    ''' <summary>
    ''' Endereço para onde enviar o email (Cópia Normal)
    ''' </summary>
    Public Property CCList As List(Of String)
    ''' <summary>
    ''' Endereço para onde enviar o email (Cópia Escondida)
    ''' </summary>
    Public Property BCCList As List(Of String)
    ''' <summary>
    ''' Data associada ao Email
    ''' </summary>
    Public Property Data As Date?
End Class
End Namespace
