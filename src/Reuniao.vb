' Record derived from clsBase whose Guid fields are nullable and may stay unset, while ToString
' supplies a display label.
Namespace Classes
Public Class Reuniao
    Inherits clsBase
    Public Property Reuniao As Guid?
    Public Property Entidade As Guid?
    Public Property Data As Date
    Public Property DataReuniao As Date
    Public Property Duracao As Short
    Public Property Tipo As String
    Public Property Metodo As String
    Public Property Comercial As Guid?
    Public Property Notas As String
    Public Property EntidadeNome As String
    Public Property Operador As String

    ''' <summary>
    ''' Shows only the 24-hour time and the name, e.g. 14:05 with EntidadeNome "Porto" gives "14:05
    ''' - Porto".
    ''' </summary>
    Public Overrides Function ToString() As String
        Return String.Format("{0} - {1}", DataReuniao.ToString("HH:mm"), EntidadeNome)
    End Function
End Class
End Namespace
