Namespace Classes
''' <summary>
''' Declares an empty class in the Classes namespace, with no members.
''' </summary>
Public Class Anexo
End Class
End Namespace
