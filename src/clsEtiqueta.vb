' Label record tying a label string and a package number to a Guid-keyed consignment and its
' external consignment reference.
Namespace Classes
    Public Class clsEtiqueta
        Public Property Carta_Porte As Guid
        Public Property Pacote As Int16
        Public Property Etiqueta As String
        Public Property Carta_Porte_Ext As String
        Public Property Tipo As TipoEtiqueta
    End Class
End Namespace
