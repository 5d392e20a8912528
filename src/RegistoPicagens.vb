' Groups three lists: Invalidas, CartasPorte and Erros. None is initialised, so each starts as
' Nothing.
Namespace Classes
Public Class RegistoPicagens
    Public Property Invalidas As List(Of PicagemInvalida)
    Public Property CartasPorte As List(Of CartaPorteRecolhida)
    Public Property Erros As List(Of CartaPorteRecolhidaErros)
End Class
End Namespace
