' Holds only a Novo flag, with no other state or behaviour.
Namespace Classes
Public Class clsBase
    Public Property Novo As Boolean
End Class
End Namespace
