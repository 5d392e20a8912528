' Stores one property name with its value, both as plain strings.
Namespace Classes
Public Class clsConfiguracao
    Public Property Propriedade As String
    Public Property Valor As String
End Class
End Namespace
