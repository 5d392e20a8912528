' Plain data holder for a company record, with its tracking URL, an export-required flag and an
' active flag.
Namespace Classes
    Public Class clsEmpresas
        Public Property Empresa As String
        Public Property Nome As String
        Public Property TrackingURL As String
        Public Property NecessitaExportacao As Boolean
        Public Property Ativo As Boolean
    End Class
End Namespace
