' Holds an account string plus two Guid and two string identifiers, with no behaviour.
Namespace Classes
Public Class ContaCTTExpresso
    Public Property Conta As String
    Public Property AuthenticationID As Guid
    Public Property ClientId As String
    Public Property ContractId As String
    Public Property UserID As Guid
End Class
End Namespace
