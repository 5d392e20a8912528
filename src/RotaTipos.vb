' Marks a route as collection or delivery, serialized to XML as 1 or 2.
Imports System.Xml.Serialization

Namespace Classes
    Public Enum RotaTipos As Byte
        <XmlEnum("1")>
        Recolha = 1
        <XmlEnum("2")>
        Entrega = 2
    End Enum
End Namespace
