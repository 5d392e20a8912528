' Plain data holder for one call record, with public auto-properties and no methods or validation,
' so any parsing, checking or conversion happens in the code that fills or reads it.
Namespace Classes
Public Class Chamada
    Property username As String
    Property origin As String
    Property ring_time As String
    Property client_vpn_ident As Integer
    Property info9 As String
    Property callid As String
    Property c_mcc As String
    ''' <summary>
    ''' Boolean, while record_file_available and rec_call_removed are strings, so code comparing
    ''' them must handle the different types.
    ''' </summary>
    Property recorded_call As Boolean
    Property session_answered As String
    Property reason_sip As String
    Property rec_call_removed As String
    Property reason_isdn As String
    Property notanswered_reason As String
    Property final_destination As String
    Property client_id As String
    Property cld_rcvd As String
    Property info1 As String
    Property timezone As String
    ''' <summary>
    ''' Dates and times such as partition_date and session_termination_date are kept as unparsed
    ''' strings.
    ''' </summary>
    Property partition_date As String
    Property location_type As String
    Property info7 As String
    Property instance_number As Integer
    Property terminal_type As String
    Property terminal_uri As String
    ''' <summary>
    ''' Nullable, so an absent value stays Nothing instead of becoming 0 as it would for
    ''' client_vpn_ident or instance_number.
    ''' </summary>
    Property user_id As Integer?
    Property diversion_addresses As String
    Property basic_service As String
    Property total_cost As String
    Property call_transaction As String
    Property true_partition_date As String
    Property destination As String
    Property subpartition_key As Integer
    Property record_file_name As String
    Property call_kind As String
    Property info40 As String
    Property sdr_details As String
    ''' <summary>
    ''' Long rather than Integer, allowing values above Integer.MaxValue.
    ''' </summary>
    Property tid As Long
    Property redirecting_reason As String
    Property consumed_time As String
    Property type As String
    Property record_file_available As String
    Property session_termination_date As String

End Class



End Namespace
