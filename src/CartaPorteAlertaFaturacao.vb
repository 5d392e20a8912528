Namespace Classes
''' <summary>
''' Declares an empty class in the Classes namespace, with no members.
''' </summary>
Public Class CartaPorteAlertaFaturacao
End Class
End Namespace
