' Holds one routing row for a country and postal code: the service, delivery office and route
' codes, the pickup cut-off and window times, and a row version and deletion flag.
Namespace Classes
    Public Class TransportaRouting
        Public Property Pais As String
        Public Property CodigoPostal As String
        Public Property Localizacao As String
        Public Property Servico As String
        Public Property DeliveryOfficeCode As String
        Public Property RouteCode As String
        Public Property PickupCutOff As DateTime
        Public Property PickupWindowsStart As DateTime
        Public Property PickupWindowsEnd As DateTime
        Public Property RowVersion As String
        Public Property IsDeleted As Boolean
        Public Property Data As DateTime

        ''' <summary>
        ''' VB is case-insensitive, so this lowercase name still overrides ToString; it joins four
        ''' fields with hyphens, e.g. PT, 1000, X, D1 gives PT-1000-X-D1, and a Nothing part becomes
        ''' empty.
        ''' </summary>
        Public Overrides Function toString() As String
            Return String.Format("{0}-{1}-{2}-{3}", Pais, CodigoPostal, Localizacao, DeliveryOfficeCode)
        End Function
    End Class
End Namespace
