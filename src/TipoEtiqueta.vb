' Label output type, a PDF document or ZPL printer code, stored as Byte.
Namespace Classes
    Public Enum TipoEtiqueta As Byte
        PDF = 1
        ZPL = 2
    End Enum
End Namespace
