' Pairs a state value with a list of reason strings. Motivos stays Nothing until a list is
' assigned.
Imports System.Collections.Generic

Namespace Classes
    Public Class clsEstados
        Public Property Estado As String
        Public Property Motivos As List(Of String)
    End Class
End Namespace
