' Picks the perimeter calculation formula, general or UPS, which XmlEnum writes to XML as 0 or 1.
Imports System.Xml.Serialization

Namespace Classes
    Public Enum PerimetroFormulasCalculo As Short
        <XmlEnum("0")>
        Geral = 0

        <XmlEnum("1")>
        UPS = 1
    End Enum
End Namespace
