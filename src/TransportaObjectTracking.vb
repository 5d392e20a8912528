Namespace Classes
Public Class TransportaObjectTracking
    Public Property ObjectIdentifier As String
    Public Property BookingNumber As String
    Public Property Observations As String
    Public Property EventOn As Date
    Public Property ScanCode As String
    Public Property EstadoBrarotra As String
    Public Property PODLink As String
    Public Property DNLink As String
    Public Property RowVersion As String
    Public Property IsDeleted As Boolean

    ''' <summary>
    ''' Convert class on string, so objects with the same values can be matched together...
    ''' </summary>
    Public Overrides Function ToString() As String
        ' EstadoBrarotra and IsDeleted are left out, so objects that differ only in those produce
        ' the same string. EventOn is formatted with the current culture, and fields that are
        ' Nothing become empty.
        Return String.Format("{0};{1};{2};{3};{4};{5};{6};{7}",
                             ObjectIdentifier,
                             BookingNumber,
                             Observations,
                             EventOn,
                             ScanCode,
                             PODLink,
                             DNLink,
                             RowVersion
               )
    End Function
End Class
End Namespace
