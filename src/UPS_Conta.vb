' Flat string record of an account's UPS details: name, postal code and country, who pays shipping
' and customs charges, and the related account numbers.
Namespace Classes
Public Class UPS_Conta
    Public Property ID As String
    Public Property Conta As String
    Public Property Nome As String
    Public Property CodigoPostal As String
    Public Property Pais As String
    Public Property UPS_Conta As String
    Public Property PagamentoPortes As String
    Public Property ContaTerceiros As String
    Public Property PagamentoDespesasAlfandegarias As String
    Public Property PagamentoDespesasAlfandegariasConta As String
End Class
End Namespace
