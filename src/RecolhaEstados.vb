' Byte lifecycle states of a collection, from open through scheduled, done, cancelled, assigned or
' received to nothing-to-collect and voided; XmlEnum writes each state to XML as its own number.
Imports System.Xml.Serialization

Namespace Classes
    Public Enum RecolhaEstados As Byte
        ''' <summary>
        ''' Numbering starts at 1, so a default zero Byte matches no named state.
        ''' </summary>
        <XmlEnum("1")>
        Aberta = 1
        <XmlEnum("2")>
        Pendente = 2
        <XmlEnum("3")>
        Agendada = 3
        <XmlEnum("4")>
        Efetuada = 4
        <XmlEnum("5")>
        Cancelada = 5
        <XmlEnum("6")>
        Fechada = 6
        <XmlEnum("7")>
        Atribuida = 7
        <XmlEnum("8")>
        Recebida = 8
        <XmlEnum("9")>
        NadaARecolher = 9
        <XmlEnum("10")>
        Anulada = 10
    End Enum
End Namespace
