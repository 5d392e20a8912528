' Lists three kinds of label information: shipping, billing and DAC.
Namespace Classes
    Public Enum EtiquetaInformacao
        Envio
        Cobranca
        DAC
    End Enum
End Namespace
