' Wraps one Cargo string in an explicit backing field without validation.
Namespace Classes
Public Class clsCargos
    ''' <summary>
    ''' Nothing until set, since New leaves it untouched.
    ''' </summary>
    Private _Cargo As String
    Public Sub New()

    End Sub
    Public Property Cargo() As String
        Get
            Return Me._Cargo
        End Get
        Set(ByVal value As String)
            Me._Cargo = value
        End Set
    End Property
End Class
End Namespace
