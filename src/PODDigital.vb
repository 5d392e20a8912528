' Plain data holder pairing a Guid identifier with two string values.
Namespace Classes
Public Class PODDigital
    Public Property ID As System.Guid
    Public Property CartaPorte As String
    Public Property POD As String
End Class
End Namespace
