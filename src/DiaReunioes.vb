' Pairs a date with an integer count of meetings for it.
Namespace Classes
Public Class DiaReunioes
    Public Property Dia As Date
    Public Property Reunioes As Integer
End Class
End Namespace
