' Tells import collections from pickup collections, stored as Byte and serialized to XML as 1 and
' 2.
Imports System.Xml.Serialization

Namespace Classes
    Public Enum RecolhaTipos As Byte
        <XmlEnum("1")>
        Import = 1
        <XmlEnum("2")>
        PickUp = 2
    End Enum
End Namespace
