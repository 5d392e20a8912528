Namespace Classes
Public Class Incidencia

    Public Property Tipo As String                ' Tabela da incidencia I (Incidencia) D (Desincidencia)
    ''' <summary>
    ''' Short limits the code to the range -32768 through 32767.
    ''' </summary>
    Public Property Incidencia As Short     ' Código da incidencia
    Public Property Descricao As String           ' Descrição da incidencia
    Public Property EstadoObjeto As String        ' 1 Objeto devolvido ou extraviado

End Class
End Namespace
