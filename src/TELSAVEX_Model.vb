' Defines grouping types that gather notes (clsSCartas_Porte) by service and by client, plus small
' lookup records for accounts, zones, type and description pairs, client responses, files and
' per-account values. Each grouping class has a selection flag whose setter pushes the value down
' to every note in its list, so selecting a group selects its notes. The client group also derives
' summary figures from its notes: the oldest relevant date, the days since then, the note count
' and the urgent count. Both group constructors start with an empty list, and the client class
' also checks for a list set to Nothing.
Imports System.Collections.Generic
Imports System.Xml.Serialization

Namespace Classes
Public Class ContaTipsa

    Public Property Conta As String
    Public Property Descricao As String
    Public Property Principal As Boolean

End Class

Public Class clsServico_Cartas_Porte

    Public Property Servico As String
    Public Property Incidencia As Boolean
    Public Property Cartas_Porte As List(Of clsSCartas_Porte)
    Private _Selecionada As Boolean
    ''' <summary>
    ''' Setting this cascades the value onto each note in Cartas_Porte, so every note in the group
    ''' ends up with the group's selection.
    ''' </summary>
    Public Property Selecionada As Boolean
        Get
            Return _Selecionada
        End Get
        Set(value As Boolean)
            _Selecionada = value
            For Each x As clsSCartas_Porte In Me.Cartas_Porte
                x.Selecionada = value
            Next
        End Set
    End Property

    ''' <summary>
    ''' Assigns an empty list so the Selecionada cascade and callers adding notes have a list to
    ''' work on.
    ''' </summary>
    Public Sub New()
        Cartas_Porte = New List(Of clsSCartas_Porte)
    End Sub
End Class

Public Class clsCliente_Cartas_Porte

    Private _Selecionada As Boolean
    ''' <summary>
    ''' Same cascade as the service group: every note takes the new selection value. With no list,
    ''' only the client's own flag changes.
    ''' </summary>
    Public Property Selecionada As Boolean
        Get
            Return _Selecionada

        End Get
        Set(value As Boolean)
            _Selecionada = value
            If Me.Cartas_Porte IsNot Nothing Then
                For Each x As clsSCartas_Porte In Me.Cartas_Porte
                    x.Selecionada = value
                Next
            End If
        End Set
    End Property
    Public Property Nome As String
    Public Property Username As String
    Public Property Morada As String
    Public Property CP As String
    Public Property Cidade As String
    Public Property Pais As String
    Public Property Telefone As String
    Public Property Email As String
    Public Property Contacto As String
    Public Property Cartas_Porte As List(Of clsSCartas_Porte)
    Public Property Servico As String
    Public Property Incidencia As Boolean = False
    Public Property Filial As String


    Public Sub New()
        Cartas_Porte = New List(Of clsSCartas_Porte)
    End Sub

    ''' <summary>
    ''' Oldest date among the notes, using the pickup date where present and the note date
    ''' otherwise. Never later than the current time, which is also the result for an empty list
    ''' or none.
    ''' </summary>
    Public ReadOnly Property Data As DateTime
        Get
            If Cartas_Porte Is Nothing Then
                Return Now
            Else
                Dim res As DateTime = Now
                ' If takes Data_Recolha when it has a value and Data otherwise. Example: one note
                ' picked up two days ago and one with no pickup dated five days ago yield five
                ' days ago.
                Cartas_Porte.ForEach(Sub(awb) If res > If(awb.Data_Recolha, awb.Data) Then res = If(awb.Data_Recolha, awb.Data))
                Return res
            End If

        End Get
    End Property
    ''' <summary>
    ''' Counts days from Data to the start of today, not to the current moment. With no notes, Data
    ''' is Now, so it is less than a day away.
    ''' </summary>
    Public ReadOnly Property Dias As Integer
        Get
            Return DateDiff(DateInterval.Day, Me.Data, Now.Date)
        End Get
    End Property

    ''' <summary>
    ''' Returns zero rather than failing when the list has been set to Nothing.
    ''' </summary>
    Public ReadOnly Property AWBs As Integer
        Get
            If Cartas_Porte Is Nothing Then Return 0 Else Return Me.Cartas_Porte.Count

        End Get
    End Property

    ''' <summary>
    ''' Counts only the notes whose EnvioUrgente is True, and returns zero when the list is Nothing.
    ''' </summary>
    Public ReadOnly Property Urgentes As Integer
        Get
            If Cartas_Porte Is Nothing Then Return 0 Else Return Me.Cartas_Porte.Where(Function(awb) awb.EnvioUrgente).Count
        End Get
    End Property

End Class

Public Class clsZonasComerciais

    Public Property Zona As String
    Public Property Descricao As String

End Class

Public Class TiposRecebimentoCOD
    Public Property Tipo As String
    Public Property Descricao As String
End Class

Public Class RespostaInquerito
    Public Property Cliente As String
    Public Property Resposta As String
End Class


Public Class clsFicheiro

    Public Property Nome As String
    Public Property Caminho As String

    ''' <summary>
    ''' Returns Nome, so any display that relies on ToString shows the file name rather than the
    ''' type name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Nome
    End Function

End Class

End Namespace

Namespace Classes
Public Class clsVolumetriaServicoContaUPS
    Public Property Servico As String
    Public Property Conta As String
    Public Property Valor As Decimal
End Class
End Namespace
