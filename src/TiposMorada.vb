' Lists address types, and the XmlEnum attributes make XML serialization write each member's
' number as text instead of its name.
Namespace Classes
Public Enum TiposMorada
    <Xml.Serialization.XmlEnum("0")> Principal = 0
    <Xml.Serialization.XmlEnum("1")> Faturacao = 1
    <Xml.Serialization.XmlEnum("2")> Recolha = 2
    <Xml.Serialization.XmlEnum("3")> Administracao = 3
    <Xml.Serialization.XmlEnum("4")> Decisor = 4
End Enum
End Namespace
