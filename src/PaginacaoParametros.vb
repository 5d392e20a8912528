' Carries paging input, and the PageSize setter caps requested sizes at MaxPageSize.
Namespace Classes
Public Class PaginacaoParametros
    Private MaxPageSize As Integer = 1000
    Public PageNumber As Integer = 1
    Public TotalItems As Integer = 1
    Private _pageSize As Integer = 100

    Public Property PageSize() As Integer
        Get
            Return _pageSize
        End Get
        Set(ByVal value As Integer)
            ' Clamps only from above: 5000 becomes 1000, while zero or negative values pass
            ' through unchanged.
            _pageSize = Math.Min(value, MaxPageSize)
        End Set
    End Property
    
End Class
End Namespace
