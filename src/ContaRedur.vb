' Plain data holder pairing a Remetente code with a name and a Principal flag.
Namespace Classes
Public Class ContaRedur
    Public Property Remetente As String
    Public Property Nome As String
    Public Property Principal As Boolean
End Class
End Namespace
