Namespace Classes
''' <summary>
''' Holds two independent string properties; nothing here links or validates them.
''' </summary>
Public Class ModoFaturacao
    Public Property Modo As String
    Public Property Descricao As String
End Class
End Namespace
