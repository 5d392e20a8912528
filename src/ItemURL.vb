' Pairs a string CartaPorte with a URL and a date value.
Namespace Classes
Public Class ItemURL
    Public Property CartaPorte As String
    Public Property URL As String
    Public Property Data As Date
End Class
End Namespace
