' Holds fuel surcharge rates by date, service and name, plus a date wrapper that carries its own
' display text.
Namespace Classes
    Public Class TaxaCombustivel
        Public Property Data As Date
        Public Property Servico As String
        Public Property Nome As String
        Public Property Taxa As Decimal
    End Class

    Public Class TaxaCombustivelData
        Public Property Data As Date
        Public ReadOnly Property Texto As String
            Get
                ' The "/" in a custom format is the current culture's date separator, so the text
                ' can differ by culture.
                Return Data.ToString("dd/MM/yyyy")
            End Get
        End Property
    End Class
End Namespace
