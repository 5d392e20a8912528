' Plain data row of call counters for one hunt group and client. Every qtd_ counter is an Integer,
' but med_dur_evt and dur_evt_antes_atendimento are Strings, so their values are kept exactly as
' supplied and must be parsed before any arithmetic.
Namespace Classes
Public Class ChamadasGrupoAtendimento
#Region "Propriedades"
    Property huntgroup_name As String
    Property huntgroup_id As String
    Property med_dur_evt As String
    Property qtd_evt_atendidos_grupo As Integer

    Property qtd_evt_recebidos As Integer
    Property client_name As String
    Property qtd_evt_rejeitados As Integer
    Property dur_evt_antes_atendimento As String
    Property client_id As String
    Property qtd_evt_cancelados As Integer
    Property time_desc As String
    Property number_uri As String

    Property qtd_evt_enviados_reenc As Integer
#End Region
End Class
End Namespace
