' Pairs a Servico string with a Pacotes string, nothing more.
Namespace Classes
Public Class clsServico_Pacotes
    Public Property Servico As String
    Public Property Pacotes As String
End Class
End Namespace
