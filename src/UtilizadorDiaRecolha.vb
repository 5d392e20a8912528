' Sets, for one user and day, a collection time window with start and end, plus an optional second
' window.
Namespace Classes
    Public Class UtilizadorDiaRecolha
        Public Property Username As String
        Public Property Dia As eDiasRecolha
        Public Property DataInicial As Date
        Public Property DataFinal As Date
        ''' <summary>
        ''' Nullable, unlike the first pair, so the second window can be left unset.
        ''' </summary>
        Public Property DataInicial2 As Date?
        Public Property DataFinal2 As Date?
    End Class
End Namespace
