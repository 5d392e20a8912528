' Classifies an entity as operator, client, seller, prospective client or supplier, which XmlEnum
' writes to XML as 0 to 4.
Imports System.Xml.Serialization

Namespace Classes
    Public Enum TiposEntidade
        <XmlEnum("0")>
        Operador = 0

        <XmlEnum("1")>
        Cliente = 1

        <XmlEnum("2")>
        Vendedor = 2

        <XmlEnum("3")>
        PotencialCliente = 3

        <XmlEnum("4")>
        Fornecedor = 4
    End Enum
End Namespace
