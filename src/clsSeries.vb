' Plain record of a series code, description and one Boolean flag.
Namespace Classes
Public Class clsSeries
    Property Serie As String
    Property Descricao As String
    Property Por_Defeito As Boolean

End Class
End Namespace
