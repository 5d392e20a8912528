' Links a packing list string and entry DateTime to barcode strings; Barcodes stays Nothing until
' assigned.
Namespace Classes.Logistica
Public Class PackingListBarcodes
    Public Property PackingList As String
    Public Property DataEntrada As DateTime
    Public Property Barcodes As List(Of String)
End Class
End Namespace
