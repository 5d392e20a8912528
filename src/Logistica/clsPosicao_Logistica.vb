' ToString returns Descricao, so a position converted to text shows its description.
Namespace Classes.Logistica
    Public Class clsPosicao_Logistica
        Public Property Posicao_Logistica As String
        Public Property Descricao As String

        Public Overrides Function ToString() As String
            Return Me.Descricao
        End Function

    End Class

End Namespace
