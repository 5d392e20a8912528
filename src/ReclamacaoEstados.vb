' Byte states of a complaint (open, closed, voided), which XmlEnum writes to XML as 0, 1 and 2.
Imports System.Xml.Serialization

Namespace Classes
    Public Enum ReclamacaoEstados As Byte
        <XmlEnum("0")>
        Aberta = 0
        <XmlEnum("1")>
        Fechada = 1
        <XmlEnum("2")>
        Anulada = 2
    End Enum
End Namespace
