' Plain record of an operator, a barcode, a state, a non-nullable date and free-text location,
' session and notes fields.
Namespace Classes
Public Class Picagem
    Public Property Operador As String
    Public Property Barcode As String
    Public Property Estado As String
    Public Property Data As Date
    Public Property Localizacao As String
    Public Property SessaoPicagem As String
    Public Property Observacoes As String
End Class

End Namespace
