' Enumerates the two label paper sizes, A4 (value 0) and A6 (value 1).
Namespace Classes
    Public Enum FormatoEtiqueta
        A4
        A6
    End Enum
End Namespace
