' Holds one page of list results: its counts and an enumerable of rows.
Namespace Classes
Public Class clsJQLista

    Public Property total() As Integer
    Public Property page() As Integer
    Public Property records() As Integer
    Public Property rows() As System.Collections.IEnumerable

End Class
End Namespace
