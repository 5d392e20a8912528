Imports System.ComponentModel
Imports System.IO
Imports System.Xml.Serialization
Imports Classes
Imports Classes.Logistica

''' <summary>
''' Checks the courier data classes through their public properties alone: selection that passes
''' down to held items, counts, XML mapping, display text, weight arithmetic and change notices.
''' </summary>
Public Class CourierTests

    ''' <summary>
    ''' Deserializes xml into a T with an XmlSerializer built for T, so the root and child element
    ''' names must match T's serialization mapping or Deserialize throws.
    ''' </summary>
    Private Shared Function Read(Of T)(ByVal xml As String) As T
        Return CType(New XmlSerializer(GetType(T)).Deserialize(New StringReader(xml)), T)
    End Function

    ''' <summary>
    ''' Setting a group's selection is expected to pass the same value down to every note or box it
    ''' holds, and to work even when its list is Nothing.
    ''' </summary>
    <Fact>
    Public Sub SelectingAGroupSelectsEveryNoteAndBoxInIt()
        Dim servico As New clsServico_Cartas_Porte
        servico.Cartas_Porte.AddRange({New clsSCartas_Porte, New clsSCartas_Porte})
        servico.Selecionada = True
        Assert.All(servico.Cartas_Porte, Sub(nota) Assert.True(nota.Selecionada))

        Dim cliente As New clsCliente_Cartas_Porte
        cliente.Cartas_Porte.Add(New clsSCartas_Porte With {.Selecionada = True})
        cliente.Selecionada = False
        Assert.False(cliente.Cartas_Porte(0).Selecionada)
        ' With no list, setting Selecionada must not throw and must still read back True.
        cliente.Cartas_Porte = Nothing
        cliente.Selecionada = True
        Assert.True(cliente.Selecionada)

        Dim semLista As New ClienteCartasPorte With {.Selecionada = True}
        Assert.True(semLista.Selecionada)
        ' Object initializers assign in written order, so CartasPorte is in place before
        ' Selecionada is set and the selection can reach the note.
        Dim comLista As New ClienteCartasPorte With {.CartasPorte = New List(Of clsSCartas_Porte) From {New clsSCartas_Porte}, .Selecionada = True}
        Assert.True(comLista.CartasPorte(0).Selecionada)

        Dim localizador As New clsLocalizadorCaixas
        localizador.Caixas.Add(New clsCaixa)
        Dim localizadores As New clsClienteLocalizadores
        localizadores.Localizadores.Add(localizador)
        ' Selection goes down two levels here: the locator and the box inside it both come out
        ' selected.
        localizadores.Selecionado = True
        Assert.True(localizador.Selecionado And localizador.Caixas(0).Selecionada)
    End Sub

    ''' <summary>
    ''' A client's Data is expected to be the earliest date among its notes, collection dates
    ''' included, and Dias the whole days from it to today.
    ''' </summary>
    <Fact>
    Public Sub APendingClientCountsFromItsOldestNote()
        Dim cliente As New clsCliente_Cartas_Porte
        cliente.Cartas_Porte.Add(New clsSCartas_Porte With {.Data = Now.AddDays(2)})
        ' A note dated two days ahead must not move Data past now.
        Assert.True(cliente.Data <= Now)
        cliente.Cartas_Porte.Add(New clsSCartas_Porte With {.Data = Today.AddDays(-3), .Data_Recolha = Today.AddDays(-5), .EnvioUrgente = True})
        cliente.Cartas_Porte.Add(New clsSCartas_Porte With {.Data = Today.AddDays(-4), .EnvioUrgente = True})
        ' The Data_Recolha of five days ago is earlier than the other dates of three and four days
        ' ago, so Data is today minus 5 and Dias is 5. AWBs counts all three notes and Urgentes
        ' the two urgent ones.
        Assert.Equal(Today.AddDays(-5), cliente.Data)
        Assert.Equal(5, cliente.Dias)
        Assert.Equal(3, cliente.AWBs)
        Assert.Equal(2, cliente.Urgentes)
        ' With the list gone, all three counts are expected to fall back to 0 rather than throw.
        cliente.Cartas_Porte = Nothing
        Assert.Equal(0, cliente.AWBs + cliente.Urgentes + cliente.Dias)

        Dim localizador As New clsLocalizadorCaixas
        localizador.Caixas.AddRange({New clsCaixa, New clsCaixa With {.Selecionada = True}})
        Dim localizadores As New clsClienteLocalizadores
        localizadores.Localizadores.Add(localizador)
        ' Total counts a locator's boxes whether selected or not (2), and the client's Total
        ' counts its locators (1).
        Assert.Equal(2, localizador.Total)
        Assert.Equal(1, localizadores.Total)
    End Sub

    ''' <summary>
    ''' Erros is expected to be False with no locators, or while every locator's NCaixas equals its
    ''' Picadas. It turns True once any locator differs, here 5 boxes against 4 scans.
    ''' </summary>
    <Fact>
    Public Sub APackingListHasErrorsWhenALocatorsBoxesDifferFromItsScans()
        Dim lista As New PackingListCaixas
        Assert.False(lista.Erros)
        lista.Localizadores = New List(Of clsLocalizadorNCaixas) From {New clsLocalizadorNCaixas With {.NCaixas = 5, .Picadas = 5}}
        Assert.False(lista.Erros)
        lista.Localizadores.Add(New clsLocalizadorNCaixas With {.NCaixas = 5, .Picadas = 4})
        Assert.True(lista.Erros)
    End Sub

    ''' <summary>
    ''' Both document types read a Movimentos root, each Movimento element becoming one entry of
    ''' Caixas. clsParametros must survive a serialize-then-read round trip with its lists intact.
    ''' </summary>
    <Fact>
    Public Sub MovimentosDocumentsAndParametersGoThroughXml()
        Dim entrada = Read(Of EntradaCaixas)("<Movimentos><PackingList>PL1</PackingList>" &
            "<Movimento><CodigoBarras>A</CodigoBarras><Pares>12</Pares></Movimento>" &
            "<Movimento><CodigoBarras>B</CodigoBarras><Pares>6</Pares></Movimento></Movimentos>")
        Assert.Equal("PL1", entrada.PackingList)
        Assert.Equal({"A", "B"}, entrada.Caixas.Select(Function(c) c.CodigoBarras).ToArray)
        Assert.Equal(6, entrada.Caixas(1).Pares)

        Dim pedido = Read(Of PedidoExpedicaoAutomatico)("<Movimentos><Cliente>C1</Cliente>" &
            "<Movimento><CodigoBarras>X</CodigoBarras><Valor>9.5</Valor><Quantidade>3</Quantidade></Movimento></Movimentos>")
        Assert.Equal(9.5D, pedido.Caixas.Single.Valor)
        Assert.Equal(3, pedido.Caixas.Single.Quantidade)

        Dim parametros As New clsParametros With {.SMTP_Port = 587, .UPS_Contas = New List(Of String) From {"U1", "U2"}}
        ' Redur_Contas is added to without being assigned, so a new clsParametros is expected to
        ' start with that list already created.
        parametros.Redur_Contas.Add("R1")
        Dim texto As New StringWriter
        Call New XmlSerializer(GetType(clsParametros)).Serialize(texto, parametros)
        Dim lido = Read(Of clsParametros)(texto.ToString)
        Assert.Equal(587, lido.SMTP_Port)
        Assert.Equal({"U1", "U2"}, lido.UPS_Contas)
        Assert.Equal({"R1"}, lido.Redur_Contas)
    End Sub

    ''' <summary>
    ''' The expected strings show what each ToString leaves out: Servico, EstadoBrarotra,
    ''' Posicao_Logistica and Caminho never appear, and unset tracking fields stay as empty slots
    ''' between semicolons.
    ''' </summary>
    <Fact>
    Public Sub ListItemsShowTheirDisplayText()
        Assert.Equal("Lisboa", New clsSimples("LX", "Lisboa").ToString)
        Assert.Equal("Depot - 4000 Porto", New clsMorada With {.Nome = "Depot", .CodigoPostal = "4000", .Cidade = "Porto"}.ToString)
        Assert.Equal("14:30 - Loja", New Reuniao With {.DataReuniao = #2026-03-02 14:30#, .EntidadeNome = "Loja"}.ToString)
        Assert.Equal("PT-1000--X", New TransportaRouting With {.Pais = "PT", .CodigoPostal = "1000", .DeliveryOfficeCode = "X", .Servico = "S"}.ToString)
        Dim evento = #2026-03-02 09:15#
        Assert.Equal("O1;B1;;" & evento.ToString & ";S1;;;R1",
                     New TransportaObjectTracking With {.ObjectIdentifier = "O1", .BookingNumber = "B1", .EventOn = evento, .ScanCode = "S1", .RowVersion = "R1", .EstadoBrarotra = "E"}.ToString)
        Assert.Equal("Armazem A", New clsPosicao_Logistica With {.Posicao_Logistica = "A1", .Descricao = "Armazem A"}.ToString)
        Assert.Equal("ana - Ana Silva", New clsUtilizadores With {.Username = "ana", .Nome = "Ana Silva"}.ToString)
        Assert.Equal("guia.pdf", New clsFicheiro With {.Nome = "guia.pdf", .Caminho = "/tmp/guia.pdf"}.ToString)
    End Sub

    ''' <summary>
    ''' A total is the per-volume weight times Volumes (4 x 2.5 = 10, 4 x 1.25 = 5). Setting a total
    ''' divides by Volumes (5.11 / 2 = 2.555, 2.01 / 2 = 1.005).
    ''' </summary>
    <Fact>
    Public Sub TotalWeightsMultiplyAndSplitOverTheVolumes()
        Dim linha As New CotacaoValorVolumes With {.Volumes = 4, .Peso = 2.5D, .PesoV = 1.25D}
        Assert.Equal(10D, linha.PesoTotal)
        Assert.Equal(5D, linha.PesoTotalV)
        linha.Volumes = 2
        linha.PesoTotal = 5.11D
        linha.PesoTotalV = 2.01D
        Assert.Equal(2.555D, linha.Peso)
        Assert.Equal(5.11D, linha.PesoTotal)
        Assert.Equal(1.005D, linha.PesoV)
        ' With Volumes at 0, assigning a total is expected to leave the per-volume weights
        ' unchanged instead of dividing by zero.
        linha.Volumes = 0
        linha.PesoTotal = 1D
        linha.PesoTotalV = 1D
        Assert.Equal({2.555D, 1.005D}, {linha.Peso, linha.PesoV})

        Dim volume As New PedidoCotacaoVolume With {.Volumes = 2, .PesoTotal = 5.11D}
        Assert.Equal(2.555D, volume.Peso)
        Assert.Equal(5.11D, volume.PesoTotal)
        volume.Volumes = 0
        ' The same rule holds for PedidoCotacaoVolume: reassigning its total while Volumes is 0
        ' keeps Peso at 2.555.
        volume.PesoTotal = volume.PesoTotal
        Assert.Equal(2.555D, volume.Peso)
    End Sub

    ''' <summary>
    ''' PageSize is expected to clamp 5000 down to 1000 while passing 50 through, and Nome to turn
    ''' both kinds of slash into underscores.
    ''' </summary>
    <Fact>
    Public Sub PageSizeIsCappedAndExportNamesLoseTheirSlashes()
        Dim paginas As New PaginacaoParametros With {.PageSize = 5000}
        Assert.Equal(1000, paginas.PageSize)
        paginas.PageSize = 50
        Assert.Equal(50, paginas.PageSize)
        Assert.Equal("a_b_c", New PedidoExportacao With {.Nome = "a/b\c"}.Nome)
    End Sub

    ''' <summary>
    ''' Only NCaixas raises PropertyChanged here. Setting Picadas is expected to raise nothing, so
    ''' the list holds a single name.
    ''' </summary>
    <Fact>
    Public Sub ChangingTheBoxCountIsAnnounced()
        Dim localizador As New clsLocalizadorNCaixas
        Dim avisos As New List(Of String)
        AddHandler localizador.PropertyChanged, Sub(sender, e) avisos.Add(e.PropertyName)
        localizador.NCaixas = 3
        localizador.Picadas = 2
        Assert.Equal({"NCaixas"}, avisos.ToArray)
    End Sub

End Class
