Namespace Classes
''' <summary>
''' XmlSerializer reads and writes each member as its numeric text, not its name, so Quarta appears
''' as "3".
''' </summary>
Public Enum eDiasRecolha
    <Xml.Serialization.XmlEnum("0")> Todos = 0
    <Xml.Serialization.XmlEnum("1")> Segunda = 1
    <Xml.Serialization.XmlEnum("2")> Terca = 2
    <Xml.Serialization.XmlEnum("3")> Quarta = 3
    <Xml.Serialization.XmlEnum("4")> Quinta = 4
    <Xml.Serialization.XmlEnum("5")> Sexta = 5
    <Xml.Serialization.XmlEnum("6")> Sabado = 6
End Enum
End Namespace
