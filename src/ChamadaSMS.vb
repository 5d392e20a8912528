Namespace Classes
''' <summary>
''' Plain data holder whose auto-implemented properties have no logic or checks, so values stay
''' exactly as assigned; unset Integer counts read 0 and unset String fields read Nothing.
''' </summary>
Public Class ChamadaSMS
#Region "Propriedades"
    Property total_efectuadas_atendidas As Integer
    ''' <summary>
    ''' Minute totals and averages are strings while counts are Integer. Convert them before doing
    ''' arithmetic or sorting, because text comparison puts "10" before "9".
    ''' </summary>
    Property media_minutos_recebidas As String
    Property total_chamadas As Integer
    Property site_id As String
    Property media_minutos As String
    ''' <summary>
    ''' Nothing here ties total_efectuadas to total_efectuadas_atendidas plus
    ''' total_efectuadas_nao_atendidas, and the same holds for the received counts, so whoever fills
    ''' the object must keep these sums consistent.
    ''' </summary>
    Property total_efectuadas As Integer
    Property total_minutos_recebidas As String
    Property user_id As String
    Property total_efectuadas_nao_atendidas As Integer
    Property client_name As String
    Property site_alias As String
    Property total_sms As Integer
    Property total_chamadas_intra_acesso As Integer
    ''' <summary>
    ''' An unset minute field is Nothing, so test for it before parsing.
    ''' </summary>
    Property total_minutos As String
    Property total_recebidas_nao_atendidas As Integer
    Property total_recebidas_atendidas As Integer
    Property number_uri As String
    Property username As String
    Property terminal_id As String
    Property media_minutos_efectuadas As String
    Property number_id As String
    Property client_id As String
    Property time_desc As String
    Property total_recebidas As Integer
    Property total_chamadas_inter_acesso As Integer
    Property terminal_sip_uri As String
    Property total_minutos_efectuadas As String
#End Region
End Class
End Namespace
