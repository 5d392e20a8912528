' Data holder of three decimal amounts, with Entidade and Data nullable.
Option Explicit On
Option Strict On

Namespace Classes
Public Class clsAtualizacaoTarifas
    ''' <summary>
    ''' Nullable, so "no entity" is distinguishable from an empty Guid.
    ''' </summary>
    Property Entidade As Guid?
    Property Nacional As Decimal
    Property Espanha As Decimal
    Property Internacional As Decimal
    Property Data As DateTime?

End Class
End Namespace
