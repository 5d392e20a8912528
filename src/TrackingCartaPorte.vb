' Data record grouping a CartaPorte's DAC and POD strings with its clsCP_Estados sequence.
Namespace Classes
Public Class TrackingCartaPorte
    Public Property CartaPorte As String
    Public Property DAC As String
    Public Property POD As String
    Public Property Estados As IEnumerable(Of clsCP_Estados)
End Class
End Namespace
